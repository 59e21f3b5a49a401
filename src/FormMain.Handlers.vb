' Event handlers for the main form. They blink hit icons in the alert list, play alert sounds
' through the Windows MCI API by polling playback status on timers, switch between the main and
' mini windows, load alert rows for editing, offer clipboard menus and save on close. Several
' handlers share state: iCountRemain passes from the blink timer to TimerCloseHitIcon, and
' DialogSettings.PvStrPlayAliasName passes from the sound timers to the abort button. Timers hand
' off to each other in order: the blink timer ends by enabling TimerCloseHitIcon, and
' TimerAlertAlermSound can enable TimerAlertSound.
Imports System.Runtime.InteropServices
Imports System.Text

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    'アラートリストのアラート時レコードのアクティブ時間調整
    '---サウンドアラート
    '----------------------ブラウザ
    '---定数

    '設定済みアラートリストの編集用

    'Windows フォーム デザイナーで必要です。

#Region "設定ダイアログ設定ファイル用変数、定数"
    '---設定画面
#End Region

#Region "ヒットのアラートリスト"
    'ヒットのアラートリスト
#End Region

    'アラートリストの点灯点滅時間調整
    Private Sub TimerHitAlertListBlink_Tick(sender As Object, e As EventArgs) Handles TimerHitAlertListBlink.Tick
        ' Case BL_HIT_BLANK matches when StaticBlHitShown(i) is True, meaning the hit image was
        ' drawn on the previous tick, so this tick blanks it.
        Const BL_HIT_BLANK As Boolean = True
        ' Static arrays keep their values between ticks, with one slot per alert row from 0 to
        ' SET_ALERT_ARRAY.
        Static StaticBlHitShown(SET_ALERT_ARRAY) As Boolean
        Static StaticIntBlinkCount(SET_ALERT_ARRAY) As Integer

        ' This check runs on every blink tick, so an open mini window is closed while its
        ' auto-open checkbox is ticked.
        If FormMini.CheckBoxOpenMainWindowAuto.Checked = True Then  'ミニ表示が有効で'メインに戻るが有効なら
            FormMini.Close()    '2023.05.09 'メインウィンドウに戻るで閉じる
        ElseIf FormMini.CheckBoxOpenMainWindowAuto.Checked = False And (TimerAlertAlermSound.Enabled Xor TimerAlertSound.Enabled) Then
            FormMini.CheckBoxOpenMainWindowAuto.Visible = False
            FormMini.ButtonAbortAlert.Visible = True
        End If

        ' Remembers the last row selected at the end of a blink sequence; it starts at 0.
        Static StaticIntSelectedRow As Integer

        For i = 0 To SET_ALERT_ARRAY
            'アラートリストにチェックが入っていればリストの'をアクティブ非アクティブする
            If blHitAlertList(i) = False And Me.DataGridViewSetAlertList.Rows(i).Cells(0).Value = True Then
                ' Phases alternate per row. Case Else draws the hit and sets a 200 ms interval,
                ' then Case True blanks it and sets 500 ms, so the icon shows for 200 ms and is
                ' blank for 500 ms. The counter rises on both phases.
                Select Case StaticBlHitShown(i)    'ヒット
                    Case BL_HIT_BLANK   'フラグがtrueの時にヒットブランクを描画
                        ' Traced from 0: show ticks run at counts 0, 2, …, 14 and blank ticks at
                        ' 1, 3, …, 13. That gives eight flashes. The Case True tick that finds 15
                        ' draws a steady hit and ends the sequence.
                        If StaticIntBlinkCount(i) < 15 Then
                            Me.DataGridViewSetAlertList.Rows(i).Cells(1).Value = My.Resources.hit_blank     'ヒットを消す

                            If DialogSettings.CheckBoxAlertMiniWindow.Checked = True Then
                                FormMini.PictureBoxHit.Image = My.Resources.hit_blank
                            End If

                            ' Each blank tick adds 1, so the count a Case True tick sees is always
                            ' odd.
                            StaticIntBlinkCount(i) += 1  'ここでラップか？
                            ' The interval set here decides how long the blank stays before the
                            ' next tick redraws the hit.
                            Me.TimerHitAlertListBlink.Interval = 500
                            StaticBlHitShown(i) = False
                        ElseIf StaticIntBlinkCount(i) = 15 Then
                            ' ----既存--2023.09.23---
                            Me.DataGridViewSetAlertList.Rows(i).Cells(1).Value = My.Resources.hit

                            If DialogSettings.CheckBoxAlertMiniWindow.Checked = True Then
                                FormMini.PictureBoxHit.Image = My.Resources.hit
                            End If


                            ' A row is selected only when it lies on the other side of 15 from the
                            ' last selected row. Example: last 3 and row 20 finishes, so 20 is
                            ' selected; later row 22 finishes and is not selected; row 5 finishes
                            ' and is selected.
                            If StaticIntSelectedRow < 15 And i >= 15 Then
                                Me.DataGridViewSetAlertList.Rows(i).Cells(1).Selected = True
                                StaticIntSelectedRow = i
                            ElseIf StaticIntSelectedRow >= 15 And i < 15 Then
                                Me.DataGridViewSetAlertList.Rows(i).Cells(1).Selected = True
                                StaticIntSelectedRow = i
                            End If

                            ' Resetting count and flag means the next sequence for this row starts
                            ' again in Case Else at count 0.
                            StaticIntBlinkCount(i) = 0   'ブランクにするカウンターSET
                            StaticBlHitShown(i) = False             'ヒットブランク変数をtrueからfalseに変えているか

                            ' A zero here makes the first TimerCloseHitIcon tick load its
                            ' countdown instead of decrementing.
                            iCountRemain = 0
                            TimerCloseHitIcon.Enabled = True 'ヒットアイコンを自動で閉じる 2023.07.05
                            ' Blinking stops as soon as one row completes its sequence, and
                            ' control passes to TimerCloseHitIcon.
                            TimerHitAlertListBlink.Enabled = False  '2023.07.07
                        End If
                    Case Else
                        Me.DataGridViewSetAlertList.Rows(i).Cells(1).Value = My.Resources.hit     'ヒットを描画
                        If DialogSettings.CheckBoxAlertMiniWindow.Checked = True Then
                            FormMini.PictureBoxHit.Image = My.Resources.hit
                        End If
                        StaticBlHitShown(i) = True
                        StaticIntBlinkCount(i) += 1  'ここでラップか？
                        ' The hit stays visible for this interval before the blank tick.
                        Me.TimerHitAlertListBlink.Interval = 200
                End Select
            End If
        Next
    End Sub

