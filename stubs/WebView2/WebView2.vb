' Stand-in for the WebView2 control (package Microsoft.Web.WebView2), whose browser engine cannot
' run under Mono. Only the members the program uses are here. The work is handed to Debian's
' chromium, started headless on loopback and driven over its DevTools protocol: navigation and
' its completion, script execution, and window.chrome.webview.postMessage from the page raising
' WebMessageReceived. Events reach the program on the thread that called
' EnsureCoreWebView2Async (its UI thread), in the order chromium sent them.
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Net.WebSockets
Imports System.Text
Imports System.Threading
Imports System.Threading.Tasks
Imports System.Web.Script.Serialization
Imports System.Windows.Forms
Imports Microsoft.Web.WebView2.Core

Namespace Microsoft.Web.WebView2.Core

    Public Class CoreWebView2Environment
    End Class

    Public Class CoreWebView2CreationProperties
    End Class

    Public Enum CoreWebView2WebErrorStatus
        Unknown = 0
        ''' <summary>
        ''' The stub has only these two statuses. A failure that WebView2 reports under another
        ''' status, such as a host name that cannot be resolved, comes out here as Unknown.
        ''' </summary>
        CannotConnect = 12
    End Enum

    Public Class CoreWebView2NavigationCompletedEventArgs
        Inherits EventArgs
        Public ReadOnly Property IsSuccess As Boolean
        Public ReadOnly Property WebErrorStatus As CoreWebView2WebErrorStatus
        Friend Sub New(success As Boolean, status As CoreWebView2WebErrorStatus)
            IsSuccess = success
            WebErrorStatus = status
        End Sub
    End Class

    Public Class CoreWebView2WebMessageReceivedEventArgs
        Inherits EventArgs
        Private ReadOnly message As String
        Friend Sub New(text As String)
            message = text
        End Sub
        Public Function TryGetWebMessageAsString() As String
            Return message
        End Function
    End Class

    ''' <summary>One headless chromium and the DevTools session of its page.</summary>
    Public Class CoreWebView2
        Implements IDisposable

        Private Const BINDING As String = "__webview2PostMessage"
        ''' <summary>
        ''' The stub turns every posted message into a string, so TryGetWebMessageAsString returns a
        ''' non-string message in its string form, where WebView2 throws ArgumentException for it.
        ''' </summary>
        Private Const PAGE_SCRIPT As String = "window.chrome=window.chrome||{};window.chrome.webview={postMessage:function(m){" & BINDING & "(String(m));}};"

        Private ReadOnly owner As WinForms.WebView2
        Private ReadOnly context As SynchronizationContext
        Private ReadOnly browser As Process
        Private ReadOnly profileDir As String
        Private ReadOnly socket As New ClientWebSocket()
        Private ReadOnly sendLock As New SemaphoreSlim(1)
        Private ReadOnly pending As New Dictionary(Of Integer, TaskCompletionSource(Of Dictionary(Of String, Object)))
        Private nextId As Integer
        ' False while the page last committed has not been reported by NavigationCompleted.
        Private pageReported As Boolean = True

        Private Sub New(owner As WinForms.WebView2, context As SynchronizationContext, browser As Process, profileDir As String)
            Me.owner = owner
            Me.context = context
            Me.browser = browser
            Me.profileDir = profileDir
        End Sub

        Friend Shared Async Function StartAsync(owner As WinForms.WebView2) As Task(Of CoreWebView2)
            Dim context As SynchronizationContext = If(SynchronizationContext.Current, New WindowsFormsSynchronizationContext())
            Dim profileDir As String = Path.Combine(Path.GetTempPath(), "webview2-" & Guid.NewGuid().ToString("N"))
            ' The shell ends chromium once the program's end closes its standard input.
            Dim info As New ProcessStartInfo("sh", "-c ""chromium --headless --no-sandbox --disable-gpu --disable-quic --no-first-run " &
                "--disable-background-networking --disable-component-update --disable-sync " &
                "--remote-debugging-address=127.0.0.1 --remote-debugging-port=0 --user-data-dir='" & profileDir & "' about:blank & read x; kill $!""")
            info.UseShellExecute = False
            info.RedirectStandardInput = True
            info.RedirectStandardError = True
            Dim browser As Process = Process.Start(info)
            Dim core As New CoreWebView2(owner, context, browser, profileDir)
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() core.Dispose()

            ' chromium prints its DevTools address on standard error; the rest of it is drained.
            Dim port As String = Await Task.Run(Function()
                                                    Dim line As String = browser.StandardError.ReadLine()
                                                    While line IsNot Nothing AndAlso Not line.StartsWith("DevTools listening on ws://")
                                                        line = browser.StandardError.ReadLine()
                                                    End While
                                                    If line Is Nothing Then Throw New InvalidOperationException("chromium did not start")
                                                    Dim rest As String = line.Substring("DevTools listening on ws://".Length)
                                                    Task.Run(Sub()
                                                                 While browser.StandardError.ReadLine() IsNot Nothing
                                                                 End While
                                                             End Sub)
                                                    Return rest.Substring(rest.IndexOf(":"c) + 1, rest.IndexOf("/"c) - rest.IndexOf(":"c) - 1)
                                                End Function).ConfigureAwait(False)

            Dim pageUrl As String = Nothing
            Using client As New WebClient()
                For Each target As Dictionary(Of String, Object) In New JavaScriptSerializer().Deserialize(Of List(Of Dictionary(Of String, Object)))(
                        client.DownloadString("http://127.0.0.1:" & port & "/json/list"))
                    If CStr(target("type")) = "page" Then pageUrl = CStr(target("webSocketDebuggerUrl"))
                Next
            End Using
            Await core.socket.ConnectAsync(New Uri(pageUrl), CancellationToken.None).ConfigureAwait(False)
            Dim receiving As Task = core.ReceiveLoop()
            Await core.SendAsync("Page.enable", New Dictionary(Of String, Object)).ConfigureAwait(False)
            Await core.SendAsync("Runtime.enable", New Dictionary(Of String, Object)).ConfigureAwait(False)
            Await core.SendAsync("Runtime.addBinding", New Dictionary(Of String, Object) From {{"name", BINDING}}).ConfigureAwait(False)
            Await core.SendAsync("Page.addScriptToEvaluateOnNewDocument", New Dictionary(Of String, Object) From {{"source", PAGE_SCRIPT}}).ConfigureAwait(False)
            Await core.SendAsync("Runtime.evaluate", New Dictionary(Of String, Object) From {{"expression", PAGE_SCRIPT}}).ConfigureAwait(False)
            Return core
        End Function

        Public Sub Navigate(uri As String)
            SendAsync("Page.navigate", New Dictionary(Of String, Object) From {{"url", uri}}).ContinueWith(
                Sub(t)
                    If t.Status = TaskStatus.RanToCompletion AndAlso t.Result.ContainsKey("errorText") Then
                        Dim errorText As String = CStr(t.Result("errorText"))
                        Dim status As CoreWebView2WebErrorStatus = CoreWebView2WebErrorStatus.Unknown
                        If errorText.Contains("CONNECTION_REFUSED") OrElse errorText.Contains("CONNECTION_FAILED") OrElse
                           errorText.Contains("ADDRESS_UNREACHABLE") Then status = CoreWebView2WebErrorStatus.CannotConnect
                        owner.OnNavigationCompleted(New CoreWebView2NavigationCompletedEventArgs(False, status))
                    End If
                End Sub, TaskScheduler.FromCurrentSynchronizationContext())
        End Sub

        ''' <summary>Returns the script's result as JSON, "null" when it has none.</summary>
        Public Async Function ExecuteScriptAsync(javaScript As String) As Task(Of String)
            Dim reply As Dictionary(Of String, Object) = Await SendAsync("Runtime.evaluate",
                New Dictionary(Of String, Object) From {{"expression", javaScript}, {"returnByValue", True}})
            Dim result As Dictionary(Of String, Object) = CType(reply("result"), Dictionary(Of String, Object))
            If reply.ContainsKey("exceptionDetails") OrElse Not result.ContainsKey("value") Then Return "null"
            Return New JavaScriptSerializer().Serialize(result("value"))
        End Function

        ''' <summary>Sends one command; the answer is handed over on the program's thread.</summary>
        Private Async Function SendAsync(method As String, params As Dictionary(Of String, Object)) As Task(Of Dictionary(Of String, Object))
            Dim answer As New TaskCompletionSource(Of Dictionary(Of String, Object))
            Dim id As Integer
            SyncLock pending
                nextId += 1
                id = nextId
                pending(id) = answer
            End SyncLock
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(New JavaScriptSerializer().Serialize(
                New Dictionary(Of String, Object) From {{"id", id}, {"method", method}, {"params", params}}))
            Await sendLock.WaitAsync().ConfigureAwait(False)
            Try
                Await socket.SendAsync(New ArraySegment(Of Byte)(bytes), WebSocketMessageType.Text, True, CancellationToken.None).ConfigureAwait(False)
            Finally
                sendLock.Release()
            End Try
            Return Await answer.Task
        End Function

        Private Async Function ReceiveLoop() As Task
            Dim buffer(65535) As Byte
            Dim message As New MemoryStream()
            Try
                While socket.State = WebSocketState.Open
                    Dim received As WebSocketReceiveResult = Await socket.ReceiveAsync(New ArraySegment(Of Byte)(buffer), CancellationToken.None).ConfigureAwait(False)
                    If received.MessageType = WebSocketMessageType.Close Then Exit While
                    message.Write(buffer, 0, received.Count)
                    If received.EndOfMessage Then
                        Dim data As Dictionary(Of String, Object) = New JavaScriptSerializer() With {.MaxJsonLength = Integer.MaxValue}.
                            Deserialize(Of Dictionary(Of String, Object))(Encoding.UTF8.GetString(message.ToArray()))
                        message.SetLength(0)
                        context.Post(AddressOf Dispatch, data)
                    End If
                End While
            Catch ex As Exception
            End Try
        End Function

        Private Sub Dispatch(state As Object)
            Dim data As Dictionary(Of String, Object) = CType(state, Dictionary(Of String, Object))
            If data.ContainsKey("id") Then
                Dim answer As TaskCompletionSource(Of Dictionary(Of String, Object)) = Nothing
                SyncLock pending
                    If pending.TryGetValue(CInt(data("id")), answer) Then pending.Remove(CInt(data("id")))
                End SyncLock
                If answer Is Nothing Then Return
                If data.ContainsKey("error") Then
                    answer.SetException(New InvalidOperationException(New JavaScriptSerializer().Serialize(data("error"))))
                Else
                    answer.SetResult(CType(data("result"), Dictionary(Of String, Object)))
                End If
                Return
            End If
            Dim params As Dictionary(Of String, Object) = CType(data("params"), Dictionary(Of String, Object))
            Select Case CStr(data("method"))
                Case "Page.frameNavigated"
                    Dim frame As Dictionary(Of String, Object) = CType(params("frame"), Dictionary(Of String, Object))
                    If Not frame.ContainsKey("parentId") Then
                        ' A page left (a script forwarding it) before chromium reported its load
                        ' event still completes, once.
                        If Not pageReported Then owner.OnNavigationCompleted(New CoreWebView2NavigationCompletedEventArgs(True, CoreWebView2WebErrorStatus.Unknown))
                        ' An error page has already been reported by Navigate.
                        pageReported = frame.ContainsKey("unreachableUrl")
                    End If
                Case "Page.loadEventFired"
                    If Not pageReported Then
                        pageReported = True
                        owner.OnNavigationCompleted(New CoreWebView2NavigationCompletedEventArgs(True, CoreWebView2WebErrorStatus.Unknown))
                    End If
                Case "Runtime.bindingCalled"
                    If CStr(params("name")) = BINDING Then owner.OnWebMessageReceived(New CoreWebView2WebMessageReceivedEventArgs(CStr(params("payload"))))
            End Select
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Try
                browser.StandardInput.Close()
                browser.WaitForExit(5000)
                Directory.Delete(profileDir, True)
            Catch ex As Exception
            End Try
        End Sub
    End Class
End Namespace

Namespace Microsoft.Web.WebView2.WinForms

    ''' <summary>
    ''' The stub draws nothing, since the page lives in headless chromium, so unlike WebView2 the
    ''' control shows no content. AllowExternalDrop, CreationProperties, DefaultBackgroundColor and
    ''' ZoomFactor are only stored and have no effect, and BeginInit and EndInit do nothing.
    ''' </summary>
    Public Class WebView2
        Inherits Control
        Implements ISupportInitialize

        Public Event NavigationCompleted As EventHandler(Of CoreWebView2NavigationCompletedEventArgs)
        Public Event WebMessageReceived As EventHandler(Of CoreWebView2WebMessageReceivedEventArgs)

        Public Property AllowExternalDrop As Boolean
        Public Property CreationProperties As CoreWebView2CreationProperties
        Public Property DefaultBackgroundColor As Color = Color.White
        Public Property ZoomFactor As Double = 1.0R
        Public Property CoreWebView2 As CoreWebView2

        ''' <summary>
        ''' The stub ignores the environment argument and always starts chromium with its own
        ''' temporary profile, where WebView2 creates the control's browser from the environment
        ''' given.
        ''' </summary>
        Public Async Function EnsureCoreWebView2Async(Optional environment As CoreWebView2Environment = Nothing) As Task
            If CoreWebView2 Is Nothing Then CoreWebView2 = Await Core.CoreWebView2.StartAsync(Me)
        End Function

        Friend Sub OnNavigationCompleted(e As CoreWebView2NavigationCompletedEventArgs)
            RaiseEvent NavigationCompleted(Me, e)
        End Sub

        Friend Sub OnWebMessageReceived(e As CoreWebView2WebMessageReceivedEventArgs)
            RaiseEvent WebMessageReceived(Me, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso CoreWebView2 IsNot Nothing Then CoreWebView2.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
