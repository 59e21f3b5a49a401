#!/bin/sh
# Starts the program here (README): the J-Cluster / LINE Notify stand-in on 127.0.0.1:${PORT:-8080},
# the program's two addresses pointed at it, then the program under Mono in its output folder,
# on the display in DISPLAY or, without one, on Xvfb with the openbox window manager.
root=$(cd "$(dirname "$0")/.." && pwd)
out="$root/src/bin/Debug/net48"
port=${PORT:-8080}
mono "$root/stubs/JClusterSite/bin/Debug/net48/JClusterSite.exe" "$port" &
site=$!
trap 'kill $site' EXIT
sed -i -e "s#https://qrv.jp/#http://127.0.0.1:$port/#" -e "s#https://notify-api.line.me/#http://127.0.0.1:$port/#" \
    "$out/AlertforJcluster2000.exe.config"
cd "$out" || exit 1
export MONO_IOMAP=all
if [ -n "$DISPLAY" ]; then
    mono AlertforJcluster2000.exe
else
    xvfb-run -a -s "-screen 0 1280x1024x24" sh -c "openbox & mono AlertforJcluster2000.exe"
fi
