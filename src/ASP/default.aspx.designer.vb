Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    Public Class admin_customimages_default_aspx
        Inherits Global.admin_customimages_default
        Implements System.Web.SessionState.IRequiresSessionState

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/customimages/default.aspx"
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        Private Sub __BuildControl__control2(ByVal container As Control)
            Dim image As New Image()
            AddHandler image.DataBinding, AddressOf __DataBind__control3
            Dim link As New LinkButton()
            link.ID = "AccountTypeLink"
            AddHandler link.DataBinding, AddressOf __DataBind__control4
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            parser.AddParsedSubObject(image)
            parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
            parser.AddParsedSubObject(link)
            parser.AddParsedSubObject(New LiteralControl("<br />"))
        End Sub

        Public Sub __DataBind__control3(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Image = CType(sender, Image)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.ImageUrl = "~/images/lookupimages/" & Convert.ToString(DataBinder.Eval(container.DataItem, "ImageFileName"), Globalization.CultureInfo.CurrentCulture)
        End Sub

        Public Sub __DataBind__control4(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As LinkButton = CType(sender, LinkButton)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Text = Convert.ToString(DataBinder.Eval(container.DataItem, "AccountType"), Globalization.CultureInfo.CurrentCulture)
            target.CommandArgument = Convert.ToString(DataBinder.Eval(container.DataItem, "AccountTypeID"), Globalization.CultureInfo.CurrentCulture)
        End Sub

        Private Function __BuildControlrepeaterAccountTypes() As Repeater
            Dim ctrl As New Repeater()
            Me.repeaterAccountTypes = ctrl
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control2))
            ctrl.ID = "repeaterAccountTypes"
            Return ctrl
        End Function

        Private Function __BuildControlform1() As HtmlForm
            Dim ctrl As New HtmlForm()
            Me.form1 = ctrl
            ctrl.ID = "form1"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div class=""title"">Account Types</div>" & vbCrLf & "    Click on an Account Type to edit its name and image.<br /><br />"))
            parser.AddParsedSubObject(__BuildControlrepeaterAccountTypes())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Return ctrl
        End Function

        Private Sub __BuildControlTree(ByVal page As admin_customimages_default_aspx)
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(New LiteralControl("<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf & "<head><title>Account Types</title></head>" & vbCrLf & "<body>" & vbCrLf))
            parser.AddParsedSubObject(__BuildControlform1())
            parser.AddParsedSubObject(New LiteralControl("</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
        End Sub

    End Class

End Namespace
