Imports System.Data.OleDb
Imports System.Configuration

''' <summary>
''' Lets an administrator unblock the user named in the query string by clearing USER_BLCKD on that
''' PROFILE row, then redirects back to the referring page.
''' </summary>
Public Class UnblockUser
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim url As String = String.Empty

        ' Requests with no USER value, or from users outside the administrator role, are
        ' redirected before any database work; url is still empty here.
        If Request.Params("USER") = "" Or Not Page.User.IsInRole("administrator") Then Response.Redirect(url)
        If Not IsPostBack And Request.UrlReferrer IsNot Nothing Then url = Request.UrlReferrer.ToString()
        Dim username As String = Request.QueryString("USER")

        'start block
        Dim connection As New OleDbConnection _
            (ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        Dim sqlCommand As String
        sqlCommand = "UPDATE PROFILE SET USER_BLCKD=@f1 WHERE USER_UNAME=@f2"

        Dim command As New OleDbCommand(sqlCommand, connection)
        command.CommandType = CommandType.Text
        ' OleDb binds parameters by position, not name, so these must be added in the same order
        ' as in the SQL; False clears the block.
        command.Parameters.AddWithValue("@f1", False)
        command.Parameters.AddWithValue("@f2", username)

        connection.Open()
        ' If no row matches the username, nothing changes and the redirect still happens.
        command.ExecuteNonQuery()
        command.Dispose()
        connection.Close()
        connection.Dispose()
        'end block
        Response.Redirect(url)

    End Sub
End Class
