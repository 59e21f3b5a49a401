<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMini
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMini))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PictureBoxHit = New System.Windows.Forms.PictureBox()
        Me.ButtonOpenFormMain = New System.Windows.Forms.Button()
        Me.CheckBoxOpenMainWindowAuto = New System.Windows.Forms.CheckBox()
        Me.TimerCloseHitIcon = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonAbortAlert = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBoxHit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PictureBoxHit)
        Me.GroupBox1.Location = New System.Drawing.Point(22, 8)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(117, 77)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'PictureBoxHit
        '
        Me.PictureBoxHit.Location = New System.Drawing.Point(32, 29)
        Me.PictureBoxHit.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.PictureBoxHit.Name = "PictureBoxHit"
        Me.PictureBoxHit.Size = New System.Drawing.Size(52, 27)
        Me.PictureBoxHit.TabIndex = 0
        Me.PictureBoxHit.TabStop = False
        '
        'ButtonOpenFormMain
        '
        Me.ButtonOpenFormMain.Location = New System.Drawing.Point(32, 91)
        Me.ButtonOpenFormMain.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ButtonOpenFormMain.Name = "ButtonOpenFormMain"
        Me.ButtonOpenFormMain.Size = New System.Drawing.Size(100, 25)
        Me.ButtonOpenFormMain.TabIndex = 1
        Me.ButtonOpenFormMain.Text = "開く"
        Me.ButtonOpenFormMain.UseVisualStyleBackColor = True
        '
        'CheckBoxOpenMainWindowAuto
        '
        Me.CheckBoxOpenMainWindowAuto.AutoSize = True
        Me.CheckBoxOpenMainWindowAuto.Location = New System.Drawing.Point(39, 124)
        Me.CheckBoxOpenMainWindowAuto.Name = "CheckBoxOpenMainWindowAuto"
        Me.CheckBoxOpenMainWindowAuto.Size = New System.Drawing.Size(88, 17)
        Me.CheckBoxOpenMainWindowAuto.TabIndex = 2
        Me.CheckBoxOpenMainWindowAuto.Text = "自動で開く"
        Me.CheckBoxOpenMainWindowAuto.UseVisualStyleBackColor = True
        '
        'TimerCloseHitIcon
        '
        Me.TimerCloseHitIcon.Interval = 30000
        '
        'ButtonAbortAlert
        '
        Me.ButtonAbortAlert.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonAbortAlert.Location = New System.Drawing.Point(34, 121)
        Me.ButtonAbortAlert.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ButtonAbortAlert.Name = "ButtonAbortAlert"
        Me.ButtonAbortAlert.Size = New System.Drawing.Size(94, 21)
        Me.ButtonAbortAlert.TabIndex = 12
        Me.ButtonAbortAlert.Text = "通知音停止"
        Me.ButtonAbortAlert.UseVisualStyleBackColor = True
        Me.ButtonAbortAlert.Visible = False
        '
        'FormMini
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonAbortAlert
        Me.ClientSize = New System.Drawing.Size(161, 151)
        Me.Controls.Add(Me.ButtonAbortAlert)
        Me.Controls.Add(Me.CheckBoxOpenMainWindowAuto)
        Me.Controls.Add(Me.ButtonOpenFormMain)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMini"
        Me.Text = "Alert for J-Cluster(Mini)"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBoxHit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
    Friend WithEvents PictureBoxHit As Windows.Forms.PictureBox
    Friend WithEvents ButtonOpenFormMain As Windows.Forms.Button
    Friend WithEvents CheckBoxOpenMainWindowAuto As Windows.Forms.CheckBox
    Friend WithEvents TimerCloseHitIcon As Windows.Forms.Timer
    Friend WithEvents ButtonAbortAlert As Windows.Forms.Button
End Class
