Imports System.IO
Imports Alert_for_J_cluster2000

''' <summary>Jobs 1 to 6, 9 and 16: start, the alert list and its files, the history boxes, exit.</summary>
<Collection("ui")>
Public Class ListTests

    Private Shared Sub AddRule(form As FormMain, callsign As String, Optional band As String = "", Optional mode As String = "")
        form.TextBoxCallsignTo.Text = callsign
        form.ComboBoxFreq.Text = band
        form.ComboBoxMode.Text = mode
        form.ButtonSet.PerformClick()
    End Sub

    <Fact>
    Public Sub StartMakesSettingsFileAndHiddenMiniWindowAndReadiesWebView()
        Ui.Run(Sub()
                   Dim form As FormMain = Ui.StartProgram()
                   Assert.True(File.Exists(Path.Combine(Application.StartupPath, "settings.ini")))
                   Assert.Equal(20, form.DataGridViewSetAlertList.RowCount)
                   Assert.False(Global.Alert_for_J_cluster2000.My.MyProject.Forms.FormMini.Visible)
                   Assert.True(Ui.WaitFor(Function() form.WebView2Main.CoreWebView2 IsNot Nothing, 30))
               End Sub)
    End Sub
End Class
