Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Data
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Odbc



Public Class BlockUser
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'the argument that will pass through the url will be the
        ' user name to block; only an administrator blocks

        Dim RedirectUrl As String = String.Empty
        If Request.Params("USER") = "" Or Not User.IsInRole("administrator") Then
            Response.Redirect(RedirectUrl)
        End If

        If Not IsPostBack And Request.UrlReferrer IsNot Nothing Then
            RedirectUrl = Request.UrlReferrer.ToString()
        End If

        'grab the user name passed to us in the url
        Dim username As String = Request.QueryString("USER")
        'add db reference
        Dim connection As New OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        'update query that marks the user as blocked
        Dim sqlCommand As String = "UPDATE PROFILE SET USER_BLCKD=@f1 WHERE USER_UNAME=@f2"

        Dim a_command As New OleDbCommand(sqlCommand, connection)
        a_command.CommandType = CommandType.Text

        'add the parameters correctly to prevent sql injection
        a_command.Parameters.AddWithValue("@f1", True)
        a_command.Parameters.AddWithValue("@f2", username)

        'open a connection to the db and execute the diretly with the params
        connection.Open()
        a_command.ExecuteNonQuery()
        a_command.Dispose()
        connection.Close()
        connection.Dispose()

        Response.Redirect(RedirectUrl)

    End Sub

End Class
