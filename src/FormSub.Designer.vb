<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSub
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RichTextBoxMonitor = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'RichTextBoxMonitor
        '
        Me.RichTextBoxMonitor.Location = New System.Drawing.Point(12, 44)
        Me.RichTextBoxMonitor.Name = "RichTextBoxMonitor"
        Me.RichTextBoxMonitor.Size = New System.Drawing.Size(776, 259)
        Me.RichTextBoxMonitor.TabIndex = 0
        Me.RichTextBoxMonitor.Text = ""
        '
        'FormSub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 328)
        Me.Controls.Add(Me.RichTextBoxMonitor)
        Me.Name = "FormSub"
        Me.Text = "FormSub"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RichTextBoxMonitor As RichTextBox
End Class
