' Stand-in for the hosting account's DNS API, which can't be reached here: a small server on
' loopback that answers dns-list_records from a records data file (tab-separated, its first
' line the header), and answers error with a reason on a wrong key or another command.
' Usage: DnsApi.exe port key records-file
Module DnsApi
    Sub Main(ByVal args() As String)
        Dim records As String = IO.File.ReadAllText(args(2))
        Dim listener As New Net.HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Do
            Dim context As Net.HttpListenerContext = listener.GetContext()
            Dim query As Specialized.NameValueCollection = context.Request.QueryString
            Dim answer As String
            If query("key") <> args(1) Then
                answer = "error" & vbLf & "wrong key"
            ElseIf query("cmd") <> "dns-list_records" Then
                answer = "error" & vbLf & "unknown command"
            Else
                answer = "success" & vbLf & records
            End If
            Dim bytes() As Byte = Text.Encoding.UTF8.GetBytes(answer)
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Loop
    End Sub
End Module
