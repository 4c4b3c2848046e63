Imports System.Net
Imports DreamSupport

' One class, so that the tests, which share the display and the built program's settings, run one
' at a time.
Public Class JobTests
    ''' <summary>
    ''' Sets the apiUrl setting only inside this test process, for the frmMain objects built here;
    ''' RunningProgram instead rewrites the config file that the separately started program reads.
    ''' </summary>
    Private Shared Sub PointApiAt(ByVal url As String)
        Global.DreamSupport.My.MySettings.Default("apiUrl") = url
    End Sub

    ' Accepts the desktop-sharing server's connection, reads its greeting and closes, as a viewer.
    Private Shared Function ViewerGreeting(ByVal viewer As Sockets.TcpListener) As String
        ' Accepting is started before the wait, and the listener is already running, so a
        ' connection made earlier is still waiting in the backlog; the server gets 20 seconds to
        ' connect.
        Dim accepting As Threading.Tasks.Task(Of Sockets.TcpClient) = viewer.AcceptTcpClientAsync()
        Assert.True(accepting.Wait(20000), "no connection reached the viewer")
        Using client As Sockets.TcpClient = accepting.Result
            ' If the server connects but never sends anything, Read throws after 10 seconds
            ' instead of hanging the test.
            client.ReceiveTimeout = 10000
            ' Twelve bytes hold exactly the greeting "RFB 003.008" and its line feed.
            Dim greeting(11) As Byte
            Dim count As Integer = 0
            ' A single Read can return fewer bytes than asked for, so it keeps reading until all
            ' twelve have arrived.
            Do While count < greeting.Length
                count += client.GetStream().Read(greeting, count, greeting.Length - count)
            Loop
            ' Leaving the Using block closes the connection, which lets the desktop-sharing
            ' server's read loop reach end of stream and exit.
            Return Text.Encoding.ASCII.GetString(greeting)
        End Using
    End Function

    <Fact>
    Public Sub ListsOnlySupportRecordsWithNameHostAndPort()
        ' Only desk and office qualify. "Support:Front Desk|5901" gives name Front Desk and port
        ' 5901, and "Support:Back Office" falls back to port 5500. The others lack a leading
        ' "Support:" or are too short.
        Using api As New FakeApi(FakeApi.Records("desk.example", "Support:Front Desk|5901", "office.example", "Support:Back Office",
                                                 "www.example", "Web server", "mail.example", "", "old.example", "Old Support:Attic", "short.example", "Supp"))
            PointApiAt(api.Url)
            Using main As New frmMain
                ' Each server becomes "name host port", so one Equal checks the names, the hosts
                ' and the ports together.
                Dim listed = main.lstSupportServers.Items.Cast(Of SupportServer)().Select(Function(s) s.ToString() & " " & s.host & " " & s.port)
                Assert.Equal({"Front Desk desk.example 5901", "Back Office office.example 5500"}, listed)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub HelpAboutOpensModalDialogThatOkAndCancelClose()
        Using api As New FakeApi(FakeApi.Records())
            PointApiAt(api.Url)
            Dim main As New frmMain
            For Each closeWithOk As Boolean In {True, False}
                Dim openModal As Boolean = False
                Dim ticks As Integer = 0
                ' The menu click shows the dialog modally and returns only once it closes, so this
                ' timer, ticking inside the dialog's message loop, inspects the dialog and presses
                ' the button.
                Using timer As New Timer With {.Interval = 300}
                    AddHandler timer.Tick,
                        Sub()
                            ticks += 1
                            Dim help As frmHelp = Application.OpenForms.OfType(Of frmHelp)().Single()
                            If ticks = 1 Then
                                openModal = help.Visible AndAlso help.Modal
                                If closeWithOk Then help.OK_Button.PerformClick() Else help.Cancel_Button.PerformClick()
                            Else
                                ' A second tick happens only if the button left the dialog open;
                                ' closing it here lets the test finish, and ticks = 2 then fails
                                ' the assertion.
                                help.Close()
                            End If
                        End Sub
                    timer.Start()
                    main.mnuHelpAbout.PerformClick()
                End Using
                Assert.True(openModal)
                Assert.Equal(1, ticks)
            Next
            ' Lets the closed dialog leave the display before the next test looks at it.
            Application.DoEvents()
        End Using
    End Sub

    <Fact>
    Public Sub GivesUpAfterSixErrorAnswersOrWhenApiUnreachableAndEnds()
        For Each reachable As Boolean In {True, False}
            ' With reachable false, FreePort yields a port where nothing listens, so no request
            ' arrives and the count stays 0.
            Using api As New FakeApi("error" & vbLf & "wrong key"), program As New RunningProgram(If(reachable, api.Url, "http://127.0.0.1:" & FakeApi.FreePort() & "/"))
                program.Window("Error connecting to the internet")
                Assert.Equal(If(reachable, 6, 0), api.Requests)
                program.Click(program.Window("OK"), 10, 10)
                Assert.True(program.Ends())
            End Using
        Next
    End Sub

    <Fact>
    Public Sub ConnectReachesViewerAndEndsWhenViewerCloses()
        ' Port 0 lets the system choose a free port, which the record then carries after "|".
        Dim viewer As New Sockets.TcpListener(IPAddress.Loopback, 0)
        viewer.Start()
        Dim port As Integer = CType(viewer.LocalEndpoint, IPEndPoint).Port
        Using api As New FakeApi(FakeApi.Records("localhost", "Support:Desk|" & port)), program As New RunningProgram(api.Url)
            ' Each point is relative to its window: 60,80 selects the first list entry, then the
            ' Connect window is clicked.
            program.Click(program.Window("DreamSupport"), 60, 80)
            program.Click(program.Window("Connect"), 20, 10)
            Assert.Equal("RFB 003.008" & vbLf, ViewerGreeting(viewer))
            Assert.False(program.IsShown("DreamSupport"))
            ' Closing the viewer ends the sharing session, after which the program shows "Support
            ' Ended".
            program.Window("Support Ended")
            program.Click(program.Window("OK"), 10, 10)
            Assert.True(program.Ends())
        End Using
        viewer.Stop()
    End Sub

    <Fact>
    Public Sub DoubleClickConnectsOnDefaultPort()
        ' 5500 is the port used when a record gives none, so this fails if 5500 is already taken.
        Dim viewer As New Sockets.TcpListener(IPAddress.Loopback, 5500)
        viewer.Start()
        Using api As New FakeApi(FakeApi.Records("localhost", "Support:Desk")), program As New RunningProgram(api.Url)
            program.Click(program.Window("DreamSupport"), 60, 80, 2)
            Assert.Equal("RFB 003.008" & vbLf, ViewerGreeting(viewer))
        End Using
        viewer.Stop()
    End Sub

    <Fact>
    Public Sub ConnectWithoutSelectionOrWithInvalidHostKeepsWindowOpen()
        Using api As New FakeApi(FakeApi.Records("localhost", "Support:Desk", "bad host", "Support:Broken")), program As New RunningProgram(api.Url)
            Dim main As String = program.Window("DreamSupport")
            ' -1 leaves nothing selected; 1 clicks one row lower and selects the "bad host"
            ' record.
            For Each item As Integer In {-1, 1}
                If item = 1 Then program.Click(main, 60, 95)
                program.Click(program.Window("Connect"), 20, 10)
                program.Click(program.Window("OK"), 10, 10)
                ' Gives the program time to exit if it were going to.
                Threading.Thread.Sleep(1000)
                Assert.False(program.Process.HasExited)
                Assert.True(program.IsShown("DreamSupport"))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub FileExitEnds()
        Using api As New FakeApi(FakeApi.Records()), program As New RunningProgram(api.Url)
            Dim main As String = program.Window("DreamSupport")
            ' Opens the File menu and then clicks Exit beneath it.
            program.Click(main, 14, 12)
            program.Click(main, 40, 35)
            Assert.True(program.Ends())
        End Using
    End Sub
End Class
