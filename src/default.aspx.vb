Imports Passwordstate.Common
Imports Passwordstate.SecurityAdmin
Imports Passwordstate.AccountType

Partial Class admin_customimages_default
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The session check, the role check and the data binding run only on the first request. A
        ' postback such as an item click relies on the repeater items being recreated from view
        ' state.
        If Page.IsPostBack = False Then

            ' This must come before the role check, because that check reads UserID from the
            ' session.
            QuerySessionStatus(Page.Request.Url.AbsolutePath)

            If QueryIfSecurityAdminRole("PS Images and Account Types") = False Then
                Response.Redirect("/error/nonsecurityadmin.aspx", True)
            End If

            repeaterAccountTypes.DataSource = QueryAccountTypes()
            repeaterAccountTypes.DataBind()

        End If

    End Sub

    ''' <summary>
    ''' Hands the chosen account type on to edit.aspx through the session.
    ''' </summary>
    Protected Sub repeaterAccountTypes_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles repeaterAccountTypes.ItemCommand
        ' The row is read again from the database by the command argument, not taken from the
        ' repeater item.
        Dim row As DataRow = QueryAccountType(e.CommandArgument)
        Session("AccountTypeID") = row("AccountTypeID")
        Session("AccountType") = row("AccountType")
        Session("ImageFileName") = row("ImageFileName")
        ' CBool throws InvalidCastException if Managed is NULL in the row.
        Session("Managed") = CBool(row("Managed"))
        Response.Redirect("edit.aspx")
    End Sub

End Class
