' P13-P15: roles and passwords, e-mail through SMTP, the desktop file document.
Public Class EmailSecurityDesktopTests

    <Fact>
    Public Sub MailReachesTheSmtpServerNamedInItsSettings()
        ' The server's Port is passed as text in the message settings, and Received returns what
        ' reached the server.
        Dim Server As New SmtpListener
        Dim Mail As New Pivot.Emailing.EmailMessage("ann@example.org", "Ann", "bob@example.org", "Bob", "Results", "<b>Done</b>",
                                                    "127.0.0.1", CStr(Server.Port), "", "")
        Assert.True(Pivot.Emailing.SystemWebMailing.SendMail(Mail))
        Dim Sent As String = Server.Received()
        ' The first name and address pair becomes the To line and the second pair becomes the From
        ' line.
        Assert.Contains("To: ""Ann"" <ann@example.org>", Sent)
        Assert.Contains("From: ""Bob"" <bob@example.org>", Sent)
        Assert.Contains("Subject: Results", Sent)
        Assert.Contains("text/html", Sent)
        Assert.Contains("<b>Done</b>", Sent)
    End Sub

    <Fact>
    Public Sub MailToAClosedPortFails()
        ' Binding to port 0 takes a free port. Stopping the listener at once leaves nothing
        ' listening on that port, so SendMail must return False.
        Dim Closed As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Closed.Start()
        Dim Port As Integer = CType(Closed.LocalEndpoint, Net.IPEndPoint).Port
        Closed.Stop()
        Dim Mail As New Pivot.Emailing.EmailMessage("ann@example.org", "", "bob@example.org", "", "s", "b", "127.0.0.1", CStr(Port), "", "")
        Assert.False(Pivot.Emailing.SystemWebMailing.SendMail(Mail))
    End Sub

    <Fact>
    Public Sub SignedInUsersGetTheirRolesUntilTheySignOut()
        Dim Browser As New ExampleSite
        ' A wrong password must not sign the user in.
        Assert.Contains("Authenticate=False", Browser.Get("SecurityProbe.aspx?action=login&login=ann&password=wrong"))
        Browser.Get("SecurityProbe.aspx?action=login&login=ann&password=secret")
        ' Within one asked role, "|" separates alternatives, and the role is granted when any
        ' alternative is held. Here only the second alternative matches, which is why Admin on its
        ' own is False. "*" matches any user who is signed in.
        Dim Roles As String = Browser.Get("SecurityProbe.aspx?action=roles&ask=Editor,Admin|ann-own,Admin,*")
        Assert.Contains("User=ann", Roles)
        Assert.Contains("IsInRole(Editor)=True", Roles)
        Assert.Contains("IsInRole(Admin|ann-own)=True", Roles)
        Assert.Contains("IsInRole(Admin)=False", Roles)
        Assert.Contains("RequireRole(Admin)=You must belong to the ""Admin"" role to access this resource.", Roles)
        Assert.Contains("IsInRole(*)=True", Roles)
        ' RolesAsked counts the comma-separated roles in ask, so one role is counted here.
        Assert.Contains("RolesAsked=1", Browser.Get("SecurityProbe.aspx?action=roles&ask=Editor"))
        Browser.Get("SecurityProbe.aspx?action=signout")
        ' After signing out, even "*" is refused.
        Assert.Contains("IsInRole(*)=False", Browser.Get("SecurityProbe.aspx?action=roles&ask=*"))
    End Sub

    <Fact>
    Public Sub PasswordHashIsMd5InHex()
        ' The expected value is the MD5 digest of the input, written as 32 upper-case hex digits.
        Assert.Equal("5F9706BFAF87B74CDA08AE7B830DC6D0", Pivot.Security.HashPasswordForStoringInConfigFile("password"))
    End Sub

    ''' <summary>
    ''' A scripted host. The prompts return the preset names and save answer, and Commits counts
    ''' each CommitAllChanges call.
    ''' </summary>
    Private Class Host
        Implements Pivot.Desktop.IFileDocumentHost
        Public Answer As Pivot.Desktop.IFileDocumentHost.SaveResponse
        Public OpenName As String = "", SaveName As String = ""
        Public Commits As Integer

        Public Sub CommitAllChanges() Implements Pivot.Desktop.IFileDocumentHost.CommitAllChanges
            Commits += 1
        End Sub

        Public Function PromptForOpenFilename() As String Implements Pivot.Desktop.IFileDocumentHost.PromptForOpenFilename
            Return OpenName
        End Function

        Public Function PromptForSaveFilename() As String Implements Pivot.Desktop.IFileDocumentHost.PromptForSaveFilename
            Return SaveName
        End Function

        Public Function PromptChooseToSaveDocument(ByVal CurrentFilename As String) As Pivot.Desktop.IFileDocumentHost.SaveResponse Implements Pivot.Desktop.IFileDocumentHost.PromptChooseToSaveDocument
            Return Answer
        End Function
    End Class

    <Fact>
    Public Sub FileDocumentRunsItsDelegatesAndAsksBeforeLosingChanges()
        Dim Steps As New List(Of String)
        ' SaveName is preset, so the first Save, made while there is no filename yet, takes its
        ' name from the save prompt.
        Dim Prompts As New Host With {.SaveName = "/data/plate1.rest"}
        Dim File As New Pivot.Desktop.FileDocument(Prompts, Sub() Steps.Add("new"), Sub(Name) Steps.Add("open " & Name), Sub(Name) Steps.Add("save " & Name))
        Assert.Equal("Untitled Document", File.DisplayFilename)
        File.Save()
        ' DisplayFilename drops the folder and the extension.
        Assert.Equal("plate1", File.DisplayFilename)
        File.NeedsSave = True
        Prompts.Answer = Pivot.Desktop.IFileDocumentHost.SaveResponse.Cancel
        ' A Cancel answer to the save prompt stops NewFile with a CancelException, which is a
        ' RecoverableException. No "new" step is recorded.
        Assert.IsAssignableFrom(Of Pivot.RecoverableException)(Assert.Throws(Of Pivot.Desktop.CancelException)(Sub() File.NewFile()))
        Prompts.Answer = Pivot.Desktop.IFileDocumentHost.SaveResponse.SaveAndContinue
        ' SaveAndContinue saves to the current name before quitting, which adds the second "save"
        ' step. Afterwards, Quit has cleared the filename and the changed flag.
        File.Quit()
        Assert.Equal("", File.Filename)
        Assert.False(File.NeedsSave)
        ' An empty name from the open prompt cancels Open.
        Assert.Throws(Of Pivot.Desktop.CancelException)(Sub() File.Open())
        Prompts.OpenName = "/data/plate2.rest"
        File.Open()
        ' The steps are: Save, the save made during Quit, the "new" step recorded during Quit, and
        ' then the second Open. The failed NewFile and the first Open add no steps.
        Assert.Equal(New String() {"save /data/plate1.rest", "save /data/plate1.rest", "new", "open /data/plate2.rest"}, Steps.ToArray())
        ' The host is expected to have been asked to commit four times across these calls.
        Assert.Equal(4, Prompts.Commits)
    End Sub

End Class
