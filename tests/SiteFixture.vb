Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

''' <summary>
''' Runs the README's start script on a free loopback port against a scratch copy of the site, and
''' drives its pages as a browser does.
''' </summary>
Public Class SiteFixture
    Implements IDisposable

    ''' <summary>
    ''' A fresh GUID per fixture keeps the passive-node fixture's folder apart from the shared one.
    ''' start.sh receives this path as SITE.
    ''' </summary>
    Public ReadOnly Site As String = Path.Combine(Path.GetTempPath(), "site-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly BaseAddress As Uri
    Private ReadOnly host As Process

    Public Sub New()
        Me.New(False)
    End Sub

    ''' <summary>passiveNode: the site's PassiveNode setting is on.</summary>
    Friend Sub New(ByVal passiveNode As Boolean)
        ' Walks four levels up from the test output folder to the folder that holds src and
        ' start.sh.
        Dim root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
        ' Binding to port 0 lets the system pick a free port. The listener is stopped again so
        ' that the site can bind the same port.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        BaseAddress = New Uri("http://127.0.0.1:" & port)
        Directory.CreateDirectory(Site)
        If passiveNode Then
            ' The text replaced must match exactly key="PassiveNode" value="false". If the source
            ' web.config is written differently, the copy is left unchanged.
            File.WriteAllText(Path.Combine(Site, "web.config"), File.ReadAllText(Path.Combine(root, "src", "web.config")).Replace("key=""PassiveNode"" value=""false""", "key=""PassiveNode"" value=""true"""))
        End If
        Dim start As New ProcessStartInfo("bash", Path.Combine(root, "start.sh")) With {.UseShellExecute = False}
        start.EnvironmentVariables("SITE") = Site
        start.EnvironmentVariables("PORT") = port.ToString()
        host = Process.Start(start)
        Using client As New HttpClient()
            For attempt As Integer = 1 To 300
                Try
                    If client.GetAsync(New Uri(BaseAddress, "/logon.aspx")).Result.IsSuccessStatusCode Then Return
                Catch ex As AggregateException
                End Try
                Threading.Thread.Sleep(500)
            Next
        End Using
        ' On timeout, the host is killed and the scratch folder deleted before the exception is
        ' thrown.
        Dispose()
        Throw New TimeoutException("The site did not start.")
    End Sub

    ''' <summary>Runs sql on the site's database with @p0, @p1... set to values; returns the first value.</summary>
    Public Function Query(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        ' Opens the same app.db file the running site uses, so rows inserted here are visible to
        ' its pages at once.
        Using connection As New SqliteConnection("Data Source=" & Path.Combine(Site, "App_Data", "app.db"))
            connection.Open()
            Using command As New SqliteCommand(sql, connection)
                For i As Integer = 0 To values.Length - 1
                    command.Parameters.AddWithValue("@p" & i, values(i))
                Next
                ' ExecuteScalar returns the first column of the first row, or Nothing when the
                ' statement yields no rows, as a plain INSERT does.
                Return command.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>A client that keeps its session cookie and follows redirects.</summary>
    Public Function NewClient() As HttpClient
        ' Each client gets its own CookieContainer, so sessions are never shared between users.
        ' The default handler follows redirects.
        Return New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()}) With {.BaseAddress = BaseAddress}
    End Function

    ''' <summary>A client signed in through the sign-in stand-in.</summary>
    Public Function SignIn(ByVal userID As String) As HttpClient
        Dim client As HttpClient = NewClient()
        ' Wait makes sure the session cookie is set before the client is returned. The response
        ' itself is discarded, and nothing checks that the sign-in succeeded.
        client.PostAsync("/logon.aspx", New FormUrlEncodedContent({New KeyValuePair(Of String, String)("UserID", userID)})).Wait()
        Return client
    End Function

    ''' <summary>Posts the page back as a browser does when the control eventTarget is clicked.</summary>
    Public Shared Function PostBack(ByVal client As HttpClient, ByVal page As HttpResponseMessage, ByVal eventTarget As String,
                                   Optional ByVal accountType As String = Nothing, Optional ByVal fileName As String = Nothing, Optional ByVal fileBytes As Byte() = Nothing) As HttpResponseMessage
        Dim form As New MultipartFormDataContent()
        ' Copies __VIEWSTATE and __EVENTVALIDATION from the hidden inputs, which ASP.NET writes
        ' with name, then id, then value. The page needs both to restore its state and to accept
        ' the posted event.
        For Each field As Match In Regex.Matches(Html(page), "name=""(__VIEWSTATE|__EVENTVALIDATION)"" id=""\w+"" value=""([^""]*)""")
            form.Add(New StringContent(field.Groups(2).Value), field.Groups(1).Value)
        Next
        ' __EVENTTARGET names the control whose event fires, as the browser's __doPostBack would
        ' set it.
        form.Add(New StringContent(eventTarget), "__EVENTTARGET")
        form.Add(New StringContent(""), "__EVENTARGUMENT")
        If accountType IsNot Nothing Then form.Add(New StringContent(accountType), "AccountType")
        If fileName IsNot Nothing Then
            Dim file As New ByteArrayContent(fileBytes)
            file.Headers.ContentType = New Headers.MediaTypeHeaderValue("application/octet-stream")
            ' The part is named RadUpload1, the name the upload control reads from Request.Files.
            ' fileBytes must be given along with fileName, because ByteArrayContent throws
            ' ArgumentNullException on Nothing.
            form.Add(file, "RadUpload1", fileName)
        End If
        ' Posts to the page's final address, after any redirects that led to it.
        Return client.PostAsync(page.RequestMessage.RequestUri, form).Result
    End Function

    ''' <summary>Opens the list and chooses the account type named accountType, as a user clicks it.</summary>
    Public Shared Function OpenEdit(ByVal client As HttpClient, ByVal accountType As String) As HttpResponseMessage
        Dim list As HttpResponseMessage = client.GetAsync("/admin/customimages/default.aspx").Result
        ' Captures the link button's target from its href just before the visible name.
        ' Regex.Escape makes the name match literally, spaces and all.
        Dim link As Match = Regex.Match(Html(list), "__doPostBack\(&#39;([^&]+)&#39;,&#39;&#39;\)"">" & Regex.Escape(accountType) & "</a>")
        Assert.True(link.Success, accountType & " is not in the list")
        Return PostBack(client, list, link.Groups(1).Value)
    End Function

    Public Shared Function Html(ByVal response As HttpResponseMessage) As String
        Return response.Content.ReadAsStringAsync().Result
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The kill command sends the default signal to the bash process started above. WaitForExit
        ' then waits up to 20 seconds for it to end.
        Process.Start("kill", host.Id.ToString()).WaitForExit()
        host.WaitForExit(20000)
        If Directory.Exists(Site) Then Directory.Delete(Site, True)
    End Sub

End Class

''' <summary>
''' xUnit creates one SiteFixture for all classes marked Collection("Site") and disposes it after
''' the last of them. Tests in one collection do not run in parallel.
''' </summary>
<CollectionDefinition("Site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of SiteFixture)
End Class
