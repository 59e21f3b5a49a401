' A settings dialog that saves options through FormMain.PlSaveOptions, keeps the notification
' token box consistent with its checkbox, and plays sounds through the Windows MCI string
' interface in winmm.dll. All sound work runs on WinForms timers rather than blocking calls: play
' commands return at once, and each timer polls the alias's status mode to decide whether to open,
' wait, advance or close. One path tests the selected alert sound (alarm file, follow-up file, or
' alarm then follow-up), with Play, Stop and the radio buttons enabling and disabling each other.
' A second path turns the characters of PvStrSoundPlay into a list of sound files, and a third
' steps through the PvStrFilePath and PvStrAliasName arrays, with TimerPlaySound opening each
' entry and TimerSoundStatus advancing or cancelling. All paths share PvStrPlayAliasName and
' PvDblVolume, so a change to how one handler uses them affects the others.
Option Strict On
Imports System.Text
Imports System.Runtime.InteropServices

Public Class DialogSettings
    Private Const WM_MCINOTIFY As Integer = 953 '再生・停止の通知受信を知らせる定数
    Private Const MCI_NOTIFY_SUCCESSFUL As Integer = 1  '再生・停止コマンドの正常終了を知らせる定数
    ''' <summary>
    ''' Alias list that TimerSoundPlay grows with ReDim Preserve, one entry per character of
    ''' PvStrSoundPlay plus an optional trailing Connected entry; it is kept parallel to that
    ''' handler's local file path array.
    ''' </summary>
    Private aliasName() As String
    ''' <summary>
    ''' Alias for the alarm test file. In the combined mode the follow-up file is also opened under
    ''' this alias, after the alarm file is closed. TimerEnablePlayButton compares
    ''' PvStrPlayAliasName against this constant and the next one.
    ''' </summary>
    Private Const SOUND_ALERM_SOUND As String = "AlermSound"
    Private Const SOUND_SOUND As String = "SoundSound"
    ''' <summary>
    ''' Volume text placed in every setaudio command. It starts at 1000 until a handler copies
    ''' TrackBarAlertSoundVolume.Value into it, so a value of 500 produces "setaudio AlermSound
    ''' volume to 500".
    ''' </summary>
    Public PvDblVolume As Double = 1000
    ''' <summary>
    ''' Characters that TimerSoundPlay maps to sound files. It is cleared once the last entry has
    ''' started, so the next tick does not replay the list.
    ''' </summary>
    Private PvStrSoundPlay As String
    ''' <summary>
    ''' When True, TimerSoundStatus stops and closes the entry that is playing and resets the
    ''' sequence. Every reset sets it back to False.
    ''' </summary>
    Private PvBlCancelSound As Boolean
    Private PvBlSoundStatus As Boolean
    ''' <summary>
    ''' Alias shared by the test-sound handlers, the volume handlers and TimerPlaySound. Which file
    ''' it names depends on the last handler that set it.
    ''' </summary>
    Public PvStrPlayAliasName As String
    ''' <summary>
    ''' File paths for the sequence that TimerPlaySound opens. They are indexed together with
    ''' PvStrAliasName by PvIntPlayIndex, and each reset shrinks them to one empty entry.
    ''' </summary>
    Private PvStrFilePath() As String
    Private PvStrAliasName() As String
    ''' <summary>
    ''' Path and alias of the sequence entry that TimerPlaySound should open next. When both are
    ''' empty, TimerPlaySound starts from entry 0. When both are set, it opens the entry that
    ''' TimerSoundStatus has just advanced to.
    ''' </summary>
    Private PvStrPlayFilePath As String
    Private PvIntPlayIndex As Integer
    Private j As Integer
    Private k As Integer


    '文字列で指定されたコマンドによりマルチメディア機能をコントロールする
    <DllImport("winmm.dll", CharSet:=CharSet.Auto)>
    Private Shared Function mciSendString(ByVal command As String,
                ByVal buffer As StringBuilder, ByVal bufferSize As Integer,
                ByVal hwndCallback As IntPtr) As Integer
    End Function

    'エラーコードに対応するメッセージを取得する
    Private Declare Function mciGetErrorString Lib "winmm.dll" Alias "mciGetErrorStringA" (ByVal fdwError As Integer,
                ByVal lpszErrorText As String,
                ByVal cchErrorText As Integer) As Integer

    'OK_Buttonクリック処理
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        'LINE Notify 通知 が有効な場合は、Tokenがあれば有効なままとし、なければ無効にする。
        If TextBoxLineNotifyToken.TextLength = 0 Then
            '無効にする
            CheckBoxAlertLineNotify.Checked = False
        End If

        'オプションファイルを保存する
        FormMain.PlSaveOptions()
        ' The save runs before Close, so an empty token has already switched the alert checkbox
        ' off by the time the options are written.
        Me.Close()

    End Sub

    'LINE Notifyチェックボックスのチェック変更時処理
    Private Sub CheckBoxAlertLineNotify_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBoxAlertLineNotify.CheckedChanged
        'LINE Notify 通知 が有効な場合は、Tokenを変更不可にする。
        'LINE Notify 通知 が無効な場合は、Tokenを変更可能にする。
        If CheckBoxAlertLineNotify.Checked = True Then
            ' While the alert is on, the token is locked, so it cannot be cleared while the alert
            ' still depends on it. Unchecking the box unlocks it again.
            TextBoxLineNotifyToken.ReadOnly = True
        ElseIf CheckBoxAlertLineNotify.Checked = False Then
            TextBoxLineNotifyToken.ReadOnly = False
        End If

    End Sub

    'サウンド再生のボタンクリック
    Private Sub ButtonCheckSoundPlay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCheckSoundPlay.Click

        ' The test runs only while Play is enabled. Play is disabled below until playback ends or
        ' Stop is pressed, so a second test cannot start over the first.
        If ButtonCheckSoundPlay.Enabled = True Then
            'チェック状態の確認
            If RadioButtonAlertAlermSound.Checked = True Then
                'アラーム音用のサウンドパスをセット
                PvStrPlayAliasName = SOUND_ALERM_SOUND
                'アラームボリュームをセット
                PvDblVolume = TrackBarAlertSoundVolume.Value
                'ボリュームに設定してサウンドを鳴らす
                mciSendString("setaudio " & PvStrPlayAliasName & " volume to " & PvDblVolume, Nothing, 0, IntPtr.Zero)
                ' Setaudio can only affect an alias that is already open. The actual open, volume
                ' and play happen on the check timer's first tick, which finds no mode for the
                ' alias.
                TimerCheckAlertAlermSound.Enabled = True
            ElseIf RadioButtonAlertSound.Checked = True Then
                'アラーム音用のサウンドパスをセット
                PvStrPlayAliasName = SOUND_SOUND
                'アラームボリュームをセット
                PvDblVolume = TrackBarAlertSoundVolume.Value
                'ボリュームに設定してサウンドを鳴らす
                mciSendString("setaudio " & PvStrPlayAliasName & " volume to " & PvDblVolume, Nothing, 0, IntPtr.Zero)
                TimerCheckAlertSound.Enabled = True
            ElseIf RadioButtonAlertAlermSoundAndSound.Checked = True Then
                'アラーム音用のサウンドパスをセット
                PvStrPlayAliasName = SOUND_ALERM_SOUND
                'アラームボリュームをセット
                PvDblVolume = TrackBarAlertSoundVolume.Value
                'ボリュームに設定してサウンドを鳴らす
                mciSendString("setaudio " & PvStrPlayAliasName & " volume to " & PvDblVolume, Nothing, 0, IntPtr.Zero)
                ' The combined mode starts with the alarm timer. That timer hands over to
                ' TimerCheckAlertSound when the alarm file reports stopped.
                TimerCheckAlertAlermSound.Enabled = True
            End If
            'チェックボックスを無効化
            CheckBoxSelectedSound.Enabled = False
            ' While a test plays, the selection controls stay locked, so PvStrPlayAliasName and
            ' the active timer cannot be switched mid-play. Stop, or the stopped branch of a check
            ' timer, unlocks them.
            RadioButtonAlertAlermSound.Enabled = False
            RadioButtonAlertSound.Enabled = False
            RadioButtonAlertAlermSoundAndSound.Enabled = False
            ButtonCheckSoundPlay.Enabled = False
            ButtonCheckSoundStop.Enabled = True
        End If
    End Sub

    'ボリュームトラックバックの状態変化時でサウンドを出す
    Private Sub TrackBarAlertSoundVolume_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TrackBarAlertSoundVolume.ValueChanged

        'チェック状態の確認
        If RadioButtonAlertAlermSound.Checked = True Then
            'アラーム音用のサウンドパスをセット
            PvStrPlayAliasName = SOUND_ALERM_SOUND
            '現在のアラームボリュームをセット
            PvDblVolume = TrackBarAlertSoundVolume.Value
            '現在のボリュームに設定してサウンドを鳴らす
            mciSendString("setaudio " & PvStrPlayAliasName & " volume to " & PvDblVolume, Nothing, 0, IntPtr.Zero)
        ElseIf RadioButtonAlertSound.Checked = True Then

            'アラーム音用のサウンドパスをセット
            PvStrPlayAliasName = SOUND_SOUND
            '現在のアラームボリュームをセット
            PvDblVolume = TrackBarAlertSoundVolume.Value
            '現在のボリュームに設定してサウンドを鳴らす
            mciSendString("setaudio " & PvStrPlayAliasName & " volume to " & PvDblVolume, Nothing, 0, IntPtr.Zero)
        ElseIf RadioButtonAlertAlermSoundAndSound.Checked = True Then
            '現在のアラームボリュームをセット
            PvDblVolume = TrackBarAlertSoundVolume.Value
            '現在のボリュームに設定してサウンドを鳴らす
            mciSendString("setaudio " & PvStrPlayAliasName & " volume to " & PvDblVolume, Nothing, 0, IntPtr.Zero)
        End If
    End Sub

    'サウンド停止のボタンクリック
    Private Sub ButtonCheckSoundStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCheckSoundStop.Click
        'チェック状態の確認
        If RadioButtonAlertAlermSound.Checked = True Then
            'アラーム音用のサウンドパスをセット
            PvStrPlayAliasName = SOUND_ALERM_SOUND
            'アラーム音用のボリュームを停止して閉じる
            Call mciSendString("stop " & PvStrPlayAliasName, Nothing, 0, IntPtr.Zero)
            ' Closing frees the alias so that a later Play can reopen a file under the same name;
            ' opening an alias that is still in use is refused by MCI.
            Call mciSendString("close " & PvStrPlayAliasName, Nothing, 0, IntPtr.Zero)
            ButtonCheckSoundStop.Enabled = False
            ButtonCheckSoundPlay.Enabled = True
            CheckBoxSelectedSound.Enabled = True
            RadioButtonAlertAlermSound.Enabled = True
            RadioButtonAlertSound.Enabled = True
            RadioButtonAlertAlermSoundAndSound.Enabled = True
            ' Turning the timer off keeps its next tick from seeing an empty mode and reopening
            ' the file that was just stopped.
            TimerCheckAlertAlermSound.Enabled = False
        ElseIf RadioButtonAlertSound.Checked = True Then

            'アラーム音用のサウンドパスをセット
            PvStrPlayAliasName = SOUND_SOUND
            'アラーム音用のボリュームを停止して閉じる
            Call mciSendString("stop " & PvStrPlayAliasName, Nothing, 0, IntPtr.Zero)
            Call mciSendString("close " & PvStrPlayAliasName, Nothing, 0, IntPtr.Zero)
            ButtonCheckSoundStop.Enabled = False
            ButtonCheckSoundPlay.Enabled = True
            CheckBoxSelectedSound.Enabled = True
            RadioButtonAlertAlermSound.Enabled = True
            RadioButtonAlertSound.Enabled = True
            RadioButtonAlertAlermSoundAndSound.Enabled = True
            TimerCheckAlertSound.Enabled = False
        ElseIf RadioButtonAlertAlermSoundAndSound.Checked = True Then
            'アラーム音用のボリュームを停止して閉じる

            Call mciSendString("stop " & PvStrPlayAliasName, Nothing, 0, IntPtr.Zero)
            ' The combined branch uses PvStrPlayAliasName as it stands, which is the alarm alias
            ' for both files in this mode.
            Call mciSendString("close " & PvStrPlayAliasName, Nothing, 0, IntPtr.Zero)
            ButtonCheckSoundStop.Enabled = False
            ButtonCheckSoundPlay.Enabled = True
            CheckBoxSelectedSound.Enabled = True
            RadioButtonAlertAlermSound.Enabled = True
            RadioButtonAlertSound.Enabled = True
            RadioButtonAlertAlermSoundAndSound.Enabled = True
            ' Both check timers are turned off, because either one may be the one running at this
            ' point.
            TimerCheckAlertAlermSound.Enabled = False
            TimerCheckAlertSound.Enabled = False
        End If
    End Sub

    'アラームサウンド最後までが再生されているかのチェック
    Private Sub TimerCheckAlertAlermSound_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerCheckAlertAlermSound.Tick

        '再生状態を調べる
        Dim currentMode As New StringBuilder
        ' Status fills the buffer with the mode word. The default StringBuilder capacity of 16 is
        ' enough for words such as playing or stopped.
        Call mciSendString(
        "status " & PvStrPlayAliasName & " mode",
            currentMode,
            currentMode.Capacity,
            IntPtr.Zero)
        'バッファの文字列からゴミ(\0)を除く
        Dim mode As String =
            Replace(currentMode.ToString, vbNullChar, "")
        ' The mode drives three branches. Playing waits for the next tick. An empty mode (VB
        ' compares Nothing as equal to an empty string), as for an alias that is not open, opens
        ' and plays the file. Stopped closes the alias and ends or hands over the test.
        Dim strFilePath As String = Application.StartupPath & "\sound\alerm.wav"
        'サウンドファイルの再生
        If mode = "playing" Then
            '再生中の場合

        ElseIf mode = Nothing Then
            '停止中の場合

            'サウンドファイルを開く
            If mciSendString(
                "open """ & strFilePath &
                """ alias " & PvStrPlayAliasName &
                " type mpegvideo",
                Nothing, 0, IntPtr.Zero
                ) = 0 Then
                'オープンに成功した場合

                'サウンドファイルをボリューム設定してから再生
                mciSendString("setaudio """ & PvStrPlayAliasName & """ volume to " & PvDblVolume, Nothing, 0, IntPtr.Zero)
                ' Play is sent without wait, so the call returns at once, and later ticks watch
                ' for the stopped mode.
                Call mciSendString("play " & PvStrPlayAliasName,
                            Nothing, 0, IntPtr.Zero)
            End If
        ElseIf mode = "stopped" Then
            '停止の場合

            'サウンドファイルを閉じる
            Call mciSendString("close " & PvStrPlayAliasName,
            Nothing, 0, IntPtr.Zero)
            ' In the combined mode, control passes to the follow-up timer. The alias was just
            ' closed, so that timer's first tick finds no mode and opens asound.mp3 under the same
            ' alias.
            If RadioButtonAlertAlermSoundAndSound.Checked = True Then
                TimerCheckAlertAlermSound.Enabled = False
                TimerCheckAlertSound.Enabled = True
            Else
                'サウンド選択
                CheckBoxSelectedSound.Enabled = True
                RadioButtonAlertAlermSound.Enabled = True
                RadioButtonAlertSound.Enabled = True
                RadioButtonAlertAlermSoundAndSound.Enabled = True
                ' Play is not enabled directly here. TimerEnablePlayButton enables it once
                ' PvStrPlayAliasName matches the selected radio button.
                TimerEnablePlayButton.Enabled = True
                'サウンド停止ボタン
                ButtonCheckSoundStop.Enabled = False
                ' Stopping this timer ends the alarm-only test. Otherwise the next tick would find
                ' no mode and play the file again.
                TimerCheckAlertAlermSound.Enabled = False
            End If
        End If
    End Sub

    'アラームサウンド後のHitサウンド最後までが再生されているかのチェック
    Private Sub TimerCheckAlertSound_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerCheckAlertSound.Tick

        '再生状態を調べる
        Dim currentMode As New StringBuilder
        Call mciSendString(
        "status " & PvStrPlayAliasName & " mode",
            currentMode,
            currentMode.Capacity,
            IntPtr.Zero)
        'バッファの文字列からゴミ(\0)を除く
        Dim mode As String =
            Replace(currentMode.ToString, vbNullChar, "")
        ' The follow-up file opens under whatever alias PvStrPlayAliasName holds: SoundSound when
        ' that option is selected, and AlermSound in the combined mode.
        Dim strFilePath As String = Application.StartupPath & "\sound\asound.mp3"
        'サウンドファイルの再生
        If mode = "playing" Then
            '再生中の場合
        ElseIf mode = Nothing Then
            '停止中の場合

            'サウンドファイルを開く

            If mciSendString(
                "open """ & strFilePath &
                """ alias " & PvStrPlayAliasName &
                " type mpegvideo",
                Nothing, 0, IntPtr.Zero
                ) = 0 Then
                'オープンに成功した場合

                'サウンドファイルをボリューム設定してから再生
                mciSendString("setaudio """ & PvStrPlayAliasName & """ volume to " & PvDblVolume, Nothing, 0, IntPtr.Zero)
                Call mciSendString("play " & PvStrPlayAliasName,
                            Nothing, 0, IntPtr.Zero)
            End If
        ElseIf mode = "stopped" Then
            '停止の場合

            'サウンドファイルを閉じる
            Call mciSendString("close " & PvStrPlayAliasName,
            Nothing, 0, IntPtr.Zero)
            'サウンド選択
            CheckBoxSelectedSound.Enabled = True
            ' Finishing the follow-up sound ends both the follow-up-only test and the combined
            ' test, so the controls unlock here in the same way as at the end of an alarm-only
            ' test.
            RadioButtonAlertAlermSound.Enabled = True
            RadioButtonAlertSound.Enabled = True
            RadioButtonAlertAlermSoundAndSound.Enabled = True
            TimerEnablePlayButton.Enabled = True
            'サウンド停止ボタン
            ButtonCheckSoundStop.Enabled = False
            TimerCheckAlertSound.Enabled = False

        End If
    End Sub

    'アラームサウンド最後までが再生されているかのチェック後、次のサウンドがあるかをチェック
    Private Sub TimerSoundStatus_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerSoundStatus.Tick
        '再生状態を調べる
        Dim currentMode As New StringBuilder

        ' PvStrAliasName and PvStrFilePath are parallel arrays indexed by PvIntPlayIndex. The
        ' branches split it into the first entry (0), the middle entries (1 to s - 2) and the last
        ' entry (s - 1). Advancing from entry 0 reads index 1, so a sequence needs at least two
        ' entries.
        Dim s As Integer = PvStrAliasName.Count()
        ' With four entries (s = 4), index 0 takes this branch, indexes 1 and 2 take the middle
        ' branch, and index 3 takes the last branch.
        If PvIntPlayIndex = 0 Then
            Call mciSendString(
            "status " & PvStrAliasName(PvIntPlayIndex) & " mode",
                currentMode,
                currentMode.Capacity,
                IntPtr.Zero)
            'バッファの文字列からゴミ(\0)を除く
            Dim mode As String =
                Replace(currentMode.ToString, vbNullChar, "")
            ' Any mode other than playing counts as finished, whether stopped or empty after a
            ' failed open, and moves on to the next entry.
            If mode = "playing" Then
                ' A cancel is acted on only while the entry is playing. A finished entry advances,
                ' or resets at the last index, without checking the flag.
                If PvBlCancelSound = True Then
                    Call mciSendString("stop " & PvStrAliasName(PvIntPlayIndex), Nothing, 0, IntPtr.Zero)
                    Call mciSendString("close " & PvStrAliasName(PvIntPlayIndex), Nothing, 0, IntPtr.Zero)
                    ' Cancel and normal completion share this reset. Both arrays shrink to one
                    ' empty entry and PvIntPlayIndex returns to 0, so TimerPlaySound's empty-path
                    ' branch starts the next sequence from entry 0.
                    PvStrSoundPlay = ""
                    PvIntPlayIndex = 0
                    ReDim PvStrFilePath(0)
                    PvStrFilePath(0) = ""
                    ReDim PvStrAliasName(0)
                    PvStrAliasName(0) = ""
                    j = 0
                    PvStrPlayFilePath = ""
                    PvStrPlayAliasName = ""
                    ButtonCheckSoundStop.Enabled = False
                    TimerSoundStatus.Enabled = False
                    TimerSoundPlay.Enabled = False
                    PvBlCancelSound = False
                End If
            Else
                ' Advancing sets a non-empty path and alias, which sends TimerPlaySound into its
                ' second branch. This timer then stays off until TimerPlaySound has opened that
                ' entry.
                Call mciSendString("close " & PvStrAliasName(PvIntPlayIndex), Nothing, 0, IntPtr.Zero)
                PvIntPlayIndex = PvIntPlayIndex + 1
                PvStrPlayFilePath = PvStrFilePath(PvIntPlayIndex)
                PvStrPlayAliasName = PvStrAliasName(PvIntPlayIndex)
                TimerPlaySound.Enabled = True
                TimerSoundStatus.Enabled = False
            End If

        ElseIf PvIntPlayIndex >= 1 And PvIntPlayIndex <= s - 2 Then

            Call mciSendString(
            "status " & PvStrAliasName(PvIntPlayIndex) & " mode",
                currentMode,
                currentMode.Capacity,
                IntPtr.Zero)
            'バッファの文字列からゴミ(\0)を除く
            Dim mode As String =
                Replace(currentMode.ToString, vbNullChar, "")
            ' The middle entries follow the same rules as entry 0: wait while playing, reset on
            ' cancel, and advance when finished.
            If mode = "playing" Then
                If PvBlCancelSound = True Then
                    Call mciSendString("stop " & PvStrAliasName(PvIntPlayIndex), Nothing, 0, IntPtr.Zero)
                    Call mciSendString("close " & PvStrAliasName(PvIntPlayIndex), Nothing, 0, IntPtr.Zero)
                    PvStrSoundPlay = ""
                    PvIntPlayIndex = 0
                    ReDim PvStrFilePath(0)
                    PvStrFilePath(0) = ""
                    ReDim PvStrAliasName(0)
                    PvStrAliasName(0) = ""
                    j = 0
                    PvStrPlayFilePath = ""
                    PvStrPlayAliasName = ""
                    ButtonCheckSoundStop.Enabled = False
                    TimerSoundStatus.Enabled = False
                    TimerSoundPlay.Enabled = False
                    PvBlCancelSound = False
                End If
            Else
                ' Closing the finished alias before advancing frees the device, because
                ' TimerPlaySound opens each entry with a fresh open command.
                Call mciSendString("close " & PvStrAliasName(PvIntPlayIndex), Nothing, 0, IntPtr.Zero)
                PvIntPlayIndex = PvIntPlayIndex + 1
                PvStrPlayFilePath = PvStrFilePath(PvIntPlayIndex)
                PvStrPlayAliasName = PvStrAliasName(PvIntPlayIndex)
                TimerPlaySound.Enabled = True
                TimerSoundStatus.Enabled = False
            End If
        ElseIf PvIntPlayIndex >= 1 And PvIntPlayIndex = s - 1 Then

            ' Only the last entry has no next index to read, so its finished branch resets the
            ' sequence instead of advancing.
            Call mciSendString(
            "status " & PvStrAliasName(PvIntPlayIndex) & " mode",
                currentMode,
                currentMode.Capacity,
                IntPtr.Zero)
            'バッファの文字列からゴミ(\0)を除く
            Dim mode As String =
                Replace(currentMode.ToString, vbNullChar, "")
            If mode = "playing" Then
                If PvBlCancelSound = True Then
                    Call mciSendString("stop " & PvStrAliasName(PvIntPlayIndex), Nothing, 0, IntPtr.Zero)
                    Call mciSendString("close " & PvStrAliasName(PvIntPlayIndex), Nothing, 0, IntPtr.Zero)
                    PvStrSoundPlay = ""
                    PvIntPlayIndex = 0
                    ReDim PvStrFilePath(0)
                    PvStrFilePath(0) = ""
                    ReDim PvStrAliasName(0)
                    PvStrAliasName(0) = ""
                    j = 0
                    PvStrPlayFilePath = ""
                    PvStrPlayAliasName = ""
                    ButtonCheckSoundStop.Enabled = False
                    TimerSoundStatus.Enabled = False
                    TimerSoundPlay.Enabled = False
                    PvBlCancelSound = False
                End If
            Else
                ' Normal completion clears the same state as a cancel, including PvBlCancelSound,
                ' so a cancel request that arrives late does not affect the next sequence.
                Call mciSendString("close " & PvStrAliasName(PvIntPlayIndex), Nothing, 0, IntPtr.Zero)
                PvStrSoundPlay = ""
                PvIntPlayIndex = 0
                ReDim PvStrFilePath(0)
                PvStrFilePath(0) = ""
                ReDim PvStrAliasName(0)
                PvStrAliasName(0) = ""
                j = 0
                PvStrPlayFilePath = ""
                PvStrPlayAliasName = ""
                ButtonCheckSoundStop.Enabled = False
                PvBlCancelSound = False
                TimerSoundStatus.Enabled = False
                TimerSoundPlay.Enabled = False
            End If

        End If
    End Sub
    'アラームサウンド後Hit音のサウンドファイルを指定とボリューム設定に再生
    Private Sub TimerSoundPlay_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerSoundPlay.Tick

        ' Each character becomes one entry. For example, "A1" gives A.wav, 1.wav and then
        ' Connected.wav, while "12?" gives 1.wav, 2.wav and Question.wav with nothing appended.
        Dim arrayStr(Len(PvStrSoundPlay) - 1) As String
        Dim arrayFilePath() As String
        Dim length As Integer

        length = Len(PvStrSoundPlay)
        ' Stop stays enabled while the list plays. The reset at the last entry turns it off again.
        ButtonCheckSoundStop.Enabled = True
        For i1 As Integer = 0 To length - 1
            'サウンドファイルを取り出す
            '1文字ずつ取り出す
            arrayStr(i1) = PvStrSoundPlay.Substring(i1, 1)
            'ファイルパスの配列を作る
            ReDim Preserve arrayFilePath(i1)
            'ファイルパスの配列を作る
            ReDim Preserve aliasName(i1)
            ' Three symbols map to named files. Any other character is used as both the file name
            ' and the alias, so a repeated character reuses its alias.
            Select Case arrayStr(i1)
                Case "?"
                    arrayFilePath(i1) = System.Windows.Forms.Application.StartupPath & "\sound\Question.wav"
                    aliasName(i1) = "Question"
                Case "-"
                    arrayFilePath(i1) = System.Windows.Forms.Application.StartupPath & "\sound\Space.wav"
                    aliasName(i1) = "Space"
                Case "/"
                    arrayFilePath(i1) = System.Windows.Forms.Application.StartupPath & "\sound\Module.wav"
                    aliasName(i1) = "Module"
                Case Else
                    arrayFilePath(i1) = System.Windows.Forms.Application.StartupPath & "\sound\" & arrayStr(i1) & ".wav"
                    aliasName(i1) = arrayStr(i1)
                    ' Connected is appended only when the final character is an ordinary one. A
                    ' string ending in "?", "-" or "/" gets no extra entry.
                    If i1 = length - 1 Then
                        '1つサウンドを足す
                        ReDim Preserve arrayFilePath(i1 + 1)
                        ReDim Preserve aliasName(i1 + 1)
                        arrayFilePath(i1 + 1) = System.Windows.Forms.Application.StartupPath & "\sound\Connected.wav"
                        aliasName(i1 + 1) = "Connected"
                    End If
            End Select
        Next
        'サウンド再生
        ''アラームサウンドが再生されていない場合
        If PvBlSoundStatus = False Then
            ' Play is sent without "wait", so each call returns at once and the loop opens and
            ' starts the next file immediately. Each alias is closed before it is opened, which
            ' releases the device an earlier play or a repeated character left open under it.
            For i1 As Integer = 0 To arrayFilePath.Count - 1

                'アラームサウンド後のサウンド再生のためにチェック用のタイマーを停止
                TimerSoundStatus.Enabled = False
                Call mciSendString("close " & aliasName(i1), Nothing, 0, IntPtr.Zero)
                'サウンドファイルを開く
                If mciSendString(
                    "open """ & arrayFilePath(i1) &
                    """ alias " & aliasName(i1),
                    Nothing, 0, IntPtr.Zero
                    ) = 0 Then
                    'オープンに成功した場合
                    'サウンドファイルを再生
                    Call mciSendString("play " & aliasName(i1),
                            Nothing, 0, IntPtr.Zero)
                    ' PvStrPlayAliasName follows the entry most recently started, so after the
                    ' loop it holds the final entry's alias.
                    PvStrPlayAliasName = aliasName(i1)
                    'アラームサウンド後のサウンド再生と判定するためにチェック用のタイマーをスタート
                    TimerSoundStatus.Enabled = True

                    ' Within this handler only this branch stops the timer, on the last entry
                    ' (Connected or a "?", "-" or "/"). The reset keeps the next tick from
                    ' rebuilding and replaying the list.
                    If i1 = arrayFilePath.Count - 1 Then
                        PvStrSoundPlay = ""
                        ReDim arrayFilePath(0)
                        ReDim aliasName(0)
                        ButtonCheckSoundStop.Enabled = False
                        PvBlCancelSound = False
                        TimerSoundStatus.Enabled = False
                        TimerSoundPlay.Enabled = False
                    End If
                Else
                    ' A failed open skips the remaining entries and the reset at the last entry.
                    ' TimerSoundPlay therefore stays enabled, and its next tick rebuilds the list
                    ' from PvStrSoundPlay and tries again.
                    Exit For
                End If

            Next
        End If
    End Sub
    '割り当て時刻において再生を開始
    Private Sub TimerPlaySound_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerPlaySound.Tick

        ' When exactly one of the two values is empty, neither branch runs and the timer keeps
        ' ticking without doing anything.
        If PvStrPlayFilePath = "" And PvStrPlayAliasName = "" Then
            ' An empty path and alias mean that no entry has started yet, so the sequence begins
            ' at entry 0. This relies on PvIntPlayIndex being 0 at that point, which every reset
            ' guarantees.
            PvStrPlayFilePath = PvStrFilePath(0)
            PvStrPlayAliasName = PvStrAliasName(0)
            If mciSendString(
                "open """ & PvStrPlayFilePath &
                """ alias " & PvStrPlayAliasName &
                " type mpegvideo",
                Nothing, 0, IntPtr.Zero
                ) = 0 Then
                'オープンに成功した場合

                'サウンドファイルをボリューム設定してから再生
                mciSendString("setaudio " & PvStrPlayAliasName & " volume to " & PvDblVolume, Nothing, 0, IntPtr.Zero)
                Call mciSendString("play " & PvStrPlayAliasName,
                            Nothing, 0, IntPtr.Zero)
                ' Control returns to TimerSoundStatus only after a successful open. On failure
                ' this timer stays on and retries the same open on each tick.
                TimerSoundStatus.Enabled = True
                TimerPlaySound.Enabled = False
            End If
        ElseIf PvStrPlayFilePath <> "" And PvStrPlayAliasName <> "" Then

            ' This branch opens the entry that TimerSoundStatus advanced to, using the path and
            ' alias it copied from the arrays.
            If mciSendString(
                "open """ & PvStrPlayFilePath &
                """ alias " & PvStrPlayAliasName &
                " type mpegvideo",
                Nothing, 0, IntPtr.Zero
                ) = 0 Then
                'オープンに成功した場合

                'サウンドファイルをボリューム設定してから再生
                mciSendString("setaudio " & PvStrPlayAliasName & " volume to " & PvDblVolume, Nothing, 0, IntPtr.Zero)
                Call mciSendString("play " & PvStrPlayAliasName,
                            Nothing, 0, IntPtr.Zero)
                TimerSoundStatus.Enabled = True
                TimerPlaySound.Enabled = False

            End If
        End If

    End Sub


    'Save保存ボタン
    Private Sub ButtonSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonSave.Click
        'オプションファイルを保存する
        FormMain.PlSaveOptions()
    End Sub

    'サウンド選択のチェック状態
    Private Sub CheckBoxSelectedSound_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBoxSelectedSound.CheckedChanged
        'チェック状態の確認
        If CheckBoxSelectedSound.Checked = True Then
            'チェックがオンの場合
            'チェック状態の確認
            If RadioButtonAlertAlermSound.Checked = True Then
                'アラーム音用のサウンドパスをセット
                PvStrPlayAliasName = SOUND_ALERM_SOUND
                'アラームボリュームをセット
                PvDblVolume = TrackBarAlertSoundVolume.Value
                'ボリュームに設定してサウンドを鳴らす
                mciSendString("setaudio " & PvStrPlayAliasName & " volume to " & PvDblVolume, Nothing, 0, IntPtr.Zero)

            ElseIf RadioButtonAlertSound.Checked = True Then
                'アラーム音用のサウンドパスをセット
                PvStrPlayAliasName = SOUND_SOUND
                'アラームボリュームをセット
                PvDblVolume = TrackBarAlertSoundVolume.Value
                'ボリュームに設定してサウンドを鳴らす
                mciSendString("setaudio " & PvStrPlayAliasName & " volume to " & PvDblVolume, Nothing, 0, IntPtr.Zero)
            ElseIf RadioButtonAlertAlermSoundAndSound.Checked = True Then
                'アラーム音用のサウンドパスをセット
                PvStrPlayAliasName = SOUND_ALERM_SOUND
                'アラームボリュームをセット
                PvDblVolume = TrackBarAlertSoundVolume.Value
                'ボリュームに設定してサウンドを鳴らす
                mciSendString("setaudio " & PvStrPlayAliasName & " volume to " & PvDblVolume, Nothing, 0, IntPtr.Zero)
            End If
            ' Checking the box unlocks the test controls and reapplies the trackbar volume to the
            ' alias that matches the selected option, so a sound that is already playing takes the
            ' current level.
            RadioButtonAlertAlermSound.Enabled = True
            RadioButtonAlertSound.Enabled = True
            RadioButtonAlertAlermSoundAndSound.Enabled = True
            TrackBarAlertSoundVolume.Enabled = True
            ButtonCheckSoundPlay.Enabled = True
        ElseIf CheckBoxSelectedSound.Checked = False Then
            'チェックがオフの場合
            RadioButtonAlertAlermSound.Enabled = False
            ' Unchecking the box locks the controls, but sound that is already playing continues
            ' until it finishes or Stop is pressed.
            RadioButtonAlertSound.Enabled = False
            RadioButtonAlertAlermSoundAndSound.Enabled = False
            TrackBarAlertSoundVolume.Enabled = False
            ButtonCheckSoundPlay.Enabled = False
        End If

    End Sub

    'サウンド選択
    Private Sub RadioButtonAlertAlermSound_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButtonAlertAlermSound.CheckedChanged
        'チェック状態の確認
        If RadioButtonAlertAlermSound.Checked = True Then

            'アラーム音用のサウンドパスをセット
            PvStrPlayAliasName = SOUND_ALERM_SOUND
            'サウンドボタンにtrue できるまでwait
            TimerEnablePlayButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each option handler sets the alias that its test will use and then leaves enabling Play to
    ''' TimerEnablePlayButton.
    ''' </summary>
    Private Sub RadioButtonAlertSound_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButtonAlertSound.CheckedChanged
        'チェック状態の確認
        If RadioButtonAlertSound.Checked = True Then

            'アラーム音用のサウンドパスをセット
            PvStrPlayAliasName = SOUND_SOUND
            'サウンドボタンにtrue できるまでwait
            TimerEnablePlayButton.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' The combined option uses the alarm alias because the alarm file plays first.
    ''' </summary>
    Private Sub RadioButtonAlertAlermSoundAndSound_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButtonAlertAlermSoundAndSound.CheckedChanged
        'チェック状態の確認
        If RadioButtonAlertAlermSoundAndSound.Checked = True Then

            'アラーム音用のサウンドパスをセット
            PvStrPlayAliasName = SOUND_ALERM_SOUND
            'サウンドボタンにtrue できるまでwait
            TimerEnablePlayButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Play is enabled only once PvStrPlayAliasName matches the selected option. For example, if
    ''' Sound is selected while the alias holds AlermSound, the first tick disables Play and sets
    ''' SoundSound, and the second tick enables Play and stops the timer.
    ''' </summary>
    Private Sub TimerEnablePlayButton_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerEnablePlayButton.Tick
        If RadioButtonAlertAlermSound.Checked = True And PvStrPlayAliasName = SOUND_ALERM_SOUND Then
            ButtonCheckSoundPlay.Enabled = True
            TimerEnablePlayButton.Enabled = False
        ElseIf RadioButtonAlertAlermSound.Checked = True And PvStrPlayAliasName <> SOUND_ALERM_SOUND Then
            ButtonCheckSoundPlay.Enabled = False
            PvStrPlayAliasName = SOUND_ALERM_SOUND
        ElseIf RadioButtonAlertSound.Checked = True And PvStrPlayAliasName = SOUND_SOUND Then
            ButtonCheckSoundPlay.Enabled = True
            TimerEnablePlayButton.Enabled = False
        ElseIf RadioButtonAlertSound.Checked = True And PvStrPlayAliasName <> SOUND_SOUND Then
            ButtonCheckSoundPlay.Enabled = False
            PvStrPlayAliasName = SOUND_SOUND
        ElseIf RadioButtonAlertAlermSoundAndSound.Checked = True Then
            ButtonCheckSoundPlay.Enabled = True
            TimerEnablePlayButton.Enabled = False
        End If
    End Sub

    Private Sub DialogSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Clearing the token while the alert is on switches the alert off, and the checkbox handler
    ''' then unlocks the box. A non-empty token keeps it locked.
    ''' </summary>
    Private Sub TextBoxLineNotifyToken_TextChanged(sender As Object, e As EventArgs) Handles TextBoxLineNotifyToken.TextChanged

        'LINE Notify 通知 が有効な場合は、Tokenがあれば有効なままとし、なければ無効にする。
        If CheckBoxAlertLineNotify.Checked = True Then
            'Tokenの文字数がゼロの場合は、
            If TextBoxLineNotifyToken.TextLength = 0 Then
                '無効にする
                CheckBoxAlertLineNotify.Checked = False
            Else
                TextBoxLineNotifyToken.ReadOnly = True
            End If
        ElseIf CheckBoxAlertLineNotify.Checked = False Then
            'LINE Notify 通知 が無効な場合は、Tokenを変更可能にする。
            TextBoxLineNotifyToken.ReadOnly = False
        End If

    End Sub
End Class
