/*
 * Stand-in for winmm.dll (the Windows sound device), of which the program calls only
 * mciSendString. Built as libwinmm.dll.so beside the program, where Mono finds it for
 * DllImport("winmm.dll"). It plays nothing: it keeps each alias's state (open, volume,
 * playing) and reports "playing" for as long as the opened WAV or MP3 file lasts, then
 * "stopped". Each command is written to standard error.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <time.h>

#define MCIERR_INVALID_DEVICE_NAME 263
#define MCIERR_FILE_NOT_FOUND 275
#define MCIERR_UNRECOGNIZED_COMMAND 261
#define MCIERR_DUPLICATE_ALIAS 289
#define MAX_ALIASES 16

struct sound { char alias[64]; double seconds; double started; int playing; int volume; };
static struct sound sounds[MAX_ALIASES];

static double now(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return t.tv_sec + t.tv_nsec / 1e9;
}

static unsigned le32(const unsigned char *p) { return p[0] | p[1] << 8 | p[2] << 16 | (unsigned)p[3] << 24; }

/* Length in seconds of a PCM WAV file (data size / byte rate) or an MPEG-1 layer III file (frames). */
static double duration(FILE *f)
{
    unsigned char h[12], c[8];
    static const int kbps[16] = {0, 32, 40, 48, 56, 64, 80, 96, 112, 128, 160, 192, 224, 256, 320, 0};
    static const int rates[4] = {44100, 48000, 32000, 0};
    double seconds = 0;
    if (fread(h, 1, 12, f) == 12 && memcmp(h, "RIFF", 4) == 0 && memcmp(h + 8, "WAVE", 4) == 0) {
        unsigned byteRate = 0;
        while (fread(c, 1, 8, f) == 8) {
            unsigned size = le32(c + 4);
            if (memcmp(c, "fmt ", 4) == 0) {
                unsigned char fmt[16];
                if (size < 16 || fread(fmt, 1, 16, f) != 16) return 0;
                byteRate = le32(fmt + 8);
                fseek(f, size - 16, SEEK_CUR);
            } else if (memcmp(c, "data", 4) == 0) {
                return byteRate ? (double)size / byteRate : 0;
            } else {
                fseek(f, size + (size & 1), SEEK_CUR);
            }
        }
        return 0;
    }
    fseek(f, 0, SEEK_SET);
    for (;;) {
        long at = ftell(f);
        if (fread(h, 1, 4, f) != 4) break;
        if (h[0] == 'I' && h[1] == 'D' && h[2] == '3') { /* ID3v2 tag */
            unsigned char s[6];
            if (fread(s, 1, 6, f) != 6) break;
            fseek(f, at + 10 + ((s[2] & 127) << 21 | (s[3] & 127) << 14 | (s[4] & 127) << 7 | (s[5] & 127)), SEEK_SET);
            continue;
        }
        if (h[0] != 0xFF || (h[1] & 0xFE) != 0xFA) break;
        int bitrate = kbps[h[2] >> 4] * 1000, rate = rates[(h[2] >> 2) & 3];
        if (!bitrate || !rate) break;
        seconds += 1152.0 / rate;
        fseek(f, at + 144 * bitrate / rate + ((h[2] >> 1) & 1), SEEK_SET);
    }
    return seconds;
}

/* Next word of the command; a word in double quotes may hold spaces. */
static const char *word(const char *p, char *out, size_t size)
{
    size_t n = 0;
    while (*p == ' ') p++;
    if (*p == '"') {
        for (p++; *p && *p != '"'; p++) if (n + 1 < size) out[n++] = *p;
        if (*p) p++;
    } else {
        for (; *p && *p != ' '; p++) if (n + 1 < size) out[n++] = *p;
    }
    out[n] = 0;
    return p;
}

static struct sound *find(const char *alias)
{
    for (int i = 0; i < MAX_ALIASES; i++)
        if (sounds[i].alias[0] && strcasecmp(sounds[i].alias, alias) == 0) return &sounds[i];
    return NULL;
}

int mciSendString(const char *command, char *buffer, int bufferSize, void *callback)
{
    char verb[32], name[1024], alias[64], key[32];
    const char *rest;
    struct sound *s;
    (void)callback;
    fprintf(stderr, "winmm: %s\n", command);
    rest = word(word(command, verb, sizeof verb), name, sizeof name);
    if (strcasecmp(verb, "open") == 0) {
        FILE *f;
        alias[0] = 0;
        while (*rest) {
            rest = word(rest, key, sizeof key);
            if (strcasecmp(key, "alias") == 0) rest = word(rest, alias, sizeof alias);
            else if (strcasecmp(key, "type") == 0) rest = word(rest, key, sizeof key);
        }
        if (!alias[0]) snprintf(alias, sizeof alias, "%s", name);
        for (char *c = name; *c; c++) if (*c == '\\') *c = '/'; /* the program's Windows paths */
        if (find(alias)) return MCIERR_DUPLICATE_ALIAS;
        if (!(f = fopen(name, "rb"))) return MCIERR_FILE_NOT_FOUND;
        for (int i = 0; i < MAX_ALIASES; i++)
            if (!sounds[i].alias[0]) {
                memset(&sounds[i], 0, sizeof sounds[i]);
                strcpy(sounds[i].alias, alias);
                sounds[i].seconds = duration(f);
                sounds[i].volume = 1000;
                fclose(f);
                return 0;
            }
        fclose(f);
        return MCIERR_INVALID_DEVICE_NAME;
    }
    if (!(s = find(name))) return MCIERR_INVALID_DEVICE_NAME;
    if (strcasecmp(verb, "play") == 0) {
        s->playing = 1;
        s->started = now();
    } else if (strcasecmp(verb, "stop") == 0) {
        s->playing = 0;
    } else if (strcasecmp(verb, "close") == 0) {
        s->alias[0] = 0;
    } else if (strcasecmp(verb, "setaudio") == 0) {
        char *to = strstr(rest, "volume to ");
        if (!to) return MCIERR_UNRECOGNIZED_COMMAND;
        s->volume = atoi(to + 10);
    } else if (strcasecmp(verb, "status") == 0) {
        const char *mode = s->playing && now() - s->started < s->seconds ? "playing" : "stopped";
        if (buffer && bufferSize > 0) snprintf(buffer, bufferSize, "%s", mode);
    } else {
        return MCIERR_UNRECOGNIZED_COMMAND;
    }
    return 0;
}
