' Stand-in for the COM class WinHttp.WinHttpRequest, which can't be had here (there is no COM).
' Only what dhReq calls: Open, Send and ResponseText, doing the real request through System.Net.
Namespace WinHttp
    Public Class WinHttpRequest
        Private method As String
        Private url As String
        Public ResponseText As String

        Public Sub Open(ByVal method As String, ByVal url As String, ByVal async As Boolean)
            Me.method = method
            Me.url = url
        End Sub

        Public Sub Send()
            Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(url)
            request.Method = method
            Using response As System.Net.WebResponse = request.GetResponse(), reader As New System.IO.StreamReader(response.GetResponseStream())
                ResponseText = reader.ReadToEnd()
            End Using
        End Sub
    End Class
End Namespace
