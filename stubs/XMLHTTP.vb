''' <summary>
''' Stand-in for the COM class Microsoft.XMLHTTP, which RegistrationUtils.GetURL creates; there is
''' no COM off Windows. Compiled into the client only off Windows, where CreateObject finds it by its
''' ProgId. Send makes the request for real.
''' </summary>
<Runtime.InteropServices.ProgId("Microsoft.XMLHTTP")>
Public Class XMLHTTP
    Private method, url As String
    Public responseBody As Byte()

    Public Sub Open(ByVal method As String, ByVal url As String, ByVal async As Boolean)
        Me.method = method
        Me.url = url
    End Sub

    Public Sub Send()
        Dim request As Net.WebRequest = Net.WebRequest.Create(url)
        request.Method = method
        Using response As Net.WebResponse = request.GetResponse(), body As New IO.MemoryStream()
            response.GetResponseStream().CopyTo(body)
            responseBody = body.ToArray()
        End Using
    End Sub
End Class
