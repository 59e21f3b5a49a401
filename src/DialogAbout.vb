''' <summary>
''' Shows an About box whose labels are filled from the application's assembly information on load,
''' closes with an OK result, and opens the URL constant's address when the link label is clicked.
''' </summary>
Public Class DialogAbout
    Private Const URL As String = "http://www.example-radio.example/"
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult before closing lets a ShowDialog caller see OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DialogAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
    End Sub
    Private Sub LinkLabelUrl_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelUrl.LinkClicked
        ' The link target comes only from the URL constant.
        Process.Start(URL)
    End Sub
End Class