#Region "----チェックのすべて外すメニュー-----"
#End Region

    '設定オプション
    Private Sub 設定SToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 設定SToolStripMenuItem.Click
        ' Opens the settings dialog modally, so the main form waits until it closes.
        DialogSettings.ShowDialog()
    End Sub

    '警報音
    Private Sub TimerCheckAlermSound_Tick(sender As Object, e As EventArgs) Handles TimerCheckAlermSound.Tick
        ' A new StringBuilder has a capacity of 16. That value is passed as the MCI return buffer
        ' length, which is enough for mode words such as "playing" or "stopped".
        Dim SbMode As New StringBuilder
        Dim StrAlermWavFilePath As String = Application.StartupPath & "\sound\alerm.wav"   '警報音ファイル
        ' The alias names the MCI device, so later status, close and stop commands must use the
        ' same string.
        Dim StrAliasName As String = SOUND_ALERM_SOUND

        ' An enabled test-play button means no test playback is running, so the poll does nothing.
        ' The "stopped" branch below enables it again.
        If DialogSettings.ButtonCheckSoundPlay.Enabled = True Then
            Exit Sub
        End If

        'サウンド再生の状態取得
        mciSendString("status " & StrAliasName & " mode", SbMode, SbMode.Capacity, 0)
        ' Null characters from the native buffer are removed first. If the alias is not open, the
        ' buffer stays empty, and an empty string matches Case Nothing in VB, which opens and
        ' starts the sound.
        Select Case Replace(SbMode.ToString(), vbNullChar, vbNullString)
            ' While the sound is playing the tick does nothing and keeps polling.
            Case "playing"
            Case Nothing
                'サウンドオープン
                If mciSendString("open """ & StrAlermWavFilePath & """ alias " & StrAliasName & " type mpegvideo", Nothing, 0, System.IntPtr.Zero) = 0 Then
                    '再生デバイス指定
                    mciSendString("setaudio """ & StrAliasName & """ volume to " & PbDblVolume, Nothing, 0, 0)
                    'サウンド再生
                    mciSendString("play " & StrAliasName, Nothing, 0, System.IntPtr.Zero)
                End If
            ' Closing the alias after playback frees it, so the next open under the same name
            ' succeeds. The timer is then turned off and the test buttons are reset.
            Case "stopped"  '再生終了後
                'サウンドクローズ
                mciSendString("close " & StrAliasName, Nothing, 0, System.IntPtr.Zero)
                DialogSettings.ButtonCheckSoundPlay.Enabled = True
                DialogSettings.ButtonCheckSoundStop.Enabled = False     '2023.08.25
                TimerCheckAlermSound.Enabled = False
        End Select
    End Sub

    '警報音＋サウンド
    Private Sub TimerAlertAlermSound_Tick(sender As Object, e As EventArgs) Handles TimerAlertAlermSound.Tick
        ' This handler repeats the poll-open-play-close cycle of the test sound, with the volume
        ' taken from DialogSettings.
        Dim SbMode As New StringBuilder
        Dim StrAlermWavFilePath As String = Application.StartupPath & "\sound\alerm.wav"

        ' The alias is stored on DialogSettings so ButtonAbortAlert_Click stops and closes
        ' whichever sound is current.
        DialogSettings.PvStrPlayAliasName = SOUND_ALERM_SOUND   'クロスフェード用 警報音に切り替え
        'サウンド再生の状態取得
        mciSendString("status " & DialogSettings.PvStrPlayAliasName & " mode", SbMode, SbMode.Capacity, 0)
        ' An empty status, meaning the alias is not open, matches Case Nothing and opens and plays
        ' the file; "stopped" closes it.
        Select Case Replace(SbMode.ToString(), vbNullChar, vbNullString)
            Case "playing"
            Case Nothing
                If mciSendString("open """ & StrAlermWavFilePath & """ alias " & _
                                  DialogSettings.PvStrPlayAliasName & " type mpegvideo", Nothing, 0, System.IntPtr.Zero) = 0 Then
                    mciSendString("setaudio """ & DialogSettings.PvStrPlayAliasName & """ volume to " & _
                                   DialogSettings.PvDblVolume, Nothing, 0, 0)
                    mciSendString("play " & DialogSettings.PvStrPlayAliasName, Nothing, 0, System.IntPtr.Zero)
                End If
            Case "stopped"  '再生終了後
                'サウンドクローズ
                mciSendString("close " & DialogSettings.PvStrPlayAliasName, Nothing, 0, System.IntPtr.Zero)    'SOUND_ALERM

                ' In the alarm-plus-sound mode this timer hands over to TimerAlertSound, which
                ' plays the second file. Otherwise the alert ends here.
                If DialogSettings.RadioButtonAlertAlermSoundAndSound.Checked = True Then    '---２つ目の音スタート
                    TimerAlertAlermSound.Enabled = False
                    TimerAlertSound.Enabled = True
                Else
                    'メインに戻るを表示
                    FormMini.ButtonAbortAlert.Visible = False   '中止ボタンを非表示
                    ' The mini window goes back to showing its auto-open checkbox once no alert
                    ' sound is running.
                    FormMini.CheckBoxOpenMainWindowAuto.Visible = True
                    TimerAlertAlermSound.Enabled = False
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Opens the about dialog modally.
    ''' </summary>
    Private Sub このソフトウェアについてAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles このソフトウェアについてAToolStripMenuItem.Click
        DialogAbout.ShowDialog()    'バージョン
    End Sub

    '--------ミニウィンドウへ-----------
    Private Sub FormMain_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        '最小化になったときにミニウィンドウを表示
        If DialogSettings.CheckBoxAlertMiniWindow.Checked = True And Me.WindowState = FormWindowState.Minimized And Not FormMini.TopMost Then
            ' This runs only when minimized with the mini option on and the mini window not yet
            ' TopMost. Setting TopMost below keeps later SizeChanged events from running it again.
            If (TimerAlertAlermSound.Enabled Or TimerAlertSound.Enabled) = True Then
                FormMini.CheckBoxOpenMainWindowAuto.Visible = False
                FormMini.ButtonAbortAlert.Visible = True
            End If
            ' During an active alert the mini window opens with the abort button already showing.
            FormMini.Visible = True
            FormMini.TopMost = True     'ちらつき発生してます。
        End If
    End Sub

    Private Sub TimerCloseHitIcon_Tick(sender As Object, e As EventArgs) Handles TimerCloseHitIcon.Tick
        ' A display time of 0 clears every hit icon on the first tick and stops the timer.
        If DialogSettings.NumericUpDownDispHitIcon.Value = 0 Then   '消さない場合
            For i As Integer = 0 To SET_ALERT_ARRAY
                Me.DataGridViewSetAlertList.Rows(i).Cells(1).Value = My.Resources.hit_blank
            Next
            '---ミニの。
            FormMini.PictureBoxHit.Image = My.Resources.hit_blank
            TimerCloseHitIcon.Enabled = False
            Exit Sub
        End If

        ' A zero iCountRemain, as set by the blink timer, loads the countdown. The display value
        ' becomes a tick count by doubling: 3 gives 6, and this tick ends without clearing.
        If iCountRemain = 0 And iCountRemain < DialogSettings.NumericUpDownDispHitIcon.Value * 2 Then
            ' NumericUpDown.Value is Decimal, so Convert.ToInt32 rounds any fraction.
            iCountRemain = Convert.ToInt32(DialogSettings.NumericUpDownDispHitIcon.Value)   '何分残されるか
            iCountRemain = iCountRemain * 2   '何分残されるか * 2　＝ タイマー数になる
            Exit Sub
        End If

        ' From the loaded value, each later tick subtracts 1. With 6, ticks give 5, 4, 3, 2, 1, 0,
        ' and the icons clear on the sixth of them.
        iCountRemain = iCountRemain - 1         '1引く -1初期化もある
        ' Every row and the mini picture are blanked together, and the timer stops until the blink
        ' timer enables it again.
        If iCountRemain = 0 Then   '0の時にすべて消す。ブランクを入れた時に格納と表示区分を入れ替えると表示が乱れる
            For i As Integer = 0 To SET_ALERT_ARRAY
                Me.DataGridViewSetAlertList.Rows(i).Cells(1).Value = My.Resources.hit_blank
            Next
            FormMini.PictureBoxHit.Image = My.Resources.hit_blank
            TimerCloseHitIcon.Enabled = False
        End If
    End Sub

    Private Sub FormMain_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        ' When the mini option is on and the mini window is in normal state, the mini window hides
        ' while the main form is normal and shows while it is minimized.
        If Me.WindowState = FormWindowState.Normal And FormMini.WindowState = FormWindowState.Normal And DialogSettings.CheckBoxAlertMiniWindow.Checked Then   'メインのサイズ変更ミニの場所
            FormMini.Visible = False
        ElseIf Me.WindowState = FormWindowState.Minimized And FormMini.WindowState = FormWindowState.Normal And DialogSettings.CheckBoxAlertMiniWindow.Checked = True Then
            FormMini.Visible = True
        End If
    End Sub

    Private Sub ButtonAlertListAllSelect_Click(sender As Object, e As EventArgs) Handles ButtonAlertListAllSelect.Click
        For i = 0 To SET_ALERT_ARRAY
            ' Only rows with a callsign in column 2 are ticked, so blank rows never join blinking.
            If Me.DataGridViewSetAlertList.Rows(i).Cells(2).Value <> Nothing Then
                Me.DataGridViewSetAlertList.Rows(i).Cells(0).Value = True
            End If
        Next
    End Sub

    Private Sub ButtonAlertListAllUnselect_Click(sender As Object, e As EventArgs) Handles ButtonAlertListAllUnselect.Click
        For i = 0 To SET_ALERT_ARRAY
            ' Every row is unticked, whether empty or not.
            Me.DataGridViewSetAlertList.Rows(i).Cells(0).Value = False
        Next
    End Sub

    ''' <summary>
    ''' The four double-click handlers below each clear their own input box.
    ''' </summary>
    Private Sub TextBoxCallsignTo_DoubleClick(sender As Object, e As EventArgs) Handles TextBoxCallsignTo.DoubleClick
        Me.TextBoxCallsignTo.Text = Nothing
    End Sub

    Private Sub TextBoxQthName_DoubleClick(sender As Object, e As EventArgs) Handles TextBoxQthName.DoubleClick
        Me.TextBoxQthName.Text = Nothing
    End Sub

    Private Sub TextBoxComment_DoubleClick(sender As Object, e As EventArgs) Handles TextBoxComment.DoubleClick
        Me.TextBoxComment.Text = Nothing
    End Sub

    Private Sub TextBoxCallsignFrom_DoubleClick(sender As Object, e As EventArgs) Handles TextBoxCallsignFrom.DoubleClick
        Me.TextBoxCallsignFrom.Text = Nothing
    End Sub

    Private Sub FormMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Options are saved first. The CSV save tag follows the active list radio button, and with
        ' neither checked no CSV is written.
        Call PlSaveOptions()

        If Me.RadioButtonNew25.Checked = True Then
            Call PvSaveCsvFile("END_SAVE_NEW25")
        ElseIf Me.RadioButtonSpecialStation25.Checked = True Then
            Call PvSaveCsvFile("END_SAVE_SP25")
        End If

    End Sub

    Private Sub ButtonEdit_Click(sender As Object, e As EventArgs) Handles ButtonEdit.Click
        ' Flags selected row indexes, sized like the alert list so any row index fits.
        Dim blSelectedRow(SET_ALERT_ARRAY) As Boolean

        ' Turns alerting off before a row is loaded for editing.
        If RadioButtonAlertOn.Checked = True Then
            RadioButtonAlertOff.Checked = True
        End If

        '選択されている行を取得する
        For Each dgvr As DataGridViewRow In Me.DataGridViewSetAlertList.SelectedRows
            blSelectedRow(dgvr.Index) = True
        Next


        ' Scanning from 0 with Exit For loads only the lowest-indexed selected row.
        ' PvBlEditAlertNow is set only when some row is selected.
        For i = 0 To SET_ALERT_ARRAY
            If blSelectedRow(i) = True Then
                PvBlEditAlertNow = True

                ' Column map: 2 callsign to, 3 frequency, 4 QTH name, 5 mode, 6 comment, 7
                ' callsign from. CStr turns an empty cell into an empty string.
                Me.TextBoxCallsignTo.Text = CStr(Me.DataGridViewSetAlertList.Rows(i).Cells(2).Value)
                Me.ComboBoxFreq.Text = CStr(Me.DataGridViewSetAlertList.Rows(i).Cells(3).Value)
                Me.TextBoxQthName.Text = CStr(Me.DataGridViewSetAlertList.Rows(i).Cells(4).Value)
                Me.ComboBoxMode.Text = CStr(Me.DataGridViewSetAlertList.Rows(i).Cells(5).Value)
                Me.TextBoxComment.Text = CStr(Me.DataGridViewSetAlertList.Rows(i).Cells(6).Value)
                Me.TextBoxCallsignFrom.Text = CStr(Me.DataGridViewSetAlertList.Rows(i).Cells(7).Value)

                Exit For
            End If
        Next i
    End Sub


    ''' <summary>
    ''' The save tag depends on whether this button was just checked or unchecked; the
    ''' special-station handler below does the same with its own tags.
    ''' </summary>
    Private Sub RadioButtonNew25_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonNew25.CheckedChanged
        If Me.RadioButtonNew25.Checked = True Then
            Call PvSaveCsvFile("SWITCH_NEW25")
        ElseIf Me.RadioButtonNew25.Checked = False Then
            Call PvSaveCsvFile("LEAVE_NEW25")
        End If
    End Sub

    Private Sub RadioButtonSpecialStation25_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonSpecialStation25.CheckedChanged
        If Me.RadioButtonSpecialStation25.Checked = True Then
            Call PvSaveCsvFile("SWITCH_SP25")
        ElseIf Me.RadioButtonSpecialStation25.Checked = False Then
            Call PvSaveCsvFile("LEAVE_SP25")
        End If
    End Sub

    Private Sub TimerUnenableAccessSite_Tick(sender As Object, e As EventArgs) Handles TimerUnenableAccessSite.Tick
        ' Runs as a one-shot: it checks the HTTP status once, then turns itself off.
        PvCheckHttpStatus(JCLUSTER_DASHBOARD_URL_TOP)
        TimerUnenableAccessSite.Enabled = False
    End Sub

    Private Sub OnlineManualMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OnlineManualMToolStripMenuItem.Click
        ' Process.Start with a URL opens it in the default browser; the menu handlers below work
        ' the same way.
        System.Diagnostics.Process.Start(ONLINE_MANUAL_URL)
    End Sub

    Private Sub ButtonDeleteSpotInfo_Click(sender As Object, e As EventArgs) Handles ButtonDeleteSpotInfo.Click
        Me.RichTextBoxSpotInfo.Clear()
    End Sub

    Private Sub ブラウザ表示SToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ブラウザ表示BToolStripMenuItem.Click
        ' The dashboard URL follows the active list, and with neither radio checked nothing opens.
        If RadioButtonNew25.Checked = True Then
            System.Diagnostics.Process.Start(JCLUSTER_DASHBOARD_URL_NEW25)
        ElseIf RadioButtonSpecialStation25.Checked = True Then
            System.Diagnostics.Process.Start(JCLUSTER_DASHBOARD_URL_SS25)
        End If
    End Sub

    Private Sub スポット書き込みSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles スポット書き込みSToolStripMenuItem.Click
        System.Diagnostics.Process.Start(JCLUSTER_SPOT_SUBMIT)
    End Sub

    Private Sub スポット削除DToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles スポット削除DToolStripMenuItem.Click
        System.Diagnostics.Process.Start(JCLUSTER_SPOT_DELETE)
    End Sub

    Private Sub ButtonDelete_MouseDown(sender As Object, e As MouseEventArgs) Handles ButtonDelete.MouseDown

    End Sub

    Private Sub ButtonAbortAlert_Click(sender As Object, e As EventArgs) Handles ButtonAbortAlert.Click
        ' Stops and then closes whichever alias the sound timers last stored, so a new open can
        ' reuse it.
        mciSendString("stop " & DialogSettings.PvStrPlayAliasName, Nothing, 0, System.IntPtr.Zero)
        mciSendString("close " & DialogSettings.PvStrPlayAliasName, Nothing, 0, System.IntPtr.Zero)

        FormMini.ButtonAbortAlert.Visible = False   '中止ボタンを非表示
        FormMini.CheckBoxOpenMainWindowAuto.Visible = True

        ' Only the timer for the chosen alert mode is turned off; the combined mode turns off
        ' both.
        If DialogSettings.RadioButtonAlertAlermSound.Checked Then
            TimerAlertAlermSound.Enabled = False
        ElseIf DialogSettings.RadioButtonAlertSound.Checked Then
            TimerAlertSound.Enabled = False
        ElseIf DialogSettings.RadioButtonAlertAlermSoundAndSound.Checked = True Then
            TimerAlertAlermSound.Enabled = False
            TimerAlertSound.Enabled = False
        End If
    End Sub

    Private Sub TimerAlertSound_Tick(sender As Object, e As EventArgs) Handles TimerAlertSound.Tick
        'サウンド再生 multi2
        Dim SbMode As New StringBuilder
        ' The second alert sound is an MP3 opened through the same MCI device type as the WAV
        ' alarm.
        Dim StrAlermWavFilePath As String = Application.StartupPath & "\sound\asound.mp3"

        ' The current alias switches to the second sound so the abort button acts on it.
        DialogSettings.PvStrPlayAliasName = SOUND_SOUND   'クロスフェード用 サウンドに切り替え
        'サウンド再生の状態取得
        mciSendString("status " & DialogSettings.PvStrPlayAliasName & " mode", SbMode, SbMode.Capacity, 0)
        Select Case Replace(SbMode.ToString(), vbNullChar, vbNullString)
            Case "playing"
            Case Nothing
                'サウンドオープン
                If mciSendString("open """ & StrAlermWavFilePath & """ alias " & _
                                  DialogSettings.PvStrPlayAliasName & " type mpegvideo", Nothing, 0, System.IntPtr.Zero) = 0 Then
                    '再生デバイス指定
                    mciSendString("setaudio """ & DialogSettings.PvStrPlayAliasName & """ volume to " & _
                                   DialogSettings.PvDblVolume, Nothing, 0, 0)
                    'サウンド再生
                    mciSendString("play " & DialogSettings.PvStrPlayAliasName, Nothing, 0, System.IntPtr.Zero)
                End If
            Case "stopped"  '再生終了後
                'サウンドクローズ
                mciSendString("close " & DialogSettings.PvStrPlayAliasName, Nothing, 0, System.IntPtr.Zero)
                ' TimerEnablePlayButton enables ButtonAbortAlert on its next tick and then turns
                ' itself off.
                TimerEnablePlayButton.Enabled = True
                FormMini.ButtonAbortAlert.Visible = False   '中止ボタンを非表示
                FormMini.CheckBoxOpenMainWindowAuto.Visible = True
                TimerAlertSound.Enabled = False
        End Select

    End Sub

    Private Sub TimerEnablePlayButton_Tick(sender As Object, e As EventArgs) Handles TimerEnablePlayButton.Tick
        ' One-shot: it enables the button and disables itself.
        ButtonAbortAlert.Enabled = True
        TimerEnablePlayButton.Enabled = False
    End Sub

    Private Sub DataGridViewSetAlertList_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewSetAlertList.RowEnter

    End Sub

    '行ヘッダのクリック
    Private Sub DataGridViewSetAlertList_RowHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewSetAlertList.RowHeaderMouseClick
        '選択のマーク
        For Each dgvr As DataGridViewRow In Me.DataGridViewSetAlertList.SelectedRows
            ' Each selected row overwrites the button state, so the last row enumerated decides
            ' it; a row without a callsign in column 2 disables Edit and Delete.
            If Me.DataGridViewSetAlertList.Rows(dgvr.Index).Cells(2).Value <> Nothing Then
                Me.ButtonEdit.Enabled = True
                Me.ButtonDelete.Enabled = True
            ElseIf Me.DataGridViewSetAlertList.Rows(dgvr.Index).Cells(2).Value = Nothing Then
                Me.ButtonEdit.Enabled = False
                Me.ButtonDelete.Enabled = False
            End If
        Next

        ' With no selected rows the loop does nothing, so both buttons are disabled here.
        If Me.DataGridViewSetAlertList.SelectedRows.Count = 0 Then
            Me.ButtonEdit.Enabled = False
            Me.ButtonDelete.Enabled = False
        End If
    End Sub

    '入力情報がちらつく
    Private Sub DataGridViewSetAlertList_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewSetAlertList.CellEnter
        ' Entering any cell in a data column disables Edit and Delete, so only a row-header click
        ' turns them back on.
        If e.ColumnIndex >= 0 Then
            Me.ButtonEdit.Enabled = False
            Me.ButtonDelete.Enabled = False
        End If
    End Sub

    Private Sub コピーCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles コピーCToolStripMenuItem.Click
        ' An empty Text equals Nothing in VB, so empty boxes are skipped, since Clipboard.SetText
        ' throws on an empty string.
        If Me.RichTextBoxAlertList.Text <> Nothing Then
            'テキストボックスに文字がある場合、クリップボードへコピーする
            Clipboard.SetText(Me.RichTextBoxAlertList.Text)
        End If
    End Sub

    Private Sub 切り取りXToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 切り取りXToolStripMenuItem.Click
        If Me.RichTextBoxAlertList.Text <> Nothing Then
            ' Cut always takes the whole text, not the user's selection: all of it is copied and
            ' then cleared.
            Me.RichTextBoxAlertList.SelectAll()
            'テキストボックスに文字がある場合、クリップボードへコピーする
            Clipboard.SetText(Me.RichTextBoxAlertList.Text)

            Me.RichTextBoxAlertList.Clear()
        End If
    End Sub

    Private Sub 情報切り取りXToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 情報切り取りXToolStripMenuItem.Click
        ' Spot-info cut works like the alert-list cut: it copies the whole text, then clears the
        ' box.
        If Me.RichTextBoxSpotInfo.Text <> Nothing Then
            Me.RichTextBoxSpotInfo.SelectAll()
            'テキストボックスに文字がある場合、クリップボードへコピーする
            Clipboard.SetText(Me.RichTextBoxSpotInfo.Text)

            Me.RichTextBoxSpotInfo.Clear()
        End If
    End Sub

    Private Sub 情報コピーCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 情報コピーCToolStripMenuItem.Click
        ' Copies the whole spot-info text and skips an empty box.
        If Me.RichTextBoxSpotInfo.Text <> Nothing Then
            'テキストボックスに文字がある場合、クリップボードへコピーする
            Clipboard.SetText(Me.RichTextBoxSpotInfo.Text)
        End If
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Designer components are disposed only on an explicit dispose; the base dispose runs
            ' in Finally even if that throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
