' Stand-in for winvnc.exe, a desktop-sharing server that is not rebuilt here. It takes
' -connect host or -connect host::port (5500 by default), opens a TCP connection to the viewer
' there, sends the RFB version greeting and ends when the viewer closes the connection.
Module WinVnc
    Sub Main(ByVal args() As String)
        Dim target() As String = args(Array.IndexOf(args, "-connect") + 1).Split(New String() {"::"}, StringSplitOptions.None)
        Dim port As Integer = If(target.Length > 1, CInt(target(1)), 5500)
        Using client As New Net.Sockets.TcpClient
            Try
                client.Connect(target(0), port)
            Catch ex As Net.Sockets.SocketException
                Console.Error.WriteLine("No viewer listens at " & target(0) & ":" & port & ": " & ex.Message)
                Return
            End Try
            Dim stream As Net.Sockets.NetworkStream = client.GetStream()
            Dim greeting() As Byte = Text.Encoding.ASCII.GetBytes("RFB 003.008" & vbLf)
            stream.Write(greeting, 0, greeting.Length)
            Dim buffer(1023) As Byte
            Do While stream.Read(buffer, 0, buffer.Length) > 0
            Loop
        End Using
    End Sub
End Module
