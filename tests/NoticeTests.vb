Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports Alert_for_J_cluster2000
Imports JClusterSite

''' <summary>Sound and its stop, the notices on a hit, the settings dialog, the mini window.</summary>
<Collection("ui")>
Public Class NoticeTests

    ' The same winmm stand-in the program loads, asked for an alias's state.
    <DllImport("winmm.dll", CharSet:=CharSet.Auto)>
    Private Shared Function mciSendString(command As String, buffer As StringBuilder, bufferSize As Integer, hwndCallback As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Asks MCI for the alias's mode. A nonzero return, which MCI gives for an alias that is not
    ''' open, is reported as "closed", so the tests can tell a stopped sound from a playing one
    ''' without error handling.
    ''' </summary>
    Private Shared Function Mode(aliasName As String) As String
        Dim buffer As New StringBuilder(32)
        If mciSendString("status " & aliasName & " mode", buffer, buffer.Capacity, IntPtr.Zero) <> 0 Then Return "closed"
        Return buffer.ToString()
    End Function

    ''' <summary>
    ''' The My.Forms default instance. StartProgram sets it to Nothing, so the first access after a
    ''' fresh start gets a new dialog.
    ''' </summary>
    Private Shared ReadOnly Property Settings As DialogSettings
        Get
            Return Global.Alert_for_J_cluster2000.My.MyProject.Forms.DialogSettings
        End Get
    End Property

    ''' <summary>
    ''' Same default-instance rule as Settings, for the mini window.
    ''' </summary>
    Private Shared ReadOnly Property Mini As FormMini
        Get
            Return Global.Alert_for_J_cluster2000.My.MyProject.Forms.FormMini
        End Get
    End Property

    <Fact>
    Public Sub StopSoundOnTheMainAndTheMiniWindowStopsTheAlarm()
        Ui.Run(Sub()
                   Dim form As FormMain = Ui.StartProgram()
                   Settings.CheckBoxSelectedSound.Checked = True
                   Settings.RadioButtonAlertAlermSound.Checked = True
                   Settings.CheckBoxAlertMiniWindow.Checked = True
                   ' Both stop buttons go through identical steps: start the alarm, wait for the
                   ' button, click it, check it stopped.
                   For Each abort As Button In {form.ButtonAbortAlert, Mini.ButtonAbortAlert}
                       ' Enabling the alarm timer starts the alarm directly, without needing a
                       ' spot hit.
                       form.TimerAlertAlermSound.Enabled = True
                       Assert.True(Ui.WaitFor(Function() Mode("AlermSound") = "playing", 5))
                       ' Minimised while the alarm sounds, the mini window shows its own stop button.
                       If abort Is Mini.ButtonAbortAlert Then form.WindowState = FormWindowState.Minimized
                       ' The button may appear only after the alarm starts or the main window is
                       ' minimised, hence the wait of up to 2 seconds.
                       Assert.True(Ui.WaitFor(Function() abort.Visible, 2))
                       abort.PerformClick()
                       ' Checked with no wait: the stop has already closed the alias by the time
                       ' PerformClick returns.
                       Assert.Equal("closed", Mode("AlermSound"))
                       ' The timer is expected off too, so the alarm does not start again.
                       Assert.False(form.TimerAlertAlermSound.Enabled)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub AlarmAndSoundPlaysTheAlarmThenTheSound()
        Ui.Run(Sub()
                   Dim form As FormMain = Ui.StartProgram()
                   Settings.CheckBoxSelectedSound.Checked = True
                   Settings.RadioButtonAlertAlermSoundAndSound.Checked = True
                   form.TimerAlertAlermSound.Enabled = True
                   ' In alarm-and-sound mode the alarm plays first while the second sound alias is
                   ' still closed.
                   Assert.True(Ui.WaitFor(Function() Mode("AlermSound") = "playing", 5))
                   Assert.Equal("closed", Mode("SoundSound"))
                   ' The sound starts only once the alarm alias has closed.
                   Assert.True(Ui.WaitFor(Function() Mode("SoundSound") = "playing", 5))
                   Assert.Equal("closed", Mode("AlermSound"))
                   ' When TimerAlertSound switches itself off, the sound alias is expected to be
                   ' closed as well.
                   Assert.True(Ui.WaitFor(Function() Not form.TimerAlertSound.Enabled, 5))
                   Assert.Equal("closed", Mode("SoundSound"))
               End Sub)
    End Sub

    <Fact>
    Public Sub SettingsDialogPreviewsTheSoundAndSavesWithOk()
        Ui.Run(Sub()
                   Dim form As FormMain = Ui.StartProgram()
                   Ui.WhileModal(Sub() form.設定SToolStripMenuItem.PerformClick(),
                                 Function(dialog) TypeOf dialog Is DialogSettings,
                                 Sub(dialog)
                                     Settings.CheckBoxSelectedSound.Checked = True
                                     Settings.RadioButtonAlertSound.Checked = True
                                     Settings.TrackBarAlertSoundVolume.Value = 300
                                     ' This value is expected to be saved as HIT_ICON=3.
                                     Settings.NumericUpDownDispHitIcon.Value = 3
                                     ' Lets the dialog handle the changed controls before the
                                     ' preview starts.
                                     Ui.Pump(0.2)
                                     Settings.ButtonCheckSoundPlay.PerformClick()
                                     Assert.True(Ui.WaitFor(Function() Mode("SoundSound") = "playing", 5))
                                     ' The play button stays disabled while the preview plays and
                                     ' is re-enabled when it ends by itself.
                                     Assert.False(Settings.ButtonCheckSoundPlay.Enabled)
                                     Assert.True(Ui.WaitFor(Function() Settings.ButtonCheckSoundPlay.Enabled, 5))
                                     Assert.Equal("closed", Mode("SoundSound"))
                                     Settings.ButtonCheckSoundPlay.PerformClick()
                                     Assert.True(Ui.WaitFor(Function() Mode("SoundSound") = "playing", 5))
                                     ' Stop closes the preview at once and re-enables play.
                                     Settings.ButtonCheckSoundStop.PerformClick()
                                     Assert.Equal("closed", Mode("SoundSound"))
                                     Assert.True(Settings.ButtonCheckSoundPlay.Enabled)
                                     ' LINE Notify is checked with the token box left empty. After
                                     ' OK it is expected unchecked and saved as NOTIFY=0 with an
                                     ' empty TOKEN.
                                     Settings.CheckBoxAlertLineNotify.Checked = True
                                     Settings.OK_Button.PerformClick()
                                 End Sub)
                   Assert.False(Settings.CheckBoxAlertLineNotify.Checked)
                   Dim saved As String() = File.ReadAllLines(Path.Combine(Application.StartupPath, "settings.ini"))
                   Assert.Equal({"HIT_ICON=3", "SET_SOUND=1", "ALERM=0", "SOUND=1"}, saved.Skip(3).Take(4))
                   Assert.Equal({"ALERM_SOUND_VOLUME=300", "MINI_WINDOW=0", "BALOON_TIP=1", "NOTIFY=0", "TOKEN="}, saved.Skip(8).Take(5))
               End Sub)
    End Sub

    <Fact>
    Public Sub MiniWindowShowsOnMinimiseOpensTheMainWindowAndOnlyHidesOnClose()
        Ui.Run(Sub()
                   Dim form As FormMain = Ui.StartProgram()
                   Settings.CheckBoxAlertMiniWindow.Checked = True
                   ' With the mini-window setting on, minimising the main window is expected to
                   ' show the mini window after the pump.
                   form.WindowState = FormWindowState.Minimized
                   Ui.Pump(0.3)
                   Assert.True(Mini.Visible)
                   ' The mini window's open button restores the main window to Normal and hides
                   ' itself.
                   Mini.ButtonOpenFormMain.PerformClick()
                   Ui.Pump(0.3)
                   Assert.Equal(FormWindowState.Normal, form.WindowState)
                   Assert.False(Mini.Visible)
                   Mini.Visible = True
                   ' Close only hides the mini window; it is not disposed, so the same default
                   ' instance stays usable.
                   Mini.Close()
                   Assert.False(Mini.IsDisposed)
                   Assert.False(Mini.Visible)
                   ' The auto-open check is saved as OPEN_MINI=1 when the main form closes.
                   Mini.CheckBoxOpenMainWindowAuto.Checked = True
                   form.Close()
                   Assert.Contains("OPEN_MINI=1", File.ReadAllLines(Path.Combine(Application.StartupPath, "settings.ini")))
               End Sub)
    End Sub

    <Fact>
    Public Sub AHitPlaysTheSoundShowsTheBalloonAndTheMiniWindowAndSendsTheLineMessage()
        Ui.Run(Sub() SpotTests.WithSite(
            Sub(log)
                ' Posted before alerting starts, so this spot is already in the first read and is
                ' not treated as new.
                SpotTests.Post("JA1OLD", "7074", "FT8")
                ' prepare runs before the rule is added and alerting is switched on, so these
                ' settings are in force for the hit.
                Dim form As FormMain = SpotTests.StartAlerting("JA1", Sub()
                                                                          Settings.CheckBoxSelectedSound.Checked = True
                                                                          Settings.RadioButtonAlertAlermSound.Checked = True
                                                                          Settings.CheckBoxAlertMiniWindow.Checked = True
                                                                          Settings.TextBoxLineNotifyToken.Text = "abc"
                                                                          Settings.CheckBoxAlertLineNotify.Checked = True
                                                                      End Sub)
                ' Spots carry minutes only, so JA1ABC is posted after the minute changes.
                SpotTests.WaitForNextMinute(form)
                SpotTests.Post("JA1ABC", "7074", "FT8")
                ' The placeholder alarm lasts a second: it is watched for while the LINE message comes.
                Dim alarmPlayed As Boolean
                Assert.True(Ui.WaitFor(Function()
                                           ' The flag latches: once the alarm has been seen
                                           ' playing, it stays true even if the alarm ends before
                                           ' the LINE message reaches the log.
                                           alarmPlayed = alarmPlayed OrElse Mode("AlermSound") = "playing"
                                           Return alarmPlayed AndAlso log.ToString().Contains("LINE Notify token=abc")
                                       End Function, 30))
                ' The posted frequency 7074 is expected as "7,074.0", followed by the mode in
                ' parentheses and the QTH name, on the line after the header.
                Assert.Contains("LINE Notify token=abc message=☆Hit! Alert for J-Cluster☆彡" & vbCrLf & "JA1ABC  7,074.0 (FT8)  Tokyo", log.ToString())
                Assert.Equal("JA1ABC  7,074.0 (FT8)  Tokyo", form.NotifyIconAlert.BalloonTipText)
                Assert.True(Mini.Visible)
                ' The blink timer must stop before the icon is checked, or the icon may be caught
                ' mid-blink.
                Assert.True(Ui.WaitFor(Function() Not form.TimerHitAlertListBlink.Enabled, 15))
                Assert.True(SpotTests.IsHitIcon(Mini.PictureBoxHit.Image))
            End Sub))
    End Sub
End Class
