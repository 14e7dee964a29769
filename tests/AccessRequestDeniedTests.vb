' Drives the started site over HTTP as a browser does (README: bash start.sh first).
Public Class AccessRequestDeniedTests

    Const Site As String = "http://127.0.0.1:8080"
    Const Page As String = Site & "/passwords/shared/accessrequestdenied.aspx?AccessRequestID="
    ''' <summary>
    ''' Climbs four folders up from the test output folder, to the folder that holds both src and
    ''' .run.
    ''' </summary>
    Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", ".."))
    ''' <summary>
    ''' Takes every add element in web.config, from appSettings and connectionStrings alike; lookups
    ''' pick one by its name or key attribute.
    ''' </summary>
    Shared ReadOnly Settings As XElement() = XDocument.Load(Path.Combine(Root, "src", "web.config")).Descendants("add").ToArray()
    Shared ReadOnly Database As String = Settings.First(Function(a) a.@name = "Database").@connectionString

    Private Shared Function Browser(ByVal signedIn As Boolean) As HttpClient
        ' Redirects are not followed, so a test can see a 302 itself; the cookie container keeps
        ' the sign-in cookie for later requests.
        Dim client As New HttpClient(New HttpClientHandler() With {.AllowAutoRedirect = False, .CookieContainer = New CookieContainer()})
        ' Only the cookie set by the sign-in handler matters, so its redirect response is thrown
        ' away.
        If signedIn Then client.GetAsync(Site & "/signin.ashx?UserName=approver").Result.Dispose()
        Return client
    End Function

    ''' <summary>
    ''' ODBC binds ? placeholders by position, so parameter names are left empty and values must be
    ''' passed in the order of their placeholders.
    ''' </summary>
    Private Shared Function Sql(ByVal text As String, ParamArray values() As Object) As Object
        Using conn As New OdbcConnection(Database)
            conn.Open()
            Dim cmd As New OdbcCommand(text, conn)
            For Each value In values
                cmd.Parameters.AddWithValue("", value)
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Shared Function Mails() As String()
        ' Reads every .eml file in .run/mail; files pile up across runs, so callers filter by
        ' address or compare counts.
        Return Directory.GetFiles(Path.Combine(Root, ".run", "mail"), "*.eml").Select(Function(f) File.ReadAllText(f)).ToArray()
    End Function

    ' Opens the page signed in, types the reason and presses Save; returns the response.
    Private Shared Function Deny(ByVal accessRequestID As Integer, ByVal reason As String) As String
        Dim client As HttpClient = Browser(True)
        Dim html As String = client.GetStringAsync(Page & accessRequestID).Result
        Dim form As New Dictionary(Of String, String)
        ' Copies the hidden fields of the page, such as view state, so the server accepts the
        ' post. The pattern needs the attributes in the order type, name, id, value.
        For Each field As Match In Regex.Matches(html, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]+"" value=""([^""]*)""")
            form(field.Groups(1).Value) = field.Groups(2).Value
        Next
        ' Naming CloseButton as the event target makes the post act as a press of Save.
        form("__EVENTTARGET") = "CloseButton"
        form("AccessDeniedNotes") = reason
        Return client.PostAsync(Page & accessRequestID, New FormUrlEncodedContent(form)).Result.Content.ReadAsStringAsync().Result
    End Function

    <Fact>
    Public Sub SignedInVisitorGetsThePageWithTheSiteStylingAndReasonBox()
        Dim styling As String = Settings.First(Function(a) a.@key = "CSSStyling").@value
        Dim response As HttpResponseMessage = Browser(True).GetAsync(Page & "1").Result
        Dim html As String = response.Content.ReadAsStringAsync().Result

        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Assert.Contains("<style type=""text/css"">" & styling & "</style>", html)
        Assert.Contains("<textarea cols=""20"" rows=""3"" name=""AccessDeniedNotes""", html)
    End Sub

    <Fact>
    Public Sub VisitorNotSignedInIsSentToSignIn()
        Dim response As HttpResponseMessage = Browser(False).GetAsync(Page & "1").Result

        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        ' ReturnUrl holds only the path, without the query string, and UrlEncode writes "/" as
        ' lowercase %2f.
        Assert.Equal("/signin.ashx?ReturnUrl=%2fpasswords%2fshared%2faccessrequestdenied.aspx", response.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub SaveDeletesTheRequestAndEmailsTheReasonToTheRequester()
        ' Random addresses let the mail search match only this run's messages.
        Dim requester As String = Guid.NewGuid().ToString("N") & "@example.com"
        Dim other As String = Guid.NewGuid().ToString("N") & "@example.com"
        Dim listID = Sql("INSERT INTO PasswordLists (PasswordList) VALUES ('Network Devices') RETURNING PasswordListID")
        Dim requestID = Sql("INSERT INTO AccessRequests (PasswordListID, EmailAddress) VALUES (?, ?) RETURNING AccessRequestID", listID, requester)
        ' A second request on the same list must survive, which shows the delete goes by request
        ' ID.
        Sql("INSERT INTO AccessRequests (PasswordListID, EmailAddress) VALUES (?, ?)", listID, other)

        Assert.Contains("Close_Window('');", Deny(requestID, "Not needed for your role."))

        Assert.Equal(0L, Sql("SELECT COUNT(*) FROM AccessRequests WHERE AccessRequestID = ?", requestID))
        Assert.Equal(1L, Sql("SELECT COUNT(*) FROM AccessRequests WHERE EmailAddress = ?", other))
        Dim sent As String() = {}
        ' Polls up to 50 times at 100 ms, about 5 seconds, because the mail file may appear some
        ' time after the response.
        For i = 1 To 50
            sent = Mails().Where(Function(m) m.Contains("To: " & requester)).ToArray()
            If sent.Length > 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Single(sent)
        Assert.Contains("'Network Devices' has been denied", sent(0))
        Assert.Contains("Reason: Not needed for your role.", sent(0))
        Assert.DoesNotContain(Mails(), Function(m) m.Contains(other))
    End Sub

    <Fact>
    Public Sub UnknownRequestDeletesNothingAndSendsNoMail()
        Dim requests = Sql("SELECT COUNT(*) FROM AccessRequests")
        Dim mailCount As Integer = Mails().Length

        ' ID 0 relies on no request having that ID.
        Assert.Contains("Close_Window('');", Deny(0, "No such request."))
        ' A missing mail can't be polled for, so the test waits a fixed second before counting.
        Threading.Thread.Sleep(1000)

        Assert.Equal(requests, Sql("SELECT COUNT(*) FROM AccessRequests"))
        Assert.Equal(mailCount, Mails().Length)
    End Sub

End Class
