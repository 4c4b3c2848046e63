''' <summary>
''' Fetches a list of DNS records from a remote API when the form is constructed, keeps those whose
''' sixth tab-separated field starts with "Support:", and fills the list box with SupportServer
''' entries parsed from them. When the request fails, the fetch is retried, and the process ends
''' once retries run out. Choosing an entry, by button or double-click, hides the form and runs the
''' program in the vnc subfolder with a -connect argument. The form waits for that program to exit,
''' shows a notice, then ends the application.
''' </summary>
Public Class frmMain
    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        End
    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        frmHelp.ShowDialog()
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Because this runs in the constructor, a fetch that keeps failing ends the process before
        ' the form is ever shown.
        processDNS(0)
    End Sub
    Private Sub processDNS(ByVal retryCount As Integer)
        ' Calls with retryCount 0 through 5 make six requests; the call with 6 gives up.
        If retryCount > 5 Then
            MsgBox("There was an error while getting the list of support computers. Please advise the support technician of this error.", MsgBoxStyle.Critical, "Error connecting to the internet")
            End
        Else
            Dim records() As String
            Dim response As String = dhReq(My.Settings.apiUser, My.Settings.apiKey, "dns-list_records")

            ' The first line holds the status, which dhReq sets to "error" when the request
            ' throws.
            records = response.Split(vbLf)

            If records(0) = "error" Then
                processDNS(retryCount + 1)
                Exit Sub
            End If

            ' The first two lines are blanked so the loop below treats them as empty and skips
            ' them.
            records(0) = ""
            records(1) = ""

            Dim record As String
            Dim fields() As String
            Dim prefix As String = "Support:"

            For Each record In records
                If record <> "" Then
                    fields = record.Split(vbTab)
                    ' For example, "Support:Desk|5901" gives name "Desk" and port 5901, while
                    ' "Support:Desk" keeps the default port 5500; the host comes from the third
                    ' field.
                    If fields(5) <> "" AndAlso fields(5).Length >= prefix.Length AndAlso fields(5).Substring(0, prefix.Length) = prefix Then
                        Dim my_server As New SupportServer
                        If fields(5).Contains("|") Then
                            Dim nameAndPort As String = fields(5).Substring(prefix.Length)
                            my_server.name = nameAndPort.Split("|"c)(0)
                            my_server.port = nameAndPort.Split("|"c)(1)
                        Else
                            my_server.name = fields(5).Substring(prefix.Length)
                        End If

                        my_server.host = fields(2)
                        lstSupportServers.Items.Add(my_server)
                    End If
                End If
            Next
        End If
    End Sub
    Private Function dhReq(ByVal user As String, ByVal apikey As String, ByVal cmd As String) As String
        ' A new GUID is sent with every request.
        Dim unique_id As String = Guid.NewGuid.ToString
        Dim url As String

        url = My.Settings.apiUrl
        url = url & "?username=" & System.Web.HttpUtility.UrlEncode(user)
        url = url & "&key=" & apikey
        url = url & "&cmd=" & cmd
        url = url & "&unique_id=" & unique_id

        Dim request As New WinHttp.WinHttpRequest
        ' Synchronous, so this blocks the UI thread until the reply arrives.
        ' An unreachable service answers "error", so processDNS retries and then gives up.
        Try
            request.Open("GET", url, False)
            request.Send()
        Catch
            Return "error"
        End Try
        ' The caller splits this text on line feeds.
        Return request.ResponseText
    End Function
    Private Sub initiateConnection()
        If lstSupportServers.SelectedIndex = -1 Then
            MsgBox("No server selected!", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim appFolder As String
        Dim arguments As String
        Dim selected As SupportServer = CType(lstSupportServers.Items(lstSupportServers.SelectedIndex), SupportServer)
        appFolder = Application.StartupPath

        ' A space or quote would change how the Shell command line below splits into arguments.
        If selected.host.IndexOfAny(New Char() {" "c, """"c}) <> -1 Then
            MsgBox("The selected support computer has an invalid address.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Me.Hide()
        ' Lets the hide reach the screen before Shell blocks this thread.
        Application.DoEvents()
        ' When the port is the default 5500, only the host is passed; otherwise the port is
        ' appended, e.g. "-connect h::5901".
        If selected.port = 5500 Then
            arguments = "-connect " & selected.host
        Else
            arguments = "-connect " & selected.host & "::" & selected.port
        End If
        ' Passing True makes Shell wait until the launched program exits, so the notice and End
        ' run only after the session closes.
        Shell(appFolder & "\vnc\winvnc.exe " & arguments, AppWinStyle.NormalFocus, True)

        MsgBox("Support Session has been terminated.", MsgBoxStyle.Information, "Support Ended")

        End
    End Sub

    Private Sub cmdConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnect.Click
        initiateConnection()
    End Sub

    Private Sub lstSupportServers_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstSupportServers.MouseDoubleClick
        initiateConnection()
    End Sub
End Class
''' <summary>
''' Holds one list entry; ToString returns name so the list box displays it.
''' </summary>
Public Class SupportServer
    Public name As String = ""
    Public host As String = ""
    Public port As Integer = 5500
    Overrides Function ToString() As String
        Return name
    End Function
End Class
