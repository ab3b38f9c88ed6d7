''' <summary>
''' Drives the edit page's save and cancel postbacks, then reads the database and both image folders
''' directly to see what was kept. Each test adds its own account type through AddAccountType, which
''' writes OldImage into the table and into both lookup folders, so a kept image can be told apart
''' from a replaced one. The constructor runs before each test: it inserts the saver role and signs
''' in a client. That client's session is what OpenEdit fills before each postback.
''' </summary>
<Collection("Site")>
Public Class SaveTests

    ''' <summary>
    ''' These bytes are written everywhere by AddAccountType. The replacement images in the tests
    ''' differ only in their last byte, so equality shows which image is stored.
    ''' </summary>
    Private Shared ReadOnly OldImage As Byte() = {137, 80, 78, 71, 1}
    Private ReadOnly site As SiteFixture
    Private ReadOnly client As HttpClient

    Public Sub New(ByVal site As SiteFixture)
        Me.site = site
        site.Query("INSERT INTO SecurityAdminRoles VALUES (@p0, @p1)", "saver", "PS Images and Account Types")
        client = site.SignIn("saver")
    End Sub

    ''' <summary>Adds an account type whose image is in both image folders; returns its ID.</summary>
    Private Function AddAccountType(ByVal name As String, ByVal image As String) As Long
        For Each folder As String In Folders()
            File.WriteAllBytes(Path.Combine(folder, image), OldImage)
        Next
        ' The INSERT gives no result set, so ExecuteScalar returns the SELECT's value. That value
        ' is the row ID of the new row, a 64-bit integer that fits Long.
        Return site.Query("INSERT INTO AccountTypes (AccountType, ImageFileName, ImageData) VALUES (@p0, @p1, @p2); SELECT last_insert_rowid()", name, image, OldImage)
    End Function

    Private Function Folders() As String()
        Return {Path.Combine(site.Site, "images", "lookupimages"), Path.Combine(site.Site, "mobile", "images", "lookupimages")}
    End Function

    Private Function Stored(ByVal id As Long, ByVal column As String) As Object
        ' The column name is joined into the SQL text; the tests pass only fixed column names.
        Return site.Query("SELECT " & column & " FROM AccountTypes WHERE AccountTypeID = @p0", id)
    End Function

    Private Sub AssertBackToTheList(ByVal response As HttpResponseMessage)
        Assert.Equal("/admin/customimages/default.aspx", response.RequestMessage.RequestUri.AbsolutePath)
    End Sub

    <Fact>
    Public Sub SaveWithANewNameKeepsTheImage()
        Dim id As Long = AddAccountType("Switches", "switch.png")
        AssertBackToTheList(SiteFixture.PostBack(client, SiteFixture.OpenEdit(client, "Switches"), "SaveButton", "Network Switches"))
        Assert.Equal("Network Switches", Stored(id, "AccountType"))
        Assert.Equal("switch.png", Stored(id, "ImageFileName"))
        ' The blob comes back as a byte array, which Assert.Equal compares item by item against
        ' OldImage.
        Assert.Equal(OldImage, Stored(id, "ImageData"))
    End Sub

    <Fact>
    Public Sub SaveWithANewImageStoresItAndReplacesTheOldOne()
        Dim id As Long = AddAccountType("Firewalls", "firewall-old.png")
        Dim image As Byte() = {137, 80, 78, 71, 2}
        ' The new file name differs from firewall-old.png. The asserts below expect the new file
        ' in both folders and the old file gone from both.
        AssertBackToTheList(SiteFixture.PostBack(client, SiteFixture.OpenEdit(client, "Firewalls"), "SaveButton", "Firewalls", "firewall.png", image))
        Assert.Equal("firewall.png", Stored(id, "ImageFileName"))
        Assert.Equal(image, Stored(id, "ImageData"))
        For Each folder As String In Folders()
            Assert.Equal(image, File.ReadAllBytes(Path.Combine(folder, "firewall.png")))
            Assert.False(File.Exists(Path.Combine(folder, "firewall-old.png")))
        Next

        ' The same name again overwrites the image and deletes nothing.
        image = {137, 80, 78, 71, 3}
        AssertBackToTheList(SiteFixture.PostBack(client, SiteFixture.OpenEdit(client, "Firewalls"), "SaveButton", "Firewalls", "firewall.png", image))
        Assert.Equal(image, Stored(id, "ImageData"))
        For Each folder As String In Folders()
            Assert.Equal(image, File.ReadAllBytes(Path.Combine(folder, "firewall.png")))
        Next
    End Sub

    <Fact>
    Public Sub SaveWithAnotherFileTypeSavesNothing()
        Dim id As Long = AddAccountType("Printers", "printer.png")
        ' A .txt file is expected to be turned away. The page still returns to the list, but
        ' neither the new name nor the file is stored, and the old image stays.
        AssertBackToTheList(SiteFixture.PostBack(client, SiteFixture.OpenEdit(client, "Printers"), "SaveButton", "Renamed Printers", "notes.txt", {1, 2}))
        Assert.Equal("Printers", Stored(id, "AccountType"))
        Assert.Equal("printer.png", Stored(id, "ImageFileName"))
        For Each folder As String In Folders()
            Assert.False(File.Exists(Path.Combine(folder, "notes.txt")))
            Assert.True(File.Exists(Path.Combine(folder, "printer.png")))
        Next
    End Sub

    <Fact>
    Public Sub CancelSavesNothing()
        Dim id As Long = AddAccountType("Scanners", "scanner.png")
        ' The name is changed in the form, but the postback targets CancelButton, so the stored
        ' name must stay unchanged.
        AssertBackToTheList(SiteFixture.PostBack(client, SiteFixture.OpenEdit(client, "Scanners"), "CancelButton", "Renamed Scanners"))
        Assert.Equal("Scanners", Stored(id, "AccountType"))
    End Sub

End Class
