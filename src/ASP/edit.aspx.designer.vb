Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    Public Class admin_customimages_edit_aspx
        Inherits Global.admin_customimages_edit
        Implements System.Web.SessionState.IRequiresSessionState

        Private Shared __initialized As Boolean
        Private Shared __fileDependencies As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/customimages/edit.aspx"
            If Not __initialized Then
                Dim dependencies(1) As String
                dependencies(0) = "~/admin/customimages/edit.aspx"
                dependencies(1) = "~/admin/customimages/edit.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        Private Function __BuildControl__control2() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
            Return literal
        End Function

        Private Function __BuildControl__control3() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "~/App_Themes/stylesheet-8000.css"
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            DirectCast(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        Private Function __BuildControl__control4() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "~/App_Themes/Menu.Metro.css"
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            DirectCast(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        Private Function __BuildControl__control5() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/jquery-1.12.4.min.js""></script>" & vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/cs_library-8397.min.js""></script>" & vbCrLf)
            Return literal
        End Function

        Private Function __BuildControl__control6() As HtmlTitle
            Dim title As New HtmlTitle()
            Return title
        End Function

        Private Function __BuildControllitHead() As Literal
            Dim ctrl As New Literal()
            Me.litHead = ctrl
            ctrl.ID = "litHead"
            Return ctrl
        End Function

        Private Function __BuildControlRadCodeBlock1() As Telerik.Web.UI.RadCodeBlock
            Dim ctrl As New Telerik.Web.UI.RadCodeBlock()
            Me.RadCodeBlock1 = ctrl
            ctrl.ID = "RadCodeBlock1"
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderRadCodeBlock1))
            Return ctrl
        End Function

        Private Sub __RenderRadCodeBlock1(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            writer.Write(vbCrLf & "<script type=""text/javascript"">" & vbCrLf & "    function pageLoad() {" & vbCrLf & "        //Give the RadComboBox focus - we need a delay for IE8 - seems to be a known issue" & vbCrLf & "        setTimeout(function () {" & vbCrLf & "            document.getElementById('")
            writer.Write(Me.AccountType.ClientID)
            writer.Write("').focus();" & vbCrLf & "        }, 500);" & vbCrLf & "    }   " & vbCrLf & "</script>" & vbCrLf)
        End Sub

        Private Function __BuildControlHead1() As HtmlHead
            Dim ctrl As New HtmlHead("head")
            Me.Head1 = ctrl
            ctrl.ID = "Head1"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(__BuildControl__control3())
            parser.AddParsedSubObject(__BuildControl__control4())
            parser.AddParsedSubObject(__BuildControl__control5())
            parser.AddParsedSubObject(__BuildControl__control6())
            parser.AddParsedSubObject(__BuildControllitHead())
            parser.AddParsedSubObject(__BuildControlRadCodeBlock1())
            Return ctrl
        End Function

        Private Function __BuildControl__control7() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    ")
            Return literal
        End Function

        Private Function __BuildControl__control8() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "    ")
            Return literal
        End Function

        Private Function __BuildControlRadScriptManager1() As Telerik.Web.UI.RadScriptManager
            Dim ctrl As New Telerik.Web.UI.RadScriptManager()
            Me.RadScriptManager1 = ctrl
            ctrl.ID = "RadScriptManager1"
            ctrl.AsyncPostBackTimeout = 3600
            Return ctrl
        End Function

        Private Function __BuildControl__control9() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "     " & vbCrLf & "    <div id=""outerPageContainer"" class=""outerPageContainer"">" & vbCrLf & "        <div id=""innerPageContainer"" class=""innerPageContainer"" style=""overflow: visible;"">" & vbCrLf & "            <div id=""paddingContainer"" class=""paddingContainer"">" & vbCrLf & "         <div class=""title"">")
            Return literal
        End Function

        Private Function __BuildControlImage2() As Image
            Dim ctrl As New Image()
            Me.Image2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Image2"
            ctrl.ImageUrl = "~/images/black-custom-images-16.png"
            ctrl.ImageAlign = ImageAlign.Baseline
            Return ctrl
        End Function

        Private Function __BuildControl__control10() As LiteralControl
            Dim literal As New LiteralControl("&nbsp;Edit Account Type Image</div> " & vbCrLf & "    <div class=""line"" style=""width: 250px;""></div> " & vbCrLf & "    <br />" & vbCrLf & "    To edit the existing Account Type Image, please update the name then click on the 'Save' button. You can also upload a new Image as well, but it is not required." & vbCrLf & "    <br /><br />" & vbCrLf & "    <strong>Please Note:</strong> When uploading new files you must ensure:" & vbCrLf & "    <br /><br />" & vbCrLf & "    &nbsp;&nbsp;&nbsp;1. Images must be of png, gif or jpg format<br />" & vbCrLf & "    &nbsp;&nbsp;&nbsp;2. Images must be 20x20 pixles in size, or less<br />" & vbCrLf & "    &nbsp;&nbsp;&nbsp;3. The file names of the images must be unique.<br /><br />" & vbCrLf & "    <div class=""line"" style=""width: 395px;""></div>" & vbCrLf & vbCrLf & "    <table cellpadding=""5"" cellspacing=""0"">" & vbCrLf & "    <tr>" & vbCrLf & "        <td valign=""top"">" & vbCrLf & "        ")
            Return literal
        End Function

        Private Function __BuildControlLabel2() As Label
            Dim ctrl As New Label()
            Me.Label2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Label2"
            ctrl.Text = "Account Type Name"
            Return ctrl
        End Function

        Private Function __BuildControl__control11() As LiteralControl
            Dim literal As New LiteralControl("<span class=""requiredField"">*</span> " & vbCrLf & "        </td>" & vbCrLf & "        <td valign=""top"">" & vbCrLf & "        ")
            Return literal
        End Function

        Private Function __BuildControlAccountType() As TextBox
            Dim ctrl As New TextBox()
            Me.AccountType = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "AccountType"
            ctrl.Width = New Unit(220.0R, UnitType.Pixel)
            ctrl.MaxLength = 50
            Return ctrl
        End Function

        Private Function __BuildControl__control12() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "        </td>" & vbCrLf & "    </tr>" & vbCrLf & "    <tr>" & vbCrLf & "        <td valign=""top"">" & vbCrLf & "        ")
            Return literal
        End Function

        Private Function __BuildControlLabel1() As Label
            Dim ctrl As New Label()
            Me.Label1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Label1"
            ctrl.Text = "Upload Image"
            Return ctrl
        End Function

        Private Function __BuildControl__control13() As LiteralControl
            Dim literal As New LiteralControl(" " & vbCrLf & "        </td>" & vbCrLf & "        <td valign=""top"">" & vbCrLf & "            ")
            Return literal
        End Function

        Private Function __BuildControlRadUpload1() As Telerik.Web.UI.RadUpload
            Dim ctrl As New Telerik.Web.UI.RadUpload()
            Me.RadUpload1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RadUpload1"
            ctrl.ControlObjectsVisibility = Telerik.Web.UI.ControlObjectsVisibility.None
            ctrl.OverwriteExistingFiles = True
            ctrl.Skin = "Metro"
            ctrl.TargetFolder = "~/images/lookupimages/"
            Dim extensions(3) As String
            extensions(0) = ".png"
            extensions(1) = ".gif"
            extensions(2) = ".jpg"
            extensions(3) = ".jpeg"
            ctrl.AllowedFileExtensions = extensions
            ctrl.MaxFileInputsCount = 1
            Return ctrl
        End Function

        Private Function __BuildControl__control14() As LiteralControl
            Dim literal As New LiteralControl(" " & vbCrLf & "        </td>" & vbCrLf & "    </tr>" & vbCrLf & "    </table>" & vbCrLf & "    <div class=""line"" style=""width: 395px;""></div>" & vbCrLf & "    <div style=""margin-top: 8px; width: 395px; text-align: right;"">" & vbCrLf & "        ")
            Return literal
        End Function

        Private Function __BuildControl__control15() As LiteralControl
            Dim literal As New LiteralControl("Save")
            Return literal
        End Function

        Private Function __BuildControlSaveButton() As LinkButton
            Dim ctrl As New LinkButton()
            Me.SaveButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "SaveButton"
            ctrl.CssClass = "stLink2"
            ctrl.CausesValidation = True
            Dim text As LiteralControl = __BuildControl__control15()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(text)
            Return ctrl
        End Function

        Private Function __BuildControl__control16() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "        ")
            Return literal
        End Function

        Private Function __BuildControl__control17() As LiteralControl
            Dim literal As New LiteralControl("Cancel")
            Return literal
        End Function

        Private Function __BuildControlCancelButton() As LinkButton
            Dim ctrl As New LinkButton()
            Me.CancelButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CancelButton"
            ctrl.CssClass = "stLink2"
            ctrl.CausesValidation = False
            Dim text As LiteralControl = __BuildControl__control17()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(text)
            Return ctrl
        End Function

        Private Function __BuildControl__control18() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "</div>" & vbCrLf & vbCrLf & "        ")
            Return literal
        End Function

        Private Function __BuildControl__control20() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "            <div class=""title"">" & vbCrLf & "                Uploaded files in the target folder:</div>" & vbCrLf & "        ")
            literal.TemplateControl = Me
            Return literal
        End Function

        Private Sub __BuildControl__control19(ByVal container As Control)
            Dim header As LiteralControl = __BuildControl__control20()
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(header)
        End Sub

        Private Function __BuildControl__control22() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(3, 2)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "            ")
            literal.SetStaticString(1, vbCrLf & "            ")
            literal.SetStaticString(2, vbCrLf & "            <br />" & vbCrLf & "        ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control22
            Return literal
        End Function

        Public Sub __DataBind__control22(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(DataBinder.Eval(container.DataItem, "FileName"), Globalization.CultureInfo.CurrentCulture))
            target.SetDataBoundString(1, Convert.ToString(DataBinder.Eval(container.DataItem, "ContentLength").ToString() & " bytes", Globalization.CultureInfo.CurrentCulture))
        End Sub

        Private Sub __BuildControl__control21(ByVal container As Control)
            Dim item As DataBoundLiteralControl = __BuildControl__control22()
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(item)
        End Sub

        Private Function __BuildControlrepeaterResults() As Repeater
            Dim ctrl As New Repeater()
            Me.repeaterResults = ctrl
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control19))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control21))
            ctrl.ID = "repeaterResults"
            ctrl.Visible = False
            Return ctrl
        End Function

        Private Function __BuildControl__control23() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "    ")
            Return literal
        End Function

        Private Function __BuildControl__control24() As LiteralControl
            Dim literal As New LiteralControl("No invalid files")
            Return literal
        End Function

        Private Function __BuildControllabelNoInvalidResults1() As Label
            Dim ctrl As New Label()
            Me.labelNoInvalidResults1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "labelNoInvalidResults1"
            ctrl.Visible = False
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Style", "color: green;")
            Dim text As LiteralControl = __BuildControl__control24()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(text)
            Return ctrl
        End Function

        Private Function __BuildControl__control25() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "    ")
            Return literal
        End Function

        Private Function __BuildControl__control27() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "            Invalid files:<br>" & vbCrLf & "        ")
            literal.TemplateControl = Me
            Return literal
        End Function

        Private Sub __BuildControl__control26(ByVal container As Control)
            Dim header As LiteralControl = __BuildControl__control27()
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(header)
        End Sub

        Private Function __BuildControl__control29() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(4, 3)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "            File:" & vbCrLf & "            ")
            literal.SetStaticString(1, vbCrLf & "            <br />" & vbCrLf & "            File Size:" & vbCrLf & "            ")
            literal.SetStaticString(2, vbCrLf & "            <br />" & vbCrLf & "            Mime-type:" & vbCrLf & "            ")
            literal.SetStaticString(3, vbCrLf & "            <br />" & vbCrLf & "            <br />" & vbCrLf & "        ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control29
            Return literal
        End Function

        Public Sub __DataBind__control29(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(DataBinder.Eval(container.DataItem, "FileName"), Globalization.CultureInfo.CurrentCulture))
            target.SetDataBoundString(1, Convert.ToString(DataBinder.Eval(container.DataItem, "ContentLength").ToString() & " bytes", Globalization.CultureInfo.CurrentCulture))
            target.SetDataBoundString(2, Convert.ToString(DataBinder.Eval(container.DataItem, "ContentType").ToString(), Globalization.CultureInfo.CurrentCulture))
        End Sub

        Private Sub __BuildControl__control28(ByVal container As Control)
            Dim item As DataBoundLiteralControl = __BuildControl__control29()
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(item)
        End Sub

        Private Function __BuildControlrepeaterInvalidResults1() As Repeater
            Dim ctrl As New Repeater()
            Me.repeaterInvalidResults1 = ctrl
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control26))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control28))
            ctrl.ID = "repeaterInvalidResults1"
            ctrl.Visible = False
            Return ctrl
        End Function

        Private Function __BuildControl__control30() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & vbCrLf & "    ")
            Return literal
        End Function

        Private Function __BuildControlAccountTypeFieldValidator() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            Me.AccountTypeFieldValidator = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "AccountTypeFieldValidator"
            ctrl.ControlToValidate = "AccountType"
            ctrl.Display = ValidatorDisplay.None
            ctrl.ErrorMessage = "Custom Image Name is a required field"
            Return ctrl
        End Function

        Private Function __BuildControl__control31() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "    ")
            Return literal
        End Function

        Private Function __BuildControlValidationSummary1() As ValidationSummary
            Dim ctrl As New ValidationSummary()
            Me.ValidationSummary1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ValidationSummary1"
            ctrl.ShowMessageBox = True
            ctrl.ShowSummary = False
            Return ctrl
        End Function

        Private Function __BuildControl__control32() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & vbCrLf & "        <!-- popupmessage is used to display a message from the bottom of the screen informing the user of certain progress to their actions -->" & vbCrLf & "        ")
            Return literal
        End Function

        Private Function __BuildControlOriginalImageFileName() As TextBox
            Dim ctrl As New TextBox()
            Me.OriginalImageFileName = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "OriginalImageFileName"
            ctrl.Visible = False
            Return ctrl
        End Function

        Private Function __BuildControl__control33() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "        " & vbCrLf & "    </div>" & vbCrLf & "        </div>" & vbCrLf & "    ")
            Return literal
        End Function

        Private Function __BuildControlform1() As HtmlForm
            Dim ctrl As New HtmlForm()
            Me.form1 = ctrl
            ctrl.ID = "form1"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(__BuildControl__control8())
            parser.AddParsedSubObject(__BuildControlRadScriptManager1())
            parser.AddParsedSubObject(__BuildControl__control9())
            parser.AddParsedSubObject(__BuildControlImage2())
            parser.AddParsedSubObject(__BuildControl__control10())
            parser.AddParsedSubObject(__BuildControlLabel2())
            parser.AddParsedSubObject(__BuildControl__control11())
            parser.AddParsedSubObject(__BuildControlAccountType())
            parser.AddParsedSubObject(__BuildControl__control12())
            parser.AddParsedSubObject(__BuildControlLabel1())
            parser.AddParsedSubObject(__BuildControl__control13())
            parser.AddParsedSubObject(__BuildControlRadUpload1())
            parser.AddParsedSubObject(__BuildControl__control14())
            parser.AddParsedSubObject(__BuildControlSaveButton())
            parser.AddParsedSubObject(__BuildControl__control16())
            parser.AddParsedSubObject(__BuildControlCancelButton())
            parser.AddParsedSubObject(__BuildControl__control18())
            parser.AddParsedSubObject(__BuildControlrepeaterResults())
            parser.AddParsedSubObject(__BuildControl__control23())
            parser.AddParsedSubObject(__BuildControllabelNoInvalidResults1())
            parser.AddParsedSubObject(__BuildControl__control25())
            parser.AddParsedSubObject(__BuildControlrepeaterInvalidResults1())
            parser.AddParsedSubObject(__BuildControl__control30())
            parser.AddParsedSubObject(__BuildControlAccountTypeFieldValidator())
            parser.AddParsedSubObject(__BuildControl__control31())
            parser.AddParsedSubObject(__BuildControlValidationSummary1())
            parser.AddParsedSubObject(__BuildControl__control32())
            parser.AddParsedSubObject(__BuildControlOriginalImageFileName())
            parser.AddParsedSubObject(__BuildControl__control33())
            Return ctrl
        End Function

        Private Function __BuildControl__control34() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
            Return literal
        End Function

        Private Sub __BuildControlTree(ByVal page As admin_customimages_edit_aspx)
            page.ViewStateEncryptionMode = ViewStateEncryptionMode.Always
            InitializeCulture()
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(__BuildControl__control2())
            parser.AddParsedSubObject(__BuildControlHead1())
            parser.AddParsedSubObject(__BuildControl__control7())
            parser.AddParsedSubObject(__BuildControlform1())
            parser.AddParsedSubObject(__BuildControl__control34())
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return 934523921
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
