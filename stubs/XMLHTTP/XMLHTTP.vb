' Stand-in for the COM class MSXML2.XMLHTTP, which is not to be had where there is no COM. It is
' compiled into the program only there, and CreateObject("MSXML2.XMLHTTP") finds it by its
' ProgId. Only the members LineNotify calls are here; the request is sent for real with .NET's
' HttpWebRequest.
Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Text

<ProgId("MSXML2.XMLHTTP")>
Public Class XMLHTTP
    Private request As HttpWebRequest
    Private isAsync As Boolean

    ''' <summary>Async False makes Send wait for the answer, as the program asks.</summary>
    Public Sub Open(method As String, url As String, Optional async As Boolean = True)
        request = CType(WebRequest.Create(url), HttpWebRequest)
        request.Method = method
        request.Proxy = Nothing
        isAsync = async
    End Sub

    Public Sub setRequestHeader(name As String, value As String)
        If String.Equals(name, "Content-Type", StringComparison.OrdinalIgnoreCase) Then
            request.ContentType = value
        Else
            request.Headers(name) = value
        End If
    End Sub

    Public Sub Send(Optional body As String = "")
        Dim sending As Task = Task.Run(Sub() Exchange(body))
        If Not isAsync Then sending.Wait()
    End Sub

    Private Sub Exchange(body As String)
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(body)
        request.ContentLength = bytes.Length
        Using stream As Stream = request.GetRequestStream()
            stream.Write(bytes, 0, bytes.Length)
        End Using
        Dim response As HttpWebResponse
        Try
            response = CType(request.GetResponse(), HttpWebResponse)
        Catch ex As WebException When ex.Response IsNot Nothing
            response = CType(ex.Response, HttpWebResponse)
        End Try
        Console.Error.WriteLine("XMLHTTP: " & request.Method & " " & request.RequestUri.ToString() & " " & CInt(response.StatusCode))
        response.Close()
    End Sub
End Class
