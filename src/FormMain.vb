' Declares the main window's state: the winmm MCI entry points with two sound alias names,
' numbered option slots with matching settings fields, the settings and alert file names, and
' J-Cluster request addresses built from one configurable base. It also holds fixed-size parallel
' arrays in which index i across every array describes the same alert row or spot row. Alert
' arrays hold 20 entries and spot arrays 25. The spot fields have a second Buf set of the same
' size, giving two copies of every spot field except the hit flag. The constructor runs
' InitializeComponent and nothing else.
Imports System.Runtime.InteropServices
Imports System.Text
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CharSet.Auto makes the runtime bind to the Unicode mciSendStringW on NT-based Windows. The
    ''' call returns 0 on success and a nonzero MCI error code otherwise. The buffer receives any
    ''' text the command returns, with bufferSize as its capacity in characters.
    ''' </summary>
    <DllImport("winmm.dll", EntryPoint:="mciSendString", CharSet:=CharSet.Auto)> _
    Private Shared Function mciSendString(ByVal command As String, ByVal buffer As StringBuilder, ByVal bufferSize As Integer, ByVal hwndCallback As IntPtr) As Integer
    End Function
    ''' <summary>
    ''' This binds to the ANSI variant, and VBByRefStr marshals the string in place. The caller must
    ''' pass a string already padded to at least cchErrorText characters, or the error text is cut
    ''' to the string's length. The function returns nonzero when it finds text for the code.
    ''' </summary>
    Private Declare Function mciGetErrorString Lib "winmm.dll" Alias "mciGetErrorStringA" _
            (ByVal fdwError As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszErrorText As String,
             ByVal cchErrorText As Integer) As Integer

    ''' <summary>
    ''' 953 is 0x3B9, the window message winmm posts to the callback window when a command sent with
    ''' the notify flag finishes. Its wParam carries a status, and MCI_NOTIFY_SUCCESSFUL (1) means
    ''' the command completed normally.
    ''' </summary>
    Private Const WM_MCINOTIFY As Integer = 953
    Private Const MCI_NOTIFY_SUCCESSFUL As Integer = 1

    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until something assigns or ReDims it.
    ''' </summary>
    Private aliasName() As String
    Private Const SOUND_ALERM_SOUND As String = "AlermSound"
    Private Const SOUND_SOUND As String = "SoundSound"
    Private PbDblVolume As Double
    Private Pv1stBoot As Boolean

    Public Const ONLINE_MANUAL_URL As String = "http://www.manual-site.example/application/windows/win_orgsoft/manual/alt_for_jc/2000/alt_for_jc.html"

    'オプションファイル名
    Public Const StrSaveMainOptionsPath As String = "\settings.ini"

    'オプション設定項目用定数
    Public Const OPTIONS_MAX As Integer = 14
    ''' <summary>
    ''' Slots run 1 through 14 with no gaps, so OPTIONS_MAX equals the highest slot number rather
    ''' than a zero-based count.
    ''' </summary>
    Public Const OPTION_SELECT_ALERT As Integer = 1
    Public Const OPTION_CLEAR_ALL_SET As Integer = 2
    Public Const OPTION_SET_MODE As Integer = 3
    Public Const OPTION_DISP_HIT_ICON As Integer = 4
    Public Const OPTION_SELECTED_SOUND As Integer = 5
    Public Const OPTION_SELECT_ALERM As Integer = 6
    Public Const OPTION_SELECT_SOUND As Integer = 7
    Public Const OPTION_SELECT_ALERM_SOUND As Integer = 8
    Public Const OPTION_SELECT_SOUND_VOLUME As Integer = 9
    Public Const OPTION_MINI_WINDOW As Integer = 10
    Public Const OPTION_BALOON_TIP As Integer = 11
    Public Const OPTION_LINE_NOTIFY As Integer = 12
    Public Const OPTION_LINE_NOTIFY_TOKEN As Integer = 13
    Public Const OPTION_AUTO_OPEN_FORM_MINI As Integer = 14

    'JCLUSTER関連変数定義
    Public StrOptionSelectedAlert As String
    ''' <summary>
    ''' All settings are held as strings except the hit-icon setting, which is a Decimal, and the
    ''' sound volume, which is an Integer.
    ''' </summary>
    Public StrOptionClearAllSet As String
    Public StrOptionSetMode As String
    Public DecOptionDispHitIcon As Decimal
    Public StrOptionSettingAlertSound As String
    Public StrOptionSelectedAlerm As String
    Public StrOptionSelectedSound As String
    Public StrOptionSelectedAlermSound As String
    Public IntOptionSelectedSoundVolume As Integer
    Public StrOptionSelectedMiniWindow As String
    Public StrOptionSelectedBaloonTip As String
    Public StrOptionSelectedLineNotify As String
    Public StrOptionSelectedLineNotifyToken As String
    Public StrOptionAutoOpenFormMini As String

    'アラート設定保存CSVファイル
    Public Const StrAlertCsvPath As String = "alert_list.csv"

    '特別設定保存CSVファイル
    Public Const StrAlertSpCsvPath As String = "alert_list_sp.csv"

    'アラート設定関連ファイル保存場所
    Public Const StrSaveAlertListPath As String = "\alert.ini"

    'J-CLUSTER URL定義(サイトのアドレスはApp.configのJClusterUrl、既定は実サイト)
    Private Shared ReadOnly JCLUSTER_DASHBOARD_URL_TOP As String = If(System.Configuration.ConfigurationManager.AppSettings("JClusterUrl"), "https://qrv.jp/")
    Private Shared ReadOnly JCLUSTER_DASHBOARD_URL_NEW25 As String = JCLUSTER_DASHBOARD_URL_TOP & "request.aspx?parm=latest25"
    ''' <summary>
    ''' The SS25 field requests the latest500 parameter, while NEW25 requests latest25.
    ''' </summary>
    Private Shared ReadOnly JCLUSTER_DASHBOARD_URL_SS25 As String = JCLUSTER_DASHBOARD_URL_TOP & "request.aspx?parm=latest500"
    Private Shared ReadOnly JCLUSTER_SPOT_SUBMIT As String = JCLUSTER_DASHBOARD_URL_TOP & "submit"
    Private Shared ReadOnly JCLUSTER_SPOT_DELETE As String = JCLUSTER_DASHBOARD_URL_TOP & "delete"

    'JCLUSTER Alert常時検索タイトル
    Private Const ALERT_FOR_JCLUSTER_TITLE As String = "☆Hit! Alert for J-Cluster☆彡"


#Region "スタティック変数定義"

    'JCLUSTER 副次的なタスクを走らせるためのフラグ
    Private bl2ndTask As Boolean

    'CSVアラート一覧取得及びコントロール制御用のスタティック変数定義
    Private Const SET_ALERT_ARRAY As Integer = 19
    ''' <summary>
    ''' VB array bounds give the upper index, so SET_ALERT_ARRAY = 19 creates 20 elements, indexed 0
    ''' to 19. Each array holds one field of an alert row, and the same index across all of them is
    ''' the same row.
    ''' </summary>
    Private strSelected(SET_ALERT_ARRAY) As String
    Private strHit(SET_ALERT_ARRAY) As String
    Private strCallsignTo(SET_ALERT_ARRAY) As String
    Private strOperationMode(SET_ALERT_ARRAY) As String
    Private strFreq(SET_ALERT_ARRAY) As String
    Private strQthName(SET_ALERT_ARRAY) As String
    Private strMode(SET_ALERT_ARRAY) As String
    Private strComments(SET_ALERT_ARRAY) As String
    Private strCallSignFrom(SET_ALERT_ARRAY) As String
    Private strQthFrom(SET_ALERT_ARRAY) As String
    ''' <summary>
    ''' Boolean arrays start with every element False, so a row counts as hit, or as having a field
    ''' set, only after code sets its flag.
    ''' </summary>
    Private blHitAlertList(SET_ALERT_ARRAY) As Boolean
    Private blCallsignTo(SET_ALERT_ARRAY) As Boolean
    Private blOperationMode(SET_ALERT_ARRAY) As Boolean
    Private blFreq(SET_ALERT_ARRAY) As Boolean
    Private blQthName(SET_ALERT_ARRAY) As Boolean
    Private blMode(SET_ALERT_ARRAY) As Boolean
    Private blComments(SET_ALERT_ARRAY) As Boolean
    Private blCallSignFrom(SET_ALERT_ARRAY) As Boolean
    Private blQthFrom(SET_ALERT_ARRAY) As Boolean

    'スポット一覧取得及びコントロール制御用のスタティック変数定義
    Private Const SPOT_WATCHER_ARRAY As Integer = 24
    ''' <summary>
    ''' SPOT_WATCHER_ARRAY = 24 gives 25 slots, 0 to 24, one spot per index across all these arrays.
    ''' </summary>
    Private strLineStartSpot(SPOT_WATCHER_ARRAY) As String
    Private strDateSpot(SPOT_WATCHER_ARRAY) As String
    Private strTimeSpot(SPOT_WATCHER_ARRAY) As String
    Private strCallsignToSpot(SPOT_WATCHER_ARRAY) As String
    Private strOperationModeSpot(SPOT_WATCHER_ARRAY) As String
    Private strFreqSpot(SPOT_WATCHER_ARRAY) As String
    Private strQthSpot(SPOT_WATCHER_ARRAY) As String
    Private strQthNameSpot(SPOT_WATCHER_ARRAY) As String
    Private strModeSpot(SPOT_WATCHER_ARRAY) As String
    Private strDistanceSpot(SPOT_WATCHER_ARRAY) As String
    Private strCommentsSpot(SPOT_WATCHER_ARRAY) As String
    Private strCallSignFromSpot(SPOT_WATCHER_ARRAY) As String
    Private strQthFromSpot(SPOT_WATCHER_ARRAY) As String
    Private strLineEndSpot(SPOT_WATCHER_ARRAY) As String
    Private blHitSpot(SPOT_WATCHER_ARRAY) As Boolean

    ''' <summary>
    ''' This second set has the same bounds as the spot arrays above. It pairs one-to-one with them
    ''' except for blHitSpot, which has no buffered copy.
    ''' </summary>
    Private strBufLineStartSpot(SPOT_WATCHER_ARRAY) As String
    Private strBufDateSpot(SPOT_WATCHER_ARRAY) As String
    Private strBufTimeSpot(SPOT_WATCHER_ARRAY) As String
    Private strBufCallsignToSpot(SPOT_WATCHER_ARRAY) As String
    Private strBufOperationModeSpot(SPOT_WATCHER_ARRAY) As String
    Private strBufFreqSpot(SPOT_WATCHER_ARRAY) As String
    Private strBufQthSpot(SPOT_WATCHER_ARRAY) As String
    Private strBufQthNameSpot(SPOT_WATCHER_ARRAY) As String
    Private strBufModeSpot(SPOT_WATCHER_ARRAY) As String
    Private strBufDistanceSpot(SPOT_WATCHER_ARRAY) As String
    Private strBufCommentsSpot(SPOT_WATCHER_ARRAY) As String
    Private strBufCallSignFromSpot(SPOT_WATCHER_ARRAY) As String
    Private strBufQthFromSpot(SPOT_WATCHER_ARRAY) As String
    Private strBufLineEndSpot(SPOT_WATCHER_ARRAY) As String

    'DOM操作Complited確認
    Private blStartWebMessageReceived As Boolean

    'Hit検出用JCLUSTERダッシュボード掲示時間チェック用変数
    Private strTimeLastHitYearMonth As String
    Private strTimeLastHitMinSec As String

    ''' <summary>
    ''' DateTime fields start as DateTime.MinValue until assigned, so a comparison made before the
    ''' first assignment sees the earliest possible time.
    ''' </summary>
    Private dateTimeLastHitYearMonth As System.DateTime
    Private dateTimeLastHitMinSec As System.DateTime

    'アラート設定機能用変数定義
    Private dateTimeLastSpot As System.DateTime
    Private dateTimeSpot As System.DateTime
    Private dtDateTime As System.DateTime

    '時刻取得用定数については文字列で管理
    Private strYear As String
    Private strMonth As String
    Private strDay As String
    Private strHour As String
    Private strMinute As String

    'WebView2 Spot取得の最新月更新フラグ
    Private strLastSearchDate As String

    'ループカウンタ用変数（アラート設定時のリストを読み込む）
    Private icount1 As Integer
    Private icount2 As Integer

#End Region

#Region "変数定義"

    Private Const SET_ALERT_LIST_CELLS As Integer = 7

    '特定時間（初回時のスポット一覧読込、アラートリストのローディング・表示完了時間）を表すためのフラグ変数
    Private PvStrAppName As String
    Private PvBlUnenableAccessSite As Boolean
    Private PvBlEditAlertNow As Boolean
    Private iCountRemain As Integer
    Private PvStrPastCallsignTo As String
    Private PvIntCountArray As Integer
    Private PvBlSearchFinished As Boolean

    Private PvIntAlertSel As Integer
    Private PvStrSpotColor As String
    Private PvStrAlertSpot As String
    Private PvStrAlertSpotYellow As String
    Private PvStrAlertSpotAqua As String

    Private PvBlDoneHit1 As Boolean

#End Region

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events with Handles clauses. Each field
    ''' stays Nothing until it is assigned, so a handler's event source exists only after
    ''' assignment.
    ''' </summary>
    Friend WithEvents ButtonAlertListAllSelect As Button
    Friend WithEvents CheckBoxClearAllSet As CheckBox
    Friend WithEvents ColumnSelect As DataGridViewCheckBoxColumn
    Friend WithEvents ColumnAlertCallsignHit As DataGridViewImageColumn
    Friend WithEvents ColumnStation As DataGridViewTextBoxColumn
    Friend WithEvents ColumnFreq As DataGridViewTextBoxColumn
    Friend WithEvents ColumnQth As DataGridViewTextBoxColumn
    Friend WithEvents ColumnMode As DataGridViewTextBoxColumn
    Friend WithEvents ColumnComment As DataGridViewTextBoxColumn
    Friend WithEvents ColumnReporter As DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As Panel
    Friend WithEvents RichTextBoxSpotInfo As RichTextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents TimerUnenableAccessSite As Timer
    Friend WithEvents ButtonDeleteSpotInfo As Button
    Friend WithEvents スポット書き込みSToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents スポット削除DToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ブラウザ表示BToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ComboBoxFreq As ComboBox
    Friend WithEvents ButtonAbortAlert As Button
    Friend WithEvents TimerAlertSound As Timer
    Friend WithEvents TimerEnablePlayButton As Timer
    Friend WithEvents TimerTaskSpot2 As Timer
    Friend WithEvents ContextMenuStripAlertList As ContextMenuStrip
    Friend WithEvents 切り取りXToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents コピーCToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ContextMenuStripSpotInfo As ContextMenuStrip
    Friend WithEvents 情報切り取りXToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 情報コピーCToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' A designer-generated form builds and wires its controls in InitializeComponent. Any code
    ''' that touches the WithEvents control fields must run after this call, or it finds them still
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
