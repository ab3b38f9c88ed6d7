' Stand-in for the commercial Telerik.Web.UI controls, which no package registry serves: only what the
' edit page uses, built as assembly Telerik.Web.UI.
Namespace Telerik.Web.UI

    ''' <summary>
    ''' Telerik's ControlObjectsVisibility has further members for the upload's buttons and check
    ''' boxes; this stub defines only None.
    ''' </summary>
    Public Enum ControlObjectsVisibility
        None
    End Enum

    ''' <summary>A plain control: the page gives it its render method.</summary>
    Public Class RadCodeBlock
        Inherits Control
    End Class

    ''' <summary>The ASP.NET AJAX script manager, whose client library calls the page's pageLoad().</summary>
    Public Class RadScriptManager
        Inherits ScriptManager
    End Class

    ''' <summary>A file posted to a RadUpload.</summary>
    Public Class UploadedFile

        Private ReadOnly postedFile As HttpPostedFile

        Public Sub New(ByVal file As HttpPostedFile)
            postedFile = file
        End Sub

        Public ReadOnly Property FileName() As String
            Get
                Return postedFile.FileName
            End Get
        End Property

        Public ReadOnly Property ContentLength() As Integer
            Get
                Return postedFile.ContentLength
            End Get
        End Property

        Public ReadOnly Property ContentType() As String
            Get
                Return postedFile.ContentType
            End Get
        End Property

        Public Function GetName() As String
            Return Path.GetFileName(FileName.Replace("\", "/"))
        End Function

        Public Function GetNameWithoutExtension() As String
            Return Path.GetFileNameWithoutExtension(GetName())
        End Function

        Public Function GetExtension() As String
            Return Path.GetExtension(GetName())
        End Function

        Public Sub SaveAs(ByVal fileName As String)
            postedFile.SaveAs(fileName)
        End Sub

    End Class

    ''' <summary>
    ''' Renders MaxFileInputsCount file inputs. On postback it sorts the files posted to them into
    ''' InvalidFiles (extension not allowed) and UploadedFiles (saved into TargetFolder).
    ''' </summary>
    Public Class RadUpload
        Inherits Control

        Public Property ControlObjectsVisibility As ControlObjectsVisibility
        Public Property OverwriteExistingFiles As Boolean
        Public Property Skin As String
        Public Property TargetFolder As String
        Public Property AllowedFileExtensions As String() = New String() {}
        Public Property MaxFileInputsCount As Integer = 1
        Public ReadOnly Property UploadedFiles As New List(Of UploadedFile)
        Public ReadOnly Property InvalidFiles As New List(Of UploadedFile)

        Public Event FileExists(ByVal sender As Object, ByVal e As Upload.UploadedFileEventArgs)

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            If Not Page.IsPostBack Then Return
            Dim files As HttpFileCollection = Page.Request.Files
            For i As Integer = 0 To files.Count - 1
                If files.GetKey(i) <> UniqueID OrElse files(i).FileName = "" Then Continue For
                Dim uploaded As New UploadedFile(files(i))
                If Not AllowedFileExtensions.Contains(uploaded.GetExtension(), StringComparer.OrdinalIgnoreCase) Then
                    InvalidFiles.Add(uploaded)
                    Continue For
                End If
                Dim target As String = Path.Combine(Page.Server.MapPath(TargetFolder), uploaded.GetName())
                If File.Exists(target) AndAlso Not OverwriteExistingFiles Then
                    RaiseEvent FileExists(Me, New Upload.UploadedFileEventArgs(uploaded))
                Else
                    uploaded.SaveAs(target)
                End If
                UploadedFiles.Add(uploaded)
            Next
        End Sub

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            Page.Form.Enctype = "multipart/form-data"
        End Sub

        ''' <summary>
        ''' Only bare file inputs are written. Skin and ControlObjectsVisibility are stored but
        ''' never used here, whereas Telerik's RadUpload applies its skin and draws its buttons from
        ''' them.
        ''' </summary>
        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            For i As Integer = 1 To MaxFileInputsCount
                writer.Write("<input type=""file"" name=""" & UniqueID & """ /><br />")
            Next
        End Sub

    End Class

End Namespace

Namespace Telerik.Web.UI.Upload

    Public Class UploadedFileEventArgs
        Inherits EventArgs

        Public Sub New(ByVal file As UploadedFile)
            UploadedFile = file
        End Sub

        Public ReadOnly Property UploadedFile As UploadedFile

    End Class

End Namespace
