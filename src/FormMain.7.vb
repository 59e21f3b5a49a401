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
    ''' Async Sub, so the caller runs on without waiting for the WebView2 setup and cannot catch an
    ''' exception raised here.
    ''' </summary>
    Private Async Sub InitializeAsync()
        ' Passing Nothing uses the default WebView2 environment. CoreWebView2 stays Nothing until
        ' this await completes, so any navigation or settings change on it must come after this
        ' line.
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
    ''' <summary>
    ''' Async Sub, so a caller such as a timer tick does not wait for it, and a new call can start
    ''' before an earlier one ends.
    ''' </summary>
    Private Async Sub TaskSpot2()
        Try
        Catch exSp As Exception
        End Try
    End Sub
#End Region

#End Region

End Class
