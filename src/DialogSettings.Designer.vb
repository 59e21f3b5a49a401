<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogSettings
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.NumericUpDownDispHitIcon = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckBoxAlertMiniWindow = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RadioButtonAlertAlermSoundAndSound = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAlertSound = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAlertAlermSound = New System.Windows.Forms.RadioButton()
        Me.CheckBoxSelectedSound = New System.Windows.Forms.CheckBox()
        Me.ButtonCheckSoundStop = New System.Windows.Forms.Button()
        Me.ButtonCheckSoundPlay = New System.Windows.Forms.Button()
        Me.TrackBarAlertSoundVolume = New System.Windows.Forms.TrackBar()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.LabelLineNotifyToken = New System.Windows.Forms.Label()
        Me.TextBoxLineNotifyToken = New System.Windows.Forms.TextBox()
        Me.CheckBoxAlertLineNotify = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAlertBaloonTip = New System.Windows.Forms.CheckBox()
        Me.TimerCheckAlertAlermSound = New System.Windows.Forms.Timer(Me.components)
        Me.TimerCheckAlertSound = New System.Windows.Forms.Timer(Me.components)
        Me.TimerSoundStatus = New System.Windows.Forms.Timer(Me.components)
        Me.TimerSoundPlay = New System.Windows.Forms.Timer(Me.components)
        Me.TimerPlaySound = New System.Windows.Forms.Timer(Me.components)
        Me.TimerEnablePlayButton = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumericUpDownDispHitIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.TrackBarAlertSoundVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonSave, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(357, 365)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(195, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(4, 3)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(89, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(100, 3)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(92, 23)
        Me.ButtonSave.TabIndex = 1
        Me.ButtonSave.Text = "保存"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.NumericUpDownDispHitIcon)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 12)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(578, 345)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'NumericUpDownDispHitIcon
        '
        Me.NumericUpDownDispHitIcon.Location = New System.Drawing.Point(156, 26)
        Me.NumericUpDownDispHitIcon.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDownDispHitIcon.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownDispHitIcon.Name = "NumericUpDownDispHitIcon"
        Me.NumericUpDownDispHitIcon.Size = New System.Drawing.Size(40, 20)
        Me.NumericUpDownDispHitIcon.TabIndex = 14
        Me.NumericUpDownDispHitIcon.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownDispHitIcon.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(199, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "分 (1分～10分)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Hitアイコン表示時間"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBoxAlertMiniWindow)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.CheckBoxAlertBaloonTip)
        Me.GroupBox2.Location = New System.Drawing.Point(18, 69)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox2.Size = New System.Drawing.Size(528, 325)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "通知種類"
        '
        'CheckBoxAlertMiniWindow
        '
        Me.CheckBoxAlertMiniWindow.AutoSize = True
        Me.CheckBoxAlertMiniWindow.Location = New System.Drawing.Point(39, 158)
        Me.CheckBoxAlertMiniWindow.Name = "CheckBoxAlertMiniWindow"
        Me.CheckBoxAlertMiniWindow.Size = New System.Drawing.Size(97, 17)
        Me.CheckBoxAlertMiniWindow.TabIndex = 9
        Me.CheckBoxAlertMiniWindow.Text = "ミニウィンドウ"
        Me.CheckBoxAlertMiniWindow.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RadioButtonAlertAlermSoundAndSound)
        Me.GroupBox4.Controls.Add(Me.RadioButtonAlertSound)
        Me.GroupBox4.Controls.Add(Me.RadioButtonAlertAlermSound)
        Me.GroupBox4.Controls.Add(Me.CheckBoxSelectedSound)
        Me.GroupBox4.Controls.Add(Me.ButtonCheckSoundStop)
        Me.GroupBox4.Controls.Add(Me.ButtonCheckSoundPlay)
        Me.GroupBox4.Controls.Add(Me.TrackBarAlertSoundVolume)
        Me.GroupBox4.Location = New System.Drawing.Point(31, 20)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox4.Size = New System.Drawing.Size(463, 124)
        Me.GroupBox4.TabIndex = 8
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "サウンド選択"
        '
        'RadioButtonAlertAlermSoundAndSound
        '
        Me.RadioButtonAlertAlermSoundAndSound.AutoSize = True
        Me.RadioButtonAlertAlermSoundAndSound.Enabled = False
        Me.RadioButtonAlertAlermSoundAndSound.Location = New System.Drawing.Point(12, 72)
        Me.RadioButtonAlertAlermSoundAndSound.Name = "RadioButtonAlertAlermSoundAndSound"
        Me.RadioButtonAlertAlermSoundAndSound.Size = New System.Drawing.Size(136, 17)
        Me.RadioButtonAlertAlermSoundAndSound.TabIndex = 13
        Me.RadioButtonAlertAlermSoundAndSound.TabStop = True
        Me.RadioButtonAlertAlermSoundAndSound.Text = "アラーム音+サウンド"
        Me.RadioButtonAlertAlermSoundAndSound.UseVisualStyleBackColor = True
        '
        'RadioButtonAlertSound
        '
        Me.RadioButtonAlertSound.AutoSize = True
        Me.RadioButtonAlertSound.Enabled = False
        Me.RadioButtonAlertSound.Location = New System.Drawing.Point(12, 46)
        Me.RadioButtonAlertSound.Name = "RadioButtonAlertSound"
        Me.RadioButtonAlertSound.Size = New System.Drawing.Size(69, 17)
        Me.RadioButtonAlertSound.TabIndex = 12
        Me.RadioButtonAlertSound.TabStop = True
        Me.RadioButtonAlertSound.Text = "サウンド"
        Me.RadioButtonAlertSound.UseVisualStyleBackColor = True
        '
        'RadioButtonAlertAlermSound
        '
        Me.RadioButtonAlertAlermSound.AutoSize = True
        Me.RadioButtonAlertAlermSound.Enabled = False
        Me.RadioButtonAlertAlermSound.Location = New System.Drawing.Point(13, 20)
        Me.RadioButtonAlertAlermSound.Name = "RadioButtonAlertAlermSound"
        Me.RadioButtonAlertAlermSound.Size = New System.Drawing.Size(84, 17)
        Me.RadioButtonAlertAlermSound.TabIndex = 11
        Me.RadioButtonAlertAlermSound.TabStop = True
        Me.RadioButtonAlertAlermSound.Text = "アラーム音"
        Me.RadioButtonAlertAlermSound.UseVisualStyleBackColor = True
        '
        'CheckBoxSelectedSound
        '
        Me.CheckBoxSelectedSound.AutoSize = True
        Me.CheckBoxSelectedSound.Location = New System.Drawing.Point(85, 0)
        Me.CheckBoxSelectedSound.Name = "CheckBoxSelectedSound"
        Me.CheckBoxSelectedSound.Size = New System.Drawing.Size(15, 14)
        Me.CheckBoxSelectedSound.TabIndex = 10
        Me.CheckBoxSelectedSound.UseVisualStyleBackColor = True
        '
        'ButtonCheckSoundStop
        '
        Me.ButtonCheckSoundStop.Enabled = False
        Me.ButtonCheckSoundStop.Location = New System.Drawing.Point(344, 36)
        Me.ButtonCheckSoundStop.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ButtonCheckSoundStop.Name = "ButtonCheckSoundStop"
        Me.ButtonCheckSoundStop.Size = New System.Drawing.Size(96, 25)
        Me.ButtonCheckSoundStop.TabIndex = 8
        Me.ButtonCheckSoundStop.Text = "停止"
        Me.ButtonCheckSoundStop.UseVisualStyleBackColor = True
        '
        'ButtonCheckSoundPlay
        '
        Me.ButtonCheckSoundPlay.Enabled = False
        Me.ButtonCheckSoundPlay.Location = New System.Drawing.Point(220, 36)
        Me.ButtonCheckSoundPlay.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ButtonCheckSoundPlay.Name = "ButtonCheckSoundPlay"
        Me.ButtonCheckSoundPlay.Size = New System.Drawing.Size(95, 25)
        Me.ButtonCheckSoundPlay.TabIndex = 7
        Me.ButtonCheckSoundPlay.Text = "再生"
        Me.ButtonCheckSoundPlay.UseVisualStyleBackColor = True
        '
        'TrackBarAlertSoundVolume
        '
        Me.TrackBarAlertSoundVolume.Enabled = False
        Me.TrackBarAlertSoundVolume.LargeChange = 100
        Me.TrackBarAlertSoundVolume.Location = New System.Drawing.Point(212, 76)
        Me.TrackBarAlertSoundVolume.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TrackBarAlertSoundVolume.Maximum = 1000
        Me.TrackBarAlertSoundVolume.Minimum = 1
        Me.TrackBarAlertSoundVolume.Name = "TrackBarAlertSoundVolume"
        Me.TrackBarAlertSoundVolume.Size = New System.Drawing.Size(237, 45)
        Me.TrackBarAlertSoundVolume.SmallChange = 10
        Me.TrackBarAlertSoundVolume.TabIndex = 6
        Me.TrackBarAlertSoundVolume.Value = 1000
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.LabelLineNotifyToken)
        Me.GroupBox3.Controls.Add(Me.TextBoxLineNotifyToken)
        Me.GroupBox3.Controls.Add(Me.CheckBoxAlertLineNotify)
        Me.GroupBox3.Location = New System.Drawing.Point(39, 204)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox3.Size = New System.Drawing.Size(455, 72)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        '
        'LabelLineNotifyToken
        '
        Me.LabelLineNotifyToken.AutoSize = True
        Me.LabelLineNotifyToken.Location = New System.Drawing.Point(27, 23)
        Me.LabelLineNotifyToken.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelLineNotifyToken.Name = "LabelLineNotifyToken"
        Me.LabelLineNotifyToken.Size = New System.Drawing.Size(47, 13)
        Me.LabelLineNotifyToken.TabIndex = 9
        Me.LabelLineNotifyToken.Text = "Token"
        '
        'TextBoxLineNotifyToken
        '
        Me.TextBoxLineNotifyToken.Location = New System.Drawing.Point(29, 39)
        Me.TextBoxLineNotifyToken.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TextBoxLineNotifyToken.Name = "TextBoxLineNotifyToken"
        Me.TextBoxLineNotifyToken.Size = New System.Drawing.Size(403, 20)
        Me.TextBoxLineNotifyToken.TabIndex = 8
        '
        'CheckBoxAlertLineNotify
        '
        Me.CheckBoxAlertLineNotify.AutoSize = True
        Me.CheckBoxAlertLineNotify.Location = New System.Drawing.Point(0, -1)
        Me.CheckBoxAlertLineNotify.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.CheckBoxAlertLineNotify.Name = "CheckBoxAlertLineNotify"
        Me.CheckBoxAlertLineNotify.Size = New System.Drawing.Size(99, 17)
        Me.CheckBoxAlertLineNotify.TabIndex = 7
        Me.CheckBoxAlertLineNotify.Text = "LINE Notify"
        Me.CheckBoxAlertLineNotify.UseVisualStyleBackColor = True
        '
        'CheckBoxAlertBaloonTip
        '
        Me.CheckBoxAlertBaloonTip.AutoSize = True
        Me.CheckBoxAlertBaloonTip.Checked = True
        Me.CheckBoxAlertBaloonTip.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxAlertBaloonTip.Location = New System.Drawing.Point(39, 181)
        Me.CheckBoxAlertBaloonTip.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.CheckBoxAlertBaloonTip.Name = "CheckBoxAlertBaloonTip"
        Me.CheckBoxAlertBaloonTip.Size = New System.Drawing.Size(104, 17)
        Me.CheckBoxAlertBaloonTip.TabIndex = 1
        Me.CheckBoxAlertBaloonTip.Text = "バルーンチップ"
        Me.CheckBoxAlertBaloonTip.UseVisualStyleBackColor = True
        '
        'TimerCheckAlertAlermSound
        '
        Me.TimerCheckAlertAlermSound.Interval = 1
        '
        'TimerCheckAlertSound
        '
        Me.TimerCheckAlertSound.Interval = 1
        '
        'TimerSoundStatus
        '
        Me.TimerSoundStatus.Interval = 1
        '
        'TimerSoundPlay
        '
        Me.TimerSoundPlay.Interval = 1
        '
        'TimerPlaySound
        '
        Me.TimerPlaySound.Interval = 1
        '
        'TimerEnablePlayButton
        '
        Me.TimerEnablePlayButton.Interval = 10
        '
        'DialogSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 406)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "通知設定"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumericUpDownDispHitIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.TrackBarAlertSoundVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents LabelLineNotifyToken As Label
    Friend WithEvents TextBoxLineNotifyToken As TextBox
    Friend WithEvents CheckBoxAlertLineNotify As CheckBox
    Friend WithEvents CheckBoxAlertBaloonTip As CheckBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents ButtonCheckSoundStop As Button
    Friend WithEvents ButtonCheckSoundPlay As Button
    Friend WithEvents TrackBarAlertSoundVolume As TrackBar
    Friend WithEvents TimerCheckAlertAlermSound As Timer
    Friend WithEvents TimerCheckAlertSound As Timer
    Friend WithEvents TimerSoundStatus As Timer
    Friend WithEvents TimerSoundPlay As Timer
    Friend WithEvents TimerPlaySound As Timer
    Friend WithEvents CheckBoxAlertMiniWindow As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents NumericUpDownDispHitIcon As NumericUpDown
    Friend WithEvents ButtonSave As Button
    Friend WithEvents RadioButtonAlertAlermSoundAndSound As RadioButton
    Friend WithEvents RadioButtonAlertSound As RadioButton
    Friend WithEvents RadioButtonAlertAlermSound As RadioButton
    Friend WithEvents CheckBoxSelectedSound As CheckBox
    Friend WithEvents TimerEnablePlayButton As Timer
End Class
