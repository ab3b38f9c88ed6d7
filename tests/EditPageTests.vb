''' <summary>
''' Checks the edit page's access rules end to end against the shared running site. A client without
''' a session is sent to the sign-in and brought back, a holder of the image role sees the full
''' form, and a user with another role lands on the error page from both the edit and the list page.
''' The three test classes in the Site collection share one SiteFixture and one database. Each test
''' therefore inserts its role under its own user ID so that rows from other tests do not interfere.
''' </summary>
<Collection("Site")>
Public Class EditPageTests

    Private ReadOnly site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.site = site
    End Sub

    <Fact>
    Public Sub WithoutSessionGoesToSignInAndComesBack()
        Dim client As HttpClient = site.NewClient()
        Dim signIn As HttpResponseMessage = client.GetAsync("/admin/customimages/edit.aspx").Result
        ' HttpClient follows redirects, so RequestMessage.RequestUri is the final address after
        ' the redirect chain.
        Assert.Equal("/logon.aspx", signIn.RequestMessage.RequestUri.AbsolutePath)
        ' The role has to exist before the post below. Signing in redirects straight to edit.aspx,
        ' and that page checks the role on arrival.
        site.Query("INSERT INTO SecurityAdminRoles VALUES (@p0, @p1)", "returning", "PS Images and Account Types")
        Dim back As HttpResponseMessage = client.PostAsync(signIn.RequestMessage.RequestUri, New FormUrlEncodedContent({New KeyValuePair(Of String, String)("UserID", "returning")})).Result
        Assert.Equal("/admin/customimages/edit.aspx", back.RequestMessage.RequestUri.AbsolutePath)
        Assert.Contains("name=""AccountType""", SiteFixture.Html(back))
    End Sub

    <Fact>
    Public Sub SecurityAdministratorGetsTheEditForm()
        site.Query("INSERT INTO SecurityAdminRoles VALUES (@p0, @p1)", "admin", "PS Images and Account Types")
        Dim html As String = SiteFixture.Html(site.SignIn("admin").GetAsync("/admin/customimages/edit.aspx").Result)
        Assert.Contains("name=""AccountType""", html)
        Assert.Contains("<input type=""file"" name=""RadUpload1""", html)
        ' ASP.NET writes the apostrophes in link button hrefs as &#39;, so the test matches the
        ' encoded form.
        Assert.Contains("__doPostBack(&#39;SaveButton&#39;", html)
        Assert.Contains("__doPostBack(&#39;CancelButton&#39;", html)
        Assert.Contains("<style type=""text/css"">", html)
    End Sub

    <Fact>
    Public Sub UserWithoutTheRoleSeesTheErrorPage()
        site.Query("INSERT INTO SecurityAdminRoles VALUES (@p0, @p1)", "other", "Another Role")
        Dim client As HttpClient = site.SignIn("other")
        For Each page As String In {"/admin/customimages/edit.aspx", "/admin/customimages/default.aspx"}
            Dim response As HttpResponseMessage = client.GetAsync(page).Result
            Assert.Equal("/error/nonsecurityadmin.aspx", response.RequestMessage.RequestUri.AbsolutePath)
            Assert.Contains("it needs a security administrator role", SiteFixture.Html(response))
        Next
    End Sub

End Class
