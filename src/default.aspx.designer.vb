Partial Public Class admin_customimages_default

    '''<summary>
    '''repeaterAccountTypes control.
    '''</summary>
    Protected WithEvents repeaterAccountTypes As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''form1 control.
    '''</summary>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

End Class
