Imports System.Configuration
Imports Mono.Data.Sqlite

Namespace Passwordstate

    ''' <summary>
    ''' Helpers used by the other modules and the list page. OpenConnection supplies the database
    ''' connection, and the query helpers below dispose it again through their Using blocks.
    ''' </summary>
    Public Module Common

        ''' <summary>Sends a user without a session to the sign-in, which brings them back to path.</summary>
        Public Sub QuerySessionStatus(ByVal path As String)
            ' Only the presence of UserID is tested, not its value. Redirect with True ends the
            ' response, so the calling page's later steps do not run for a user without a session.
            If HttpContext.Current.Session("UserID") Is Nothing Then
                ' The path is URL-encoded so that it travels as a single query value. The sign-in
                ' reads it back as ReturnUrl and returns the user there after signing in.
                HttpContext.Current.Response.Redirect("/logon.aspx?ReturnUrl=" + HttpUtility.UrlEncode(path), True)
            End If
        End Sub

        ''' <summary>A style element holding the CSS of the CSSStyling setting.</summary>
        Public Function ReturnCSSStyling() As String
            ' If the CSSStyling setting is missing, VB string concatenation treats Nothing as
            ' empty text, so the result is an empty style element.
            Return "<style type=""text/css"">" + ConfigurationManager.AppSettings("CSSStyling") + "</style>"
        End Function

        ''' <summary>
        ''' The connection is returned open, and the caller owns it and must dispose it. If no
        ''' connection string named Database is configured, ConnectionStrings returns Nothing and
        ''' reading ConnectionString throws.
        ''' </summary>
        Public Function OpenConnection() As SqliteConnection
            Dim connection As New SqliteConnection(ConfigurationManager.ConnectionStrings("Database").ConnectionString)
            connection.Open()
            Return connection
        End Function

        Public Function QueryTable(ByVal sql As String, ByVal ParamArray parameters() As SqliteParameter) As DataTable
            Using connection As SqliteConnection = OpenConnection(), command As New SqliteCommand(sql, connection)
                command.Parameters.AddRange(parameters)
                Dim table As New DataTable()
                ' Load reads every row before the Using block closes the reader's command and
                ' connection, so the returned DataTable stays usable afterwards.
                table.Load(command.ExecuteReader())
                Return table
            End Using
        End Function

    End Module

    Public Module SecurityAdmin

        ''' <summary>True when the signed-in user holds the role.</summary>
        Public Function QueryIfSecurityAdminRole(ByVal role As String) As Boolean
            ' The result is True if any row matches, so a role that is stored twice still counts
            ' once.
            Return QueryTable("SELECT Role FROM SecurityAdminRoles WHERE UserID = @UserID AND Role = @Role",
                              New SqliteParameter("@UserID", HttpContext.Current.Session("UserID")),
                              New SqliteParameter("@Role", role)).Rows.Count > 0
        End Function

    End Module

    Public Module AccountType

        Public Function QueryAccountTypes() As DataTable
            ' Rows are ordered by name, which sets the order of the list page's repeater.
            Return QueryTable("SELECT AccountTypeID, AccountType, ImageFileName FROM AccountTypes ORDER BY AccountType")
        End Function

        Public Function QueryAccountType(ByVal accountTypeID As Object) As DataRow
            ' Rows(0) throws IndexOutOfRangeException when no account type has this ID.
            Return QueryTable("SELECT AccountTypeID, AccountType, ImageFileName, Managed FROM AccountTypes WHERE AccountTypeID = @AccountTypeID",
                              New SqliteParameter("@AccountTypeID", accountTypeID)).Rows(0)
        End Function

        ''' <summary>
        ''' Stores the name and image file name of the account type, and the image bytes when given
        ''' (Nothing keeps the stored bytes).
        ''' </summary>
        Public Sub UpdateAccountType(ByVal accountTypeID As Object, ByVal accountType As String, ByVal originalImageFileName As String, ByVal imageFileName As String, ByVal imageData As Byte())
            ' COALESCE keeps the stored ImageData when @ImageData is NULL. A rename without a new
            ' image therefore leaves the bytes in place.
            Using connection As SqliteConnection = OpenConnection(), command As New SqliteCommand("UPDATE AccountTypes SET AccountType = @AccountType, ImageFileName = @ImageFileName, ImageData = COALESCE(@ImageData, ImageData) WHERE AccountTypeID = @AccountTypeID", connection)
                command.Parameters.AddWithValue("@AccountType", accountType)
                command.Parameters.AddWithValue("@ImageFileName", imageFileName)
                ' Nothing becomes DBNull.Value, which the provider sends as SQL NULL for COALESCE
                ' to act on. CObj gives both branches of If the common type Object.
                command.Parameters.AddWithValue("@ImageData", If(imageData, CObj(DBNull.Value)))
                command.Parameters.AddWithValue("@AccountTypeID", accountTypeID)
                command.ExecuteNonQuery()
            End Using
        End Sub

    End Module

End Namespace
