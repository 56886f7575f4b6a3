' Stand-in for the MSXML2.ServerXMLHTTP and Microsoft.XMLHTTP COM objects reached by CreateObject
' (card lookups, cloud uploads/downloads, mini-program requests). Makes the request synchronously
' with System.Net.Http.HttpClient: headers go out as given (If-Modified-Since: 0 included), a string
' body is sent as UTF-8, HTTP error statuses do not raise, transport failures and timeouts do.
<System.Runtime.InteropServices.ProgId("MSXML2.ServerXMLHTTP")>
Public Class ServerXMLHTTP
    Private request As System.Net.Http.HttpRequestMessage
    Private ReadOnly headers As New System.Collections.Generic.List(Of String())
    Private timeoutMs As Integer = 120000
    Private reply As String
    Private state As Integer

    Public Sub SetTimeOuts(resolveTimeout As Integer, connectTimeout As Integer, sendTimeout As Integer, receiveTimeout As Integer)
        timeoutMs = resolveTimeout + connectTimeout + sendTimeout + receiveTimeout
    End Sub

    Public Sub Open(bstrMethod As String, bstrUrl As String, Optional varAsync As Object = False)
        request = New System.Net.Http.HttpRequestMessage(New System.Net.Http.HttpMethod(bstrMethod), bstrUrl)
        headers.Clear()
        reply = Nothing
        state = 1
    End Sub

    Public Sub setRequestHeader(bstrHeader As String, bstrValue As String)
        headers.Add({bstrHeader, bstrValue})
    End Sub

    Public Sub send(Optional varBody As Object = Nothing)
        Dim body = If(varBody Is Nothing, "", CStr(varBody))
        If body <> "" OrElse (request.Method.Method <> "GET" AndAlso request.Method.Method <> "HEAD") Then
            request.Content = New System.Net.Http.ByteArrayContent(System.Text.Encoding.UTF8.GetBytes(body))
        End If
        ' Content-Type and the other Content- headers belong on the body; without one they are dropped.
        For Each h In headers
            If Not h(0).StartsWith("Content-", System.StringComparison.OrdinalIgnoreCase) Then
                request.Headers.TryAddWithoutValidation(h(0), h(1))
            ElseIf request.Content IsNot Nothing Then
                request.Content.Headers.Remove(h(0))
                request.Content.Headers.TryAddWithoutValidation(h(0), h(1))
            End If
        Next
        Using client As New System.Net.Http.HttpClient() With {.Timeout = System.TimeSpan.FromMilliseconds(timeoutMs)}
            Try
                Dim response = client.SendAsync(request).GetAwaiter().GetResult()
                Dim bytes = response.Content.ReadAsByteArrayAsync().GetAwaiter().GetResult()
                Dim charset = If(response.Content.Headers.ContentType?.CharSet, "utf-8").Trim(""""c)
                reply = System.Text.Encoding.GetEncoding(charset).GetString(bytes)
            Catch ex As System.Threading.Tasks.TaskCanceledException
                Throw New System.TimeoutException("The operation timed out", ex)
            End Try
        End Using
        state = 4
    End Sub

    Public ReadOnly Property readyState As Integer
        Get
            Return state
        End Get
    End Property

    Public ReadOnly Property responseText As String
        Get
            Return reply
        End Get
    End Property
End Class

<System.Runtime.InteropServices.ProgId("Microsoft.XMLHTTP")>
Public Class XMLHTTP
    Inherits ServerXMLHTTP
End Class
