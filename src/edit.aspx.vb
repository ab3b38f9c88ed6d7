' Lets a security administrator edit one account type's name and lookup image. Page_Load fills the
' form from session values that must already be set: the account type, its current image file
' name, and the Managed and PassiveNode flags. It also locks parts of the form based on those
' flags. SaveButton_Click rejects the post if any upload is invalid; otherwise it passes each
' uploaded file's bytes to UpdateAccountType, mirrors the image to the mobile folder and deletes
' the replaced image. With no upload it updates only the name. RadUpload1_FileExists saves a
' clashing upload under a numbered name instead of overwriting.
Imports Passwordstate.Common
Imports Passwordstate.SecurityAdmin
Imports Passwordstate.AccountType
Imports System.IO
Imports Telerik.Web.UI

Partial Class admin_customimages_edit
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Filling the form only on the first request keeps the user's edits from being reset from
        ' session on postback.
        If Page.IsPostBack = False Then

            QuerySessionStatus(Page.Request.Url.AbsolutePath)

            litHead.Text = Environment.NewLine + ReturnCSSStyling()

            ' Passing True to Redirect ends the response, so nothing below runs for users without
            ' this role.
            If QueryIfSecurityAdminRole("PS Images and Account Types") = False Then
                Response.Redirect("/error/nonsecurityadmin.aspx", True)
            End If

            ' This holds the image name as it was at load time; SaveButton_Click compares it with
            ' the uploaded name to decide whether the old image must be deleted.
            OriginalImageFileName.Text = Session("ImageFileName")
            AccountType.Text = Session("AccountType")

            ' A disabled text box stops users of managed account types from changing the name.
            If Session("Managed") = True Then
                AccountType.Enabled = False
                AccountType.ToolTip = "You cannot Modify Account Types which are used for the Password Reset feature in Passwordstate."
            End If

            ' Disabling the button alone is not enough, so its client-side click script is also
            ' cleared to block saving on a passive node.
            If Session("PassiveNode") = True Then
                SaveButton.Enabled = False
                SaveButton.OnClientClick = Nothing
                SaveButton.CssClass = "stLink2_Disabled"
            End If

        End If

    End Sub

    Protected Sub SaveButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveButton.Click

        Dim imageFolder As String = ""
        Dim uploadedFileName As String = ""

        ' If any file is rejected, nothing is saved and no image is touched, even for valid files
        ' in the same post.
        If RadUpload1.InvalidFiles.Count > 0 Then
            labelNoInvalidResults1.Visible = False
            repeaterInvalidResults1.Visible = True
            repeaterInvalidResults1.DataSource = RadUpload1.InvalidFiles
            repeaterInvalidResults1.DataBind()
        Else

            If RadUpload1.UploadedFiles.Count > 0 Then
                repeaterResults.DataSource = RadUpload1.UploadedFiles
                repeaterResults.DataBind()

                Dim uploadedFile As Telerik.Web.UI.UploadedFile
                For Each uploadedFile In RadUpload1.UploadedFiles
                    imageFolder = Server.MapPath("~/images/lookupimages/")
                    uploadedFileName = uploadedFile.GetName

                    ' Need to retrieve byte data regardless of what the user is doing, ie updating the image file or not
                    Dim existingFileName As String = Server.MapPath("~/images/lookupimages/" + uploadedFileName)
                    Dim dataFile As Byte() = Nothing
                    ' dataFile stays Nothing when the image folder has no file of that name.
                    If IO.File.Exists(existingFileName) Then
                        dataFile = IO.File.ReadAllBytes(existingFileName)
                    End If

                    UpdateAccountType(Session("AccountTypeID"), AccountType.Text, OriginalImageFileName.Text, uploadedFileName, dataFile)

                    dataFile = Nothing

                    ' And also copy the file to the mobile images folder
                    Dim mobileImageFolder As String = Server.MapPath("~/mobile/images/lookupimages/")
                    ' Overwrite is True, so re-uploading the same name replaces the mobile copy.
                    File.Copy(imageFolder + "\" + uploadedFileName, mobileImageFolder + "\" + uploadedFileName, True)

                    ' For example, if the original is a.png and the upload is b.png, a.png is
                    ' removed from both folders; re-uploading a.png deletes nothing.
                    If OriginalImageFileName.Text <> uploadedFileName Then

                        Dim replacedFileName As String = Path.GetFileName(OriginalImageFileName.Text)

                        ' Path.GetFileName drops any folder part of the stored name; an empty name
                        ' skips deletion.
                        If replacedFileName <> "" AndAlso File.Exists(HttpContext.Current.Server.MapPath("/images/lookupimages/" + replacedFileName)) Then
                            File.Delete(HttpContext.Current.Server.MapPath("/images/lookupimages/" + replacedFileName))
                        End If

                        If replacedFileName <> "" AndAlso File.Exists(HttpContext.Current.Server.MapPath("/mobile/images/lookupimages/" + replacedFileName)) Then
                            File.Delete(HttpContext.Current.Server.MapPath("/mobile/images/lookupimages/" + replacedFileName))
                        End If

                    End If


                Next
            Else
                ' In this instance, they may only be updating the account type name, so only update the database 
                UpdateAccountType(Session("AccountTypeID"), AccountType.Text, OriginalImageFileName.Text, OriginalImageFileName.Text, Nothing)
            End If

        End If

        ' Both the success path and the invalid-file path reach this redirect.
        Response.Redirect("default.aspx")

    End Sub

    Protected Sub RadUpload1_FileExists(sender As Object, e As Telerik.Web.UI.Upload.UploadedFileEventArgs) Handles RadUpload1.FileExists
        Dim i As Integer = 1
        Dim uploadedFile As UploadedFile = e.UploadedFile
        Dim alternativePathOnServer As String
        Dim targetFolder As String = Server.MapPath(RadUpload1.TargetFolder)
        ' Numbering starts at 1 within the upload control's target folder.
        alternativePathOnServer = Path.Combine(targetFolder, uploadedFile.GetNameWithoutExtension() & i.ToString() & uploadedFile.GetExtension())

        While (File.Exists(alternativePathOnServer))
            ' For "logo.png" the names tried are "logo1.png", "logo2.png" and so on until one is free.
            i += 1
            alternativePathOnServer = Path.Combine(targetFolder, uploadedFile.GetNameWithoutExtension() & i.ToString() & uploadedFile.GetExtension())
        End While
        uploadedFile.SaveAs(alternativePathOnServer)
    End Sub

    Protected Sub CancelButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        ' Leaves without saving; nothing in session or on disk changes.
        Response.Redirect("default.aspx")
    End Sub

End Class
