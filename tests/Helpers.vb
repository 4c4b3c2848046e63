Imports System.Net

' Answers every request of the program on loopback with one body, as the DNS API would, and
' counts the requests.
Public Class FakeApi
    Implements IDisposable
    Private ReadOnly listener As New HttpListener
    Public ReadOnly Url As String = "http://127.0.0.1:" & FreePort() & "/"
    Public Requests As Integer

    Public Sub New(ByVal body As String)
        listener.Prefixes.Add(Url)
        listener.Start()
        Threading.Tasks.Task.Run(
            Sub()
                Do While listener.IsListening
                    Dim context As HttpListenerContext = listener.GetContext()
                    Threading.Interlocked.Increment(Requests)
                    Dim bytes() As Byte = Text.Encoding.UTF8.GetBytes(body)
                    context.Response.OutputStream.Write(bytes, 0, bytes.Length)
                    context.Response.Close()
                Loop
            End Sub)
    End Sub

    ' A success answer: the two lines before the records, then one record a comment and host.
    Public Shared Function Records(ByVal ParamArray hostsAndComments() As String) As String
        Dim answer As String = "success" & vbLf & "account_id" & vbTab & "zone" & vbTab & "record" & vbTab & "type" & vbTab & "value" & vbTab & "comment" & vbTab & "editable"
        For i As Integer = 0 To hostsAndComments.Length - 1 Step 2
            answer &= vbLf & "1" & vbTab & "example.com" & vbTab & hostsAndComments(i) & vbTab & "A" & vbTab & "127.0.0.1" & vbTab & hostsAndComments(i + 1) & vbTab & "1"
        Next
        Return answer & vbLf
    End Function

    Public Shared Function FreePort() As Integer
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Close()
    End Sub
End Class

' The built DreamSupport.exe run as a user runs it, a child process under the same display with
' its API address pointed at apiUrl, and clicked through xdotool.
Public Class RunningProgram
    Implements IDisposable
    Public ReadOnly Process As Process

    Public Sub New(ByVal apiUrl As String)
        Dim config As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DreamSupport.exe.config")
        IO.File.WriteAllText(config, Text.RegularExpressions.Regex.Replace(IO.File.ReadAllText(config), "(""apiUrl"".*?<value>)[^<]*", "${1}" & apiUrl, Text.RegularExpressions.RegexOptions.Singleline))
        Dim info As New ProcessStartInfo("mono", "DreamSupport.exe") With {.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, .UseShellExecute = False}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Process = Process.Start(info)
    End Sub

    ' Waits for a visible window named name, and a moment more for it to settle; returns its id.
    Public Function Window(ByVal name As String) As String
        Window = Xdo("search --sync --onlyvisible --name ""^" & name & "$""").Split(CChar(vbLf))(0)
        Threading.Thread.Sleep(500)
    End Function

    Public Function IsShown(ByVal name As String) As Boolean
        Return Xdo("search --onlyvisible --name ""^" & name & "$""") <> ""
    End Function

    Public Sub Click(ByVal window As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal times As Integer = 1)
        Xdo("mousemove --window " & window & " " & x & " " & y & " click --repeat " & times & " 1")
    End Sub

    Public Function Ends() As Boolean
        Return Process.WaitForExit(15000)
    End Function

    Private Shared Function Xdo(ByVal args As String) As String
        Using xdotool As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output As Threading.Tasks.Task(Of String) = xdotool.StandardOutput.ReadToEndAsync()
            If Not xdotool.WaitForExit(30000) Then
                xdotool.Kill()
                Throw New TimeoutException("xdotool " & args)
            End If
            Return output.Result.Trim()
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Process.HasExited Then Process.Kill()
    End Sub
End Class
