Imports System.Web.UI

Namespace ASP

    ''' <summary>The error page for users without the security administrator role that a page needs.</summary>
    Public Class error_nonsecurityadmin_aspx
        Inherits Page

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Dim parser As IParserAccessor = Me
            parser.AddParsedSubObject(New LiteralControl("<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf & "<head><title>Access Denied</title></head>" & vbCrLf & "<body>" & vbCrLf &
                                                         "    You do not have access to this page: it needs a security administrator role that your account does not hold." & vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

    End Class

End Namespace
