Imports System
Imports Microsoft.VisualBasic
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Data.SqlClient
Imports System.Data
Imports System.Configuration
Imports System.Data.OleDb

Public Class DeleteComment
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'the argument that will pass through the url will be the
        ' comment id

        Dim RedirectUrl As String = String.Empty
        If Request.Params("ID") = "" Then
            Response.Redirect("Profile.aspx?User=" & User.Identity.Name)
        End If

        If Not IsPostBack And Request.UrlReferrer IsNot Nothing Then
            RedirectUrl = Request.UrlReferrer.ToString()
        End If

        'grab the comment id passed to us in the url
        Dim commentID As String = Request.QueryString("ID")

        'only the comment's writer or an administrator deletes it
        Dim ownerConnection As New OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        Dim ownerCommand As New OleDbCommand("SELECT * FROM COMMENT WHERE COMM_ID=@f1 AND PROFILE_ID IN (SELECT PROFILE_ID FROM PROFILE WHERE USER_UNAME=@f2)", ownerConnection)
        ownerCommand.Parameters.AddWithValue("@f1", commentID)
        ownerCommand.Parameters.AddWithValue("@f2", User.Identity.Name)
        ownerConnection.Open()
        Dim isWriter As Boolean = ownerCommand.ExecuteReader().HasRows
        ownerCommand.Dispose()
        ownerConnection.Close()
        ownerConnection.Dispose()
        If Not isWriter And Not User.IsInRole("administrator") Then
            Response.Redirect("Profile.aspx?User=" & User.Identity.Name)
        End If
        'add db reference
        Dim connection As New OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        'delete query for the comment
        Dim sqlCommand As String = "DELETE from COMMENT where COMM_ID=@f1 "

        Dim a_command As New OleDbCommand(sqlCommand, connection)
        a_command.CommandType = CommandType.Text

        'add the parameters correctly to prevent sql injection
        a_command.Parameters.AddWithValue("@f1", commentID)

        'open a connection to the db and execute the diretly with the params
        connection.Open()
        a_command.ExecuteNonQuery()

        'close connection, dispose of objects
        a_command.Dispose()
        connection.Close()
        connection.Dispose()

        'redirect back
        Response.Redirect(RedirectUrl)


    End Sub

End Class
