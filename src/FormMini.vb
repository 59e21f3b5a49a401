' Shows a small window that hands control back to FormMain and silences a running alert. The abort
' button stops and closes the MCI playback named by DialogSettings.PvStrPlayAliasName, then
' disables whichever FormMain alert timers match the chosen alert option. A user close only hides
' the window, so the same instance can be shown again.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.ComponentModel

Public Class FormMini
    Public PbBlCheckedFormAutoOpen As Boolean

    'WAV再生用API
    <DllImport("winmm.dll", EntryPoint:="mciSendString", CharSet:=CharSet.Auto)>
    Private Shared Function mciSendString(
        ByVal command As String,
        ByVal buffer As StringBuilder,
        ByVal bufferSize As Integer,
        ByVal hwndCallback As IntPtr) As Integer
    End Function
    Private Declare Function mciGetErrorString Lib "winmm.dll" Alias "mciGetErrorStringA" (ByVal fdwError As Integer, ByVal lpszErrorText As String, ByVal cchErrorText As Integer) As Integer
    Private Const WM_MCINOTIFY As Integer = &H3BD
    Private Const MCI_NOTIFY_SUCCESSFUL As Integer = &H1

    ''' <summary>
    ''' TopMost is cleared before hiding so that FormMain, restored to normal window state, is not
    ''' held beneath this window.
    ''' </summary>
    Private Sub ButtonOpenFormMain_Click(sender As Object, e As EventArgs) Handles ButtonOpenFormMain.Click
        Me.TopMost = False
        Me.Visible = False
        FormMain.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Runs whenever a close starts, including a user close that FormClosing then cancels, so
    ''' FormMain is still restored.
    ''' </summary>
    Private Sub FormMini_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Me.TopMost = False
        FormMain.WindowState = FormWindowState.Normal
    End Sub

    Private Sub ButtonAbortAlert_Click(sender As Object, e As EventArgs) Handles ButtonAbortAlert.Click
        ' Stop comes before close so playback ends before the alias is released; the null buffer
        ' and zero size mean no reply text is read.
        mciSendString("stop " & DialogSettings.PvStrPlayAliasName, Nothing, 0, IntPtr.Zero)
        mciSendString("close " & DialogSettings.PvStrPlayAliasName, Nothing, 0, IntPtr.Zero)

        ' Only the timers for the checked alert option are disabled; if none of the three options
        ' is checked, no timer changes.
        If DialogSettings.RadioButtonAlertAlermSound.Checked = True Then
            FormMain.TimerAlertAlermSound.Enabled = False
        ElseIf DialogSettings.RadioButtonAlertSound.Checked = True Then
            FormMain.TimerAlertSound.Enabled = False
        ElseIf DialogSettings.RadioButtonAlertAlermSoundAndSound.Checked = True Then
            FormMain.TimerAlertAlermSound.Enabled = False
            FormMain.TimerAlertSound.Enabled = False
        End If

        ' Once the alert is silenced, the abort button is replaced by the auto-open checkbox.
        ButtonAbortAlert.Visible = False

        CheckBoxOpenMainWindowAuto.Visible = True

    End Sub

    ''' <summary>
    ''' Cancelling a close by the user or the program keeps this instance alive, so closing the
    ''' window only hides it and it can be shown again later. A Windows shutdown or an application
    ''' exit is not cancelled.
    ''' </summary>
    Private Sub FormMini_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Visible = False
        End If
    End Sub
End Class
