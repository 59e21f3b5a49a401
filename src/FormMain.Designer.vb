Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.MenuStripMain = New System.Windows.Forms.MenuStrip()
        Me.終了XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.設定SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ブラウザ操作OToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.スポット書き込みSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.スポット削除DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ブラウザ表示BToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnlineManualMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.このソフトウェアについてAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WebView2Main = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButtonAlertOff = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAlertOn = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButtonSpecialStation25 = New System.Windows.Forms.RadioButton()
        Me.RadioButtonNew25 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ButtonAbortAlert = New System.Windows.Forms.Button()
        Me.ButtonDeleteAlertHitList = New System.Windows.Forms.Button()
        Me.RichTextBoxAlertList = New System.Windows.Forms.RichTextBox()
        Me.ContextMenuStripAlertList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.切り取りXToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.コピーCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ButtonAllDelete = New System.Windows.Forms.Button()
        Me.ButtonAlertListAllUnselect = New System.Windows.Forms.Button()
        Me.ButtonDelete = New System.Windows.Forms.Button()
        Me.ButtonAlertListAllSelect = New System.Windows.Forms.Button()
        Me.ButtonEdit = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.ComboBoxFreq = New System.Windows.Forms.ComboBox()
        Me.CheckBoxClearAllSet = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBoxMode = New System.Windows.Forms.ComboBox()
        Me.TextBoxCallsignFrom = New System.Windows.Forms.TextBox()
        Me.TextBoxComment = New System.Windows.Forms.TextBox()
        Me.TextBoxQthName = New System.Windows.Forms.TextBox()
        Me.TextBoxCallsignTo = New System.Windows.Forms.TextBox()
        Me.ButtonSet = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewSetAlertList = New System.Windows.Forms.DataGridView()
        Me.ColumnSelect = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColumnAlertCallsignHit = New System.Windows.Forms.DataGridViewImageColumn()
        Me.ColumnStation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnFreq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnQth = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnMode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnComment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnReporter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TimerTaskSpot = New System.Windows.Forms.Timer(Me.components)
        Me.TimerSearchAlert = New System.Windows.Forms.Timer(Me.components)
        Me.TimerSetAlertList = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIconAlert = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TimerHitAlertListBlink = New System.Windows.Forms.Timer(Me.components)
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.TimerCheckAlermSound = New System.Windows.Forms.Timer(Me.components)
        Me.TimerDoneAlert = New System.Windows.Forms.Timer(Me.components)
        Me.TimerAlertAlermSound = New System.Windows.Forms.Timer(Me.components)
        Me.TimerCloseHitIcon = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RichTextBoxSpotInfo = New System.Windows.Forms.RichTextBox()
        Me.ContextMenuStripSpotInfo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.情報切り取りXToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.情報コピーCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ButtonDeleteSpotInfo = New System.Windows.Forms.Button()
        Me.TimerUnenableAccessSite = New System.Windows.Forms.Timer(Me.components)
        Me.TimerAlertSound = New System.Windows.Forms.Timer(Me.components)
        Me.TimerEnablePlayButton = New System.Windows.Forms.Timer(Me.components)
        Me.TimerTaskSpot2 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStripMain.SuspendLayout()
        CType(Me.WebView2Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.ContextMenuStripAlertList.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.DataGridViewSetAlertList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.ContextMenuStripSpotInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStripMain
        '
        Me.MenuStripMain.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MenuStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.終了XToolStripMenuItem, Me.設定SToolStripMenuItem, Me.ブラウザ操作OToolStripMenuItem, Me.ヘルプHToolStripMenuItem})
        Me.MenuStripMain.Location = New System.Drawing.Point(0, 0)
        Me.MenuStripMain.Name = "MenuStripMain"
        Me.MenuStripMain.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStripMain.Size = New System.Drawing.Size(909, 25)
        Me.MenuStripMain.TabIndex = 0
        Me.MenuStripMain.Text = "MenuStrip1"
        '
        '終了XToolStripMenuItem
        '
        Me.終了XToolStripMenuItem.Name = "終了XToolStripMenuItem"
        Me.終了XToolStripMenuItem.Size = New System.Drawing.Size(62, 21)
        Me.終了XToolStripMenuItem.Text = "終了(&X)"
        '
        '設定SToolStripMenuItem
        '
        Me.設定SToolStripMenuItem.Name = "設定SToolStripMenuItem"
        Me.設定SToolStripMenuItem.Size = New System.Drawing.Size(61, 21)
        Me.設定SToolStripMenuItem.Text = "設定(&S)"
        '
        'ブラウザ操作OToolStripMenuItem
        '
        Me.ブラウザ操作OToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.スポット書き込みSToolStripMenuItem, Me.スポット削除DToolStripMenuItem, Me.ブラウザ表示BToolStripMenuItem})
        Me.ブラウザ操作OToolStripMenuItem.Name = "ブラウザ操作OToolStripMenuItem"
        Me.ブラウザ操作OToolStripMenuItem.Size = New System.Drawing.Size(104, 21)
        Me.ブラウザ操作OToolStripMenuItem.Text = "ブラウザ操作(&O)"
        '
        'スポット書き込みSToolStripMenuItem
        '
        Me.スポット書き込みSToolStripMenuItem.Name = "スポット書き込みSToolStripMenuItem"
        Me.スポット書き込みSToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.スポット書き込みSToolStripMenuItem.Text = "スポット書き込み(&S)"
        '
        'スポット削除DToolStripMenuItem
        '
        Me.スポット削除DToolStripMenuItem.Name = "スポット削除DToolStripMenuItem"
        Me.スポット削除DToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.スポット削除DToolStripMenuItem.Text = "スポット削除(&D)"
        '
        'ブラウザ表示BToolStripMenuItem
        '
        Me.ブラウザ表示BToolStripMenuItem.Name = "ブラウザ表示BToolStripMenuItem"
        Me.ブラウザ表示BToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.ブラウザ表示BToolStripMenuItem.Text = "ブラウザ表示(&B)"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnlineManualMToolStripMenuItem, Me.このソフトウェアについてAToolStripMenuItem})
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(70, 21)
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'OnlineManualMToolStripMenuItem
        '
        Me.OnlineManualMToolStripMenuItem.Name = "OnlineManualMToolStripMenuItem"
        Me.OnlineManualMToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.OnlineManualMToolStripMenuItem.Text = "オンライン・マニュアル(&M)"
        '
        'このソフトウェアについてAToolStripMenuItem
        '
        Me.このソフトウェアについてAToolStripMenuItem.Name = "このソフトウェアについてAToolStripMenuItem"
        Me.このソフトウェアについてAToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.このソフトウェアについてAToolStripMenuItem.Text = "このソフトウェアについて(&A)"
        '
        'WebView2Main
        '
        Me.WebView2Main.AllowExternalDrop = True
        Me.WebView2Main.CreationProperties = Nothing
        Me.WebView2Main.DefaultBackgroundColor = System.Drawing.Color.White
        Me.WebView2Main.Location = New System.Drawing.Point(21, 28)
        Me.WebView2Main.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.WebView2Main.Name = "WebView2Main"
        Me.WebView2Main.Size = New System.Drawing.Size(408, 46)
        Me.WebView2Main.TabIndex = 1
        Me.WebView2Main.ZoomFactor = 1.0R
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButtonAlertOff)
        Me.GroupBox1.Controls.Add(Me.RadioButtonAlertOn)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 29)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(123, 46)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "アラート"
        '
        'RadioButtonAlertOff
        '
        Me.RadioButtonAlertOff.AutoSize = True
        Me.RadioButtonAlertOff.Checked = True
        Me.RadioButtonAlertOff.Location = New System.Drawing.Point(64, 19)
        Me.RadioButtonAlertOff.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RadioButtonAlertOff.Name = "RadioButtonAlertOff"
        Me.RadioButtonAlertOff.Size = New System.Drawing.Size(51, 17)
        Me.RadioButtonAlertOff.TabIndex = 1
        Me.RadioButtonAlertOff.TabStop = True
        Me.RadioButtonAlertOff.Text = "OFF"
        Me.RadioButtonAlertOff.UseVisualStyleBackColor = True
        '
        'RadioButtonAlertOn
        '
        Me.RadioButtonAlertOn.AutoSize = True
        Me.RadioButtonAlertOn.Location = New System.Drawing.Point(13, 19)
        Me.RadioButtonAlertOn.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RadioButtonAlertOn.Name = "RadioButtonAlertOn"
        Me.RadioButtonAlertOn.Size = New System.Drawing.Size(44, 17)
        Me.RadioButtonAlertOn.TabIndex = 0
        Me.RadioButtonAlertOn.Text = "ON"
        Me.RadioButtonAlertOn.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButtonSpecialStation25)
        Me.GroupBox2.Controls.Add(Me.RadioButtonNew25)
        Me.GroupBox2.Location = New System.Drawing.Point(146, 29)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox2.Size = New System.Drawing.Size(178, 46)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "検索対象"
        '
        'RadioButtonSpecialStation25
        '
        Me.RadioButtonSpecialStation25.AutoSize = True
        Me.RadioButtonSpecialStation25.Location = New System.Drawing.Point(85, 19)
        Me.RadioButtonSpecialStation25.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RadioButtonSpecialStation25.Name = "RadioButtonSpecialStation25"
        Me.RadioButtonSpecialStation25.Size = New System.Drawing.Size(83, 17)
        Me.RadioButtonSpecialStation25.TabIndex = 1
        Me.RadioButtonSpecialStation25.Text = "記念局25"
        Me.RadioButtonSpecialStation25.UseVisualStyleBackColor = True
        '
        'RadioButtonNew25
        '
        Me.RadioButtonNew25.AutoSize = True
        Me.RadioButtonNew25.Location = New System.Drawing.Point(8, 19)
        Me.RadioButtonNew25.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RadioButtonNew25.Name = "RadioButtonNew25"
        Me.RadioButtonNew25.Size = New System.Drawing.Size(69, 17)
        Me.RadioButtonNew25.TabIndex = 0
        Me.RadioButtonNew25.Text = "最新25"
        Me.RadioButtonNew25.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ButtonAbortAlert)
        Me.GroupBox3.Controls.Add(Me.ButtonDeleteAlertHitList)
        Me.GroupBox3.Controls.Add(Me.RichTextBoxAlertList)
        Me.GroupBox3.Location = New System.Drawing.Point(16, 80)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox3.Size = New System.Drawing.Size(874, 161)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "アラートリスト"
        '
        'ButtonAbortAlert
        '
        Me.ButtonAbortAlert.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonAbortAlert.Location = New System.Drawing.Point(197, -1)
        Me.ButtonAbortAlert.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ButtonAbortAlert.Name = "ButtonAbortAlert"
        Me.ButtonAbortAlert.Size = New System.Drawing.Size(94, 21)
        Me.ButtonAbortAlert.TabIndex = 11
        Me.ButtonAbortAlert.Text = "通知音停止"
        Me.ButtonAbortAlert.UseVisualStyleBackColor = True
        '
        'ButtonDeleteAlertHitList
        '
        Me.ButtonDeleteAlertHitList.Location = New System.Drawing.Point(90, -1)
        Me.ButtonDeleteAlertHitList.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ButtonDeleteAlertHitList.Name = "ButtonDeleteAlertHitList"
        Me.ButtonDeleteAlertHitList.Size = New System.Drawing.Size(84, 21)
        Me.ButtonDeleteAlertHitList.TabIndex = 10
        Me.ButtonDeleteAlertHitList.Text = "リスト削除"
        Me.ButtonDeleteAlertHitList.UseVisualStyleBackColor = True
        '
        'RichTextBoxAlertList
        '
        Me.RichTextBoxAlertList.ContextMenuStrip = Me.ContextMenuStripAlertList
        Me.RichTextBoxAlertList.Location = New System.Drawing.Point(18, 22)
        Me.RichTextBoxAlertList.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RichTextBoxAlertList.Name = "RichTextBoxAlertList"
        Me.RichTextBoxAlertList.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBoxAlertList.Size = New System.Drawing.Size(836, 135)
        Me.RichTextBoxAlertList.TabIndex = 0
        Me.RichTextBoxAlertList.Text = ""
        '
        'ContextMenuStripAlertList
        '
        Me.ContextMenuStripAlertList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.切り取りXToolStripMenuItem, Me.コピーCToolStripMenuItem})
        Me.ContextMenuStripAlertList.Name = "ContextMenuStripCopy"
        Me.ContextMenuStripAlertList.Size = New System.Drawing.Size(155, 48)
        '
        '切り取りXToolStripMenuItem
        '
        Me.切り取りXToolStripMenuItem.Name = "切り取りXToolStripMenuItem"
        Me.切り取りXToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.切り取りXToolStripMenuItem.Text = "リスト切り取り(&X)"
        '
        'コピーCToolStripMenuItem
        '
        Me.コピーCToolStripMenuItem.Name = "コピーCToolStripMenuItem"
        Me.コピーCToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.コピーCToolStripMenuItem.Text = "リストコピー(&C)"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ButtonAllDelete)
        Me.GroupBox4.Controls.Add(Me.ButtonAlertListAllUnselect)
        Me.GroupBox4.Controls.Add(Me.ButtonDelete)
        Me.GroupBox4.Controls.Add(Me.ButtonAlertListAllSelect)
        Me.GroupBox4.Controls.Add(Me.ButtonEdit)
        Me.GroupBox4.Controls.Add(Me.GroupBox6)
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.GroupBox4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(16, 243)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox4.Size = New System.Drawing.Size(874, 438)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "アラート設定"
        '
        'ButtonAllDelete
        '
        Me.ButtonAllDelete.Location = New System.Drawing.Point(765, 7)
        Me.ButtonAllDelete.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ButtonAllDelete.Name = "ButtonAllDelete"
        Me.ButtonAllDelete.Size = New System.Drawing.Size(65, 24)
        Me.ButtonAllDelete.TabIndex = 10
        Me.ButtonAllDelete.Text = "全削除"
        Me.ButtonAllDelete.UseVisualStyleBackColor = True
        '
        'ButtonAlertListAllUnselect
        '
        Me.ButtonAlertListAllUnselect.Location = New System.Drawing.Point(172, 7)
        Me.ButtonAlertListAllUnselect.Name = "ButtonAlertListAllUnselect"
        Me.ButtonAlertListAllUnselect.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAlertListAllUnselect.TabIndex = 14
        Me.ButtonAlertListAllUnselect.Text = "全無効"
        Me.ButtonAlertListAllUnselect.UseVisualStyleBackColor = True
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Enabled = False
        Me.ButtonDelete.Location = New System.Drawing.Point(686, 7)
        Me.ButtonDelete.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(65, 25)
        Me.ButtonDelete.TabIndex = 9
        Me.ButtonDelete.Text = "削除"
        Me.ButtonDelete.UseVisualStyleBackColor = True
        '
        'ButtonAlertListAllSelect
        '
        Me.ButtonAlertListAllSelect.Location = New System.Drawing.Point(84, 7)
        Me.ButtonAlertListAllSelect.Name = "ButtonAlertListAllSelect"
        Me.ButtonAlertListAllSelect.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAlertListAllSelect.TabIndex = 11
        Me.ButtonAlertListAllSelect.Text = "全有効"
        Me.ButtonAlertListAllSelect.UseVisualStyleBackColor = True
        '
        'ButtonEdit
        '
        Me.ButtonEdit.Enabled = False
        Me.ButtonEdit.Location = New System.Drawing.Point(606, 7)
        Me.ButtonEdit.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ButtonEdit.Name = "ButtonEdit"
        Me.ButtonEdit.Size = New System.Drawing.Size(65, 25)
        Me.ButtonEdit.TabIndex = 8
        Me.ButtonEdit.Text = "編集"
        Me.ButtonEdit.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.ComboBoxFreq)
        Me.GroupBox6.Controls.Add(Me.CheckBoxClearAllSet)
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Controls.Add(Me.Label5)
        Me.GroupBox6.Controls.Add(Me.Label4)
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.Label2)
        Me.GroupBox6.Controls.Add(Me.Label1)
        Me.GroupBox6.Controls.Add(Me.ComboBoxMode)
        Me.GroupBox6.Controls.Add(Me.TextBoxCallsignFrom)
        Me.GroupBox6.Controls.Add(Me.TextBoxComment)
        Me.GroupBox6.Controls.Add(Me.TextBoxQthName)
        Me.GroupBox6.Controls.Add(Me.TextBoxCallsignTo)
        Me.GroupBox6.Controls.Add(Me.ButtonSet)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 363)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox6.Size = New System.Drawing.Size(857, 64)
        Me.GroupBox6.TabIndex = 8
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "条件追加・編集"
        '
        'ComboBoxFreq
        '
        Me.ComboBoxFreq.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBoxFreq.FormattingEnabled = True
        Me.ComboBoxFreq.Items.AddRange(New Object() {"ALL", "1.9M", "3.5M", "7M", "10M", "14M", "18M", "21M", "24M", "28M", "50M", "144M", "430M", "1.2G", "2.4G"})
        Me.ComboBoxFreq.Location = New System.Drawing.Point(124, 38)
        Me.ComboBoxFreq.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ComboBoxFreq.Name = "ComboBoxFreq"
        Me.ComboBoxFreq.Size = New System.Drawing.Size(67, 21)
        Me.ComboBoxFreq.TabIndex = 22
        '
        'CheckBoxClearAllSet
        '
        Me.CheckBoxClearAllSet.AutoSize = True
        Me.CheckBoxClearAllSet.Location = New System.Drawing.Point(760, 17)
        Me.CheckBoxClearAllSet.Name = "CheckBoxClearAllSet"
        Me.CheckBoxClearAllSet.Size = New System.Drawing.Size(90, 16)
        Me.CheckBoxClearAllSet.TabIndex = 21
        Me.CheckBoxClearAllSet.Text = "登録後クリア"
        Me.CheckBoxClearAllSet.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(673, 21)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 12)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "リポータ"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(490, 21)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 12)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "コメント"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(415, 21)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 12)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "モード"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(198, 21)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(174, 12)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "運用地（地名またはJCC/JCG）"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(122, 22)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 12)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "周波数"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 23)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 12)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "運用局"
        '
        'ComboBoxMode
        '
        Me.ComboBoxMode.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBoxMode.FormattingEnabled = True
        Me.ComboBoxMode.Items.AddRange(New Object() {"ALL", "SSB", "CW", "FM", "AM", "RTTY", "PSK", "SSTV", "WS", "WiRES", "ATV", "DV", "JT65", "FT8", "FT4", "BEACON", "TV Stn"})
        Me.ComboBoxMode.Location = New System.Drawing.Point(417, 38)
        Me.ComboBoxMode.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ComboBoxMode.Name = "ComboBoxMode"
        Me.ComboBoxMode.Size = New System.Drawing.Size(67, 21)
        Me.ComboBoxMode.TabIndex = 14
        '
        'TextBoxCallsignFrom
        '
        Me.TextBoxCallsignFrom.Location = New System.Drawing.Point(671, 40)
        Me.TextBoxCallsignFrom.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TextBoxCallsignFrom.Name = "TextBoxCallsignFrom"
        Me.TextBoxCallsignFrom.Size = New System.Drawing.Size(91, 19)
        Me.TextBoxCallsignFrom.TabIndex = 13
        '
        'TextBoxComment
        '
        Me.TextBoxComment.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxComment.Location = New System.Drawing.Point(492, 39)
        Me.TextBoxComment.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TextBoxComment.Name = "TextBoxComment"
        Me.TextBoxComment.Size = New System.Drawing.Size(171, 20)
        Me.TextBoxComment.TabIndex = 12
        '
        'TextBoxQthName
        '
        Me.TextBoxQthName.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxQthName.Location = New System.Drawing.Point(199, 39)
        Me.TextBoxQthName.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TextBoxQthName.Name = "TextBoxQthName"
        Me.TextBoxQthName.Size = New System.Drawing.Size(210, 20)
        Me.TextBoxQthName.TabIndex = 11
        '
        'TextBoxCallsignTo
        '
        Me.TextBoxCallsignTo.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxCallsignTo.Location = New System.Drawing.Point(8, 39)
        Me.TextBoxCallsignTo.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TextBoxCallsignTo.Name = "TextBoxCallsignTo"
        Me.TextBoxCallsignTo.Size = New System.Drawing.Size(107, 20)
        Me.TextBoxCallsignTo.TabIndex = 9
        '
        'ButtonSet
        '
        Me.ButtonSet.Location = New System.Drawing.Point(772, 35)
        Me.ButtonSet.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ButtonSet.Name = "ButtonSet"
        Me.ButtonSet.Size = New System.Drawing.Size(67, 25)
        Me.ButtonSet.TabIndex = 1
        Me.ButtonSet.Text = "登録"
        Me.ButtonSet.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.DataGridViewSetAlertList)
        Me.GroupBox5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(8, 26)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox5.Size = New System.Drawing.Size(857, 331)
        Me.GroupBox5.TabIndex = 7
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "登録リスト"
        '
        'DataGridViewSetAlertList
        '
        Me.DataGridViewSetAlertList.AllowUserToAddRows = False
        Me.DataGridViewSetAlertList.AllowUserToResizeColumns = False
        Me.DataGridViewSetAlertList.AllowUserToResizeRows = False
        Me.DataGridViewSetAlertList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridViewSetAlertList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnSelect, Me.ColumnAlertCallsignHit, Me.ColumnStation, Me.ColumnFreq, Me.ColumnQth, Me.ColumnMode, Me.ColumnComment, Me.ColumnReporter})
        Me.DataGridViewSetAlertList.Location = New System.Drawing.Point(9, 18)
        Me.DataGridViewSetAlertList.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.DataGridViewSetAlertList.MultiSelect = False
        Me.DataGridViewSetAlertList.Name = "DataGridViewSetAlertList"
        Me.DataGridViewSetAlertList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.DataGridViewSetAlertList.RowTemplate.Height = 21
        Me.DataGridViewSetAlertList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridViewSetAlertList.Size = New System.Drawing.Size(836, 313)
        Me.DataGridViewSetAlertList.TabIndex = 7
        '
        'ColumnSelect
        '
        Me.ColumnSelect.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ColumnSelect.FalseValue = ""
        Me.ColumnSelect.Frozen = True
        Me.ColumnSelect.HeaderText = "有効"
        Me.ColumnSelect.Name = "ColumnSelect"
        Me.ColumnSelect.ReadOnly = True
        Me.ColumnSelect.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnSelect.TrueValue = ""
        Me.ColumnSelect.Width = 40
        '
        'ColumnAlertCallsignHit
        '
        Me.ColumnAlertCallsignHit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ColumnAlertCallsignHit.Frozen = True
        Me.ColumnAlertCallsignHit.HeaderText = "Hit"
        Me.ColumnAlertCallsignHit.Image = My.Resources.Resources.hit_blank
        Me.ColumnAlertCallsignHit.Name = "ColumnAlertCallsignHit"
        Me.ColumnAlertCallsignHit.ReadOnly = True
        Me.ColumnAlertCallsignHit.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnAlertCallsignHit.Width = 60
        '
        'ColumnStation
        '
        Me.ColumnStation.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ColumnStation.HeaderText = "運用局"
        Me.ColumnStation.Name = "ColumnStation"
        Me.ColumnStation.ReadOnly = True
        Me.ColumnStation.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnStation.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColumnFreq
        '
        Me.ColumnFreq.HeaderText = "周波数"
        Me.ColumnFreq.Name = "ColumnFreq"
        Me.ColumnFreq.ReadOnly = True
        Me.ColumnFreq.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnFreq.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnFreq.Width = 70
        '
        'ColumnQth
        '
        Me.ColumnQth.HeaderText = "運用地またはJCC(G)"
        Me.ColumnQth.Name = "ColumnQth"
        Me.ColumnQth.ReadOnly = True
        Me.ColumnQth.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnQth.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnQth.Width = 200
        '
        'ColumnMode
        '
        Me.ColumnMode.HeaderText = "モード"
        Me.ColumnMode.Name = "ColumnMode"
        Me.ColumnMode.ReadOnly = True
        Me.ColumnMode.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnMode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnMode.Width = 50
        '
        'ColumnComment
        '
        Me.ColumnComment.HeaderText = "コメント"
        Me.ColumnComment.Name = "ColumnComment"
        Me.ColumnComment.ReadOnly = True
        Me.ColumnComment.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnComment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnComment.Width = 180
        '
        'ColumnReporter
        '
        Me.ColumnReporter.HeaderText = "リポータ"
        Me.ColumnReporter.Name = "ColumnReporter"
        Me.ColumnReporter.ReadOnly = True
        Me.ColumnReporter.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnReporter.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnReporter.Width = 70
        '
        'TimerSearchAlert
        '
        Me.TimerSearchAlert.Interval = 10
        '
        'TimerSetAlertList
        '
        Me.TimerSetAlertList.Interval = 1
        '
        'NotifyIconAlert
        '
        Me.NotifyIconAlert.Icon = CType(resources.GetObject("NotifyIconAlert.Icon"), System.Drawing.Icon)
        Me.NotifyIconAlert.Text = ALERT_FOR_JCLUSTER_TITLE
        Me.NotifyIconAlert.Visible = True
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.HeaderText = "Hit"
        Me.DataGridViewImageColumn1.Image = My.Resources.Resources.hit_blank
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.ReadOnly = True
        Me.DataGridViewImageColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn1.Width = 60
        '
        'TimerCheckAlermSound
        '
        Me.TimerCheckAlermSound.Interval = 1
        '
        'TimerDoneAlert
        '
        Me.TimerDoneAlert.Interval = 1
        '
        'TimerAlertAlermSound
        '
        Me.TimerAlertAlermSound.Interval = 1
        '
        'TimerCloseHitIcon
        '
        Me.TimerCloseHitIcon.Interval = 30000
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RichTextBoxSpotInfo)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.WebView2Main)
        Me.Panel1.Location = New System.Drawing.Point(324, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(550, 76)
        Me.Panel1.TabIndex = 7
        '
        'RichTextBoxSpotInfo
        '
        Me.RichTextBoxSpotInfo.ContextMenuStrip = Me.ContextMenuStripSpotInfo
        Me.RichTextBoxSpotInfo.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RichTextBoxSpotInfo.Location = New System.Drawing.Point(6, 19)
        Me.RichTextBoxSpotInfo.Name = "RichTextBoxSpotInfo"
        Me.RichTextBoxSpotInfo.Size = New System.Drawing.Size(539, 55)
        Me.RichTextBoxSpotInfo.TabIndex = 3
        Me.RichTextBoxSpotInfo.Text = ""
        '
        'ContextMenuStripSpotInfo
        '
        Me.ContextMenuStripSpotInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.情報切り取りXToolStripMenuItem, Me.情報コピーCToolStripMenuItem})
        Me.ContextMenuStripSpotInfo.Name = "ContextMenuStripSpotInfo"
        Me.ContextMenuStripSpotInfo.Size = New System.Drawing.Size(154, 48)
        '
        '情報切り取りXToolStripMenuItem
        '
        Me.情報切り取りXToolStripMenuItem.Name = "情報切り取りXToolStripMenuItem"
        Me.情報切り取りXToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.情報切り取りXToolStripMenuItem.Text = "情報切り取り(&X)"
        '
        '情報コピーCToolStripMenuItem
        '
        Me.情報コピーCToolStripMenuItem.Name = "情報コピーCToolStripMenuItem"
        Me.情報コピーCToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.情報コピーCToolStripMenuItem.Text = "情報コピー(&C)"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "スポット情報"
        '
        'ButtonDeleteSpotInfo
        '
        Me.ButtonDeleteSpotInfo.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonDeleteSpotInfo.Location = New System.Drawing.Point(405, 5)
        Me.ButtonDeleteSpotInfo.Name = "ButtonDeleteSpotInfo"
        Me.ButtonDeleteSpotInfo.Size = New System.Drawing.Size(75, 22)
        Me.ButtonDeleteSpotInfo.TabIndex = 9
        Me.ButtonDeleteSpotInfo.Text = "情報削除"
        Me.ButtonDeleteSpotInfo.UseVisualStyleBackColor = True
        '
        'TimerUnenableAccessSite
        '
        Me.TimerUnenableAccessSite.Interval = 10000
        '
        'TimerAlertSound
        '
        Me.TimerAlertSound.Interval = 1
        '
        'TimerEnablePlayButton
        '
        Me.TimerEnablePlayButton.Interval = 1500
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonAbortAlert
        Me.ClientSize = New System.Drawing.Size(909, 686)
        Me.Controls.Add(Me.ButtonDeleteSpotInfo)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.MenuStripMain)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStripMain
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.Text = "Alert for J-Cluster"
        Me.MenuStripMain.ResumeLayout(False)
        Me.MenuStripMain.PerformLayout()
        CType(Me.WebView2Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ContextMenuStripAlertList.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.DataGridViewSetAlertList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ContextMenuStripSpotInfo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
