Imports System.Text.RegularExpressions

<Collection("Site")>
Public Class ListPageTests

    Private ReadOnly site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.site = site
    End Sub

    <Fact>
    Public Sub ChoosingAnAccountTypeOpensItInTheEditPage()
        site.Query("INSERT INTO SecurityAdminRoles VALUES (@p0, @p1)", "lister", "PS Images and Account Types")
        ' One row has Managed 0 and one has Managed 1. The asserts below show that this column
        ' decides whether the edit page disables the name box.
        site.Query("INSERT INTO AccountTypes (AccountType, ImageFileName, Managed) VALUES (@p0, @p1, 0), (@p2, @p3, 1)", "Routers", "router.png", "Reset Accounts", "reset.png")
        Dim client As HttpClient = site.SignIn("lister")
        Dim list As String = SiteFixture.Html(client.GetAsync("/admin/customimages/default.aspx").Result)
        ' The image path is relative from admin/customimages to images/lookupimages.
        Assert.Contains("<img src=""../../images/lookupimages/router.png"" />", list)

        Dim edit As HttpResponseMessage = SiteFixture.OpenEdit(client, "Routers")
        Assert.Equal("/admin/customimages/edit.aspx", edit.RequestMessage.RequestUri.AbsolutePath)
        ' The regex captures the whole input tag, so the asserts hold whatever order the
        ' attributes are written in.
        Dim box As String = Regex.Match(SiteFixture.Html(edit), "<input[^>]*name=""AccountType""[^>]*>").Value
        Assert.Contains("value=""Routers""", box)
        Assert.DoesNotContain("disabled", box)

        box = Regex.Match(SiteFixture.Html(SiteFixture.OpenEdit(client, "Reset Accounts")), "<input[^>]*name=""AccountType""[^>]*>").Value
        Assert.Contains("value=""Reset Accounts""", box)
        Assert.Contains("disabled=""disabled""", box)
        Assert.Contains("title=""You cannot Modify Account Types which are used for the Password Reset feature", box)
    End Sub

    <Fact>
    Public Sub OnAPassiveNodeSaveIsDisabled()
        ' PassiveNode comes from the web.config copied into the site folder. The setting therefore
        ' needs a fixture of its own, with its own process, port and database. Using disposes it,
        ' which stops that process and deletes its folder.
        Using passive As New SiteFixture(passiveNode:=True)
            passive.Query("INSERT INTO SecurityAdminRoles VALUES (@p0, @p1)", "passive", "PS Images and Account Types")
            Dim html As String = SiteFixture.Html(passive.SignIn("passive").GetAsync("/admin/customimages/edit.aspx").Result)
            ' The \b lets other classes come before stLink2_Disabled in the attribute, while still
            ' requiring that class to be present as a whole word.
            Assert.Matches("<a id=""SaveButton"" class=""[^""]*\bstLink2_Disabled"">Save</a>", html)
        End Using
    End Sub

End Class
