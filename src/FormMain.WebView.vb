' Runs the main WebView2 control: it creates the control's core, then reads the page's spot table
' one row at a time with a script per row. TaskSpot2 uses TimerTaskSpot.Enabled as a busy flag and
' keeps blStartWebMessageReceived False until every row's script has run.
Option Explicit On
Option Strict On

Imports System.DateTime
Imports System.Net.Mail                                                 'SMTPﾒｰﾙ送受信用
Imports System.Threading                                                '待機処理用
Imports System.Windows.Forms.LinkLabel
Imports Microsoft.Web.WebView2.Core

Partial Public Class FormMain
    Inherits Form

#Region "プロパティ"

#Region "コントロールプロパティ"

#End Region

#End Region

#Region "フォームイベント"

#Region "フォーム　初期処理"
    ''' <summary>
    ''' CoreWebView2 stays Nothing until this await finishes, so TaskSpot2's ExecuteScriptAsync
    ''' calls depend on it having completed.
    ''' </summary>
    Private Async Sub InitializeAsync()
        Await WebView2Main.EnsureCoreWebView2Async(Nothing)
    End Sub
#End Region

#Region "WebView2初期処理"
    Private Async Sub TaskWebView2()
        Try
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "スポット処理(二段処理用)"
    ' スポット一覧の表のn行目の12セル(日付～リポータQTH)を順にpostMessageする。行がなければ空文字。
    Private Const SPOT_READ_SCRIPT As String = "(function(r){{for(var c=0;c<12;c++)window.chrome.webview.postMessage(r&&r.cells[c]?r.cells[c].innerText.trim():'');}})(document.getElementsByTagName('tr')[{0}]);"

    Private Async Sub TaskSpot2()
        Try
            ' 読込中(TimerTaskSpot有効)またはアラートOFFのときは読まない
            If TimerTaskSpot.Enabled Or RadioButtonAlertOn.Checked = False Then Exit Sub
            ' With the timer enabled, a second call exits at the guard above until the timer is
            ' disabled again.
            TimerTaskSpot.Enabled = True
            blStartWebMessageReceived = False
            ' 1スポットずつ12項目をページからpostMessageさせてMessageReceivedで格納する
            For intSpot As Integer = 0 To SPOT_WATCHER_ARRAY
                ' icount1 restarts at 1 for each row, while icount2 holds that row's index.
                icount1 = 1
                icount2 = intSpot
                ' The doubled braces survive String.Format, so only {0} changes: intSpot 3 reads
                ' tr[3], and if that row is missing the script posts 12 empty strings.
                Await WebView2Main.CoreWebView2.ExecuteScriptAsync(String.Format(SPOT_READ_SCRIPT, intSpot))
            Next
            ' TimerTaskSpotが読込完了を受けて表示(SearchAlertSel)と次の巡回を行う
            blStartWebMessageReceived = True
        Catch exSp As Exception
        End Try
    End Sub
#End Region

#End Region

End Class
