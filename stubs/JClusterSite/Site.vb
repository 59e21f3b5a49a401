' Stand-in for the J-Cluster spot site and for LINE Notify, an HTTP server on 127.0.0.1 with the
' port from its command line. It holds its spots in memory (none at start) and serves:
'   /                                 top page
'   /request.aspx?parm=latest25|500   a page that forwards in the browser to the list page
'   /list.aspx?parm=latest25|500      one table, one row a spot, oldest first, at most 25 rows,
'                                     12 cells each; latest500 lists only callsigns beginning with 8;
'                                     a single cell "該 当 な し" when there is no spot
'   /submit                           a form; posting it adds a spot stamped with the current time
'   /delete                           a form; posting it removes a spot
'   POST /api/notify                  LINE Notify: 200 and the message printed with its Bearer
'                                     token, 401 without one
Imports System.Collections.Specialized
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text

Public Class Site
    ' Field order of a row: date, time, callsign, operation type, frequency (kHz), QTH code,
    ' QTH name, mode, distance, comment, spotter, spotter's QTH.
    Private Shared ReadOnly Fields As String() = {"date", "time", "callsign", "optype", "freq", "qth", "qthname", "mode", "distance", "comment", "spotter", "spotterqth"}
    Private ReadOnly spots As New List(Of String())
    Private ReadOnly listener As New HttpListener()

    Public Shared Sub Main(args As String())
        Dim server As New Site(CInt(args(0)))
        Console.WriteLine("J-Cluster stand-in on http://127.0.0.1:" & args(0) & "/")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Public Sub New(port As Integer)
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        listener.BeginGetContext(AddressOf Accept, Nothing)
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    Private Sub Accept(result As IAsyncResult)
        Dim context As HttpListenerContext
        Try
            context = listener.EndGetContext(result)
            listener.BeginGetContext(AddressOf Accept, Nothing)
        Catch ex As Exception
            Return
        End Try
        Try
            Answer(context)
            context.Response.Close()
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
        End Try
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        Dim request As HttpListenerRequest = context.Request
        Console.WriteLine(request.HttpMethod & " " & request.Url.PathAndQuery)
        Dim form As NameValueCollection = New NameValueCollection()
        If request.HttpMethod = "POST" Then
            Using reader As New StreamReader(request.InputStream, Encoding.UTF8)
                For Each pair As String In reader.ReadToEnd().Split("&"c)
                    Dim nameValue As String() = pair.Split({"="c}, 2)
                    If nameValue.Length = 2 Then form.Add(WebUtility.UrlDecode(nameValue(0)), WebUtility.UrlDecode(nameValue(1)))
                Next
            End Using
        End If
        Dim parm As String = If(request.QueryString("parm"), "latest25")
        Select Case request.Url.AbsolutePath.ToLowerInvariant()
            Case "/"
                Send(context, "<h1>J-Cluster</h1><a href=""/request.aspx?parm=latest25"">最新25</a> <a href=""/request.aspx?parm=latest500"">記念局</a> <a href=""/submit"">submit</a> <a href=""/delete"">delete</a>")
            Case "/request.aspx"
                Send(context, "<script>addEventListener('load', function () { location.replace('/list.aspx?parm=" & WebUtility.UrlEncode(parm) & "'); });</script>")
            Case "/list.aspx"
                Send(context, ListPage(parm))
            Case "/submit"
                If request.HttpMethod = "POST" Then
                    Dim spot(Fields.Length - 1) As String
                    For i As Integer = 2 To Fields.Length - 1
                        spot(i) = If(form(Fields(i)), "").Trim()
                    Next
                    spot(0) = DateTime.Now.ToString("yyyy/MM/dd")
                    spot(1) = DateTime.Now.ToString("HH:mm")
                    Dim kHz As Double
                    If Double.TryParse(spot(4).Replace(",", ""), NumberStyles.Float, CultureInfo.InvariantCulture, kHz) Then
                        spot(4) = kHz.ToString("#,##0.0", CultureInfo.InvariantCulture)
                    End If
                    SyncLock spots
                        spots.Add(spot)
                    End SyncLock
                    Console.WriteLine("spot added: " & String.Join(" | ", spot))
                End If
                Dim page As New StringBuilder("<form method=""post"" action=""/submit"">")
                For i As Integer = 2 To Fields.Length - 1
                    page.Append(Fields(i) & " <input name=""" & Fields(i) & """><br>")
                Next
                Send(context, page.Append("<input type=""submit""></form>").ToString())
            Case "/delete"
                If request.HttpMethod = "POST" Then
                    SyncLock spots
                        spots.RemoveAll(Function(s) String.Equals(s(2), form("callsign"), StringComparison.OrdinalIgnoreCase))
                    End SyncLock
                    Console.WriteLine("spot deleted: " & form("callsign"))
                End If
                Send(context, "<form method=""post"" action=""/delete"">callsign <input name=""callsign""><input type=""submit""></form>" & ListPage("latest25"))
            Case "/api/notify"
                Dim authorization As String = If(request.Headers("Authorization"), "")
                ' Unlike LINE Notify, which checks the token, rejects a request with no message
                ' and answers in JSON, this stub accepts any non-empty Bearer token, answers 200
                ' even when the message is missing, and wraps the reply in an HTML page.
                If request.HttpMethod <> "POST" OrElse Not authorization.StartsWith("Bearer ") OrElse authorization.Length = 7 Then
                    context.Response.StatusCode = 401
                    Send(context, "{""status"":401,""message"":""Invalid access token""}")
                    Return
                End If
                Console.WriteLine("LINE Notify token=" & authorization.Substring(7) & " message=" & form("message"))
                Send(context, "{""status"":200,""message"":""ok""}")
            Case Else
                context.Response.StatusCode = 404
                Send(context, "not found")
        End Select
    End Sub

    Private Function ListPage(parm As String) As String
        Dim rows As List(Of String())
        SyncLock spots
            rows = spots.FindAll(Function(s) parm <> "latest500" OrElse s(2).StartsWith("8"))
        End SyncLock
        Dim page As New StringBuilder("<table>")
        If rows.Count = 0 Then page.Append("<tr><td>該 当 な し</td></tr>")
        For Each spot As String() In rows.Skip(Math.Max(0, rows.Count - 25))
            page.Append("<tr>")
            For Each cell As String In spot
                page.Append("<td>" & WebUtility.HtmlEncode(cell) & "</td>")
            Next
            page.Append("</tr>")
        Next
        Return page.Append("</table>").ToString()
    End Function

    Private Shared Sub Send(context As HttpListenerContext, body As String)
        Dim bytes As Byte() = Encoding.UTF8.GetBytes("<!DOCTYPE html><html><head><meta charset=""utf-8""></head><body>" & body & "</body></html>")
        context.Response.ContentType = "text/html; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
    End Sub
End Class
