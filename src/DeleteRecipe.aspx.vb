Imports System.Data.OleDb

Public Class DeleteRecipe
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Stays empty on a postback or when the browser sent no referrer. Otherwise it holds the
        ' page that linked here, and the user is sent back there after the deletion.
        Dim referrersite As String = String.Empty 'get referrer site
        ' Request.Params also searches form fields, cookies and server variables, but the ID used
        ' below comes only from the query string. Response.Redirect ends the request, so nothing
        ' after this runs when no ID is supplied.
        If Request.Params("ID") = "" Then
            Response.Redirect("Profile.aspx?User=" & User.Identity.Name) ' everything start from the beginning ...
        End If
        If Not IsPostBack And Request.UrlReferrer IsNot Nothing Then ' get referrer site
            referrersite = Request.UrlReferrer.ToString()
        End If

        Dim rec_id As String = Request.QueryString("ID")

        ' ====== ONLY THE RECIPE'S COOK OR AN ADMINISTRATOR DELETES IT =====
        Dim myConnection7 As OleDbConnection = New OleDbConnection( _
        System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        ' A row comes back only if the recipe with this ID belongs to the profile whose username
        ' matches the signed-in user. OleDb binds parameters by position, so @f1 and @f2 must be
        ' added in the order they appear in the text.
        Dim myCommand7 As OleDbCommand = New OleDbCommand("SELECT * FROM RECIPE WHERE REC_ID=@f1 AND USER_ID IN (SELECT PROFILE_ID FROM PROFILE WHERE USER_UNAME=@f2)", myConnection7)
        myCommand7.Parameters.AddWithValue("@f1", rec_id)
        myCommand7.Parameters.AddWithValue("@f2", User.Identity.Name)
        myConnection7.Open()
        ' Only whether any row exists matters here; none of the column values are read.
        Dim isCook As Boolean = myCommand7.ExecuteReader().HasRows
        myCommand7.Dispose()
        myConnection7.Close()
        myConnection7.Dispose()
        ' Members of the administrator role skip the ownership check. A user who is neither the
        ' cook nor an administrator is redirected, and none of the deletions below run.
        If Not isCook And Not User.IsInRole("administrator") Then
            Response.Redirect("Profile.aspx?User=" & User.Identity.Name)
        End If

        ' ====== DELETE GALLERY ITEM(S) =====
        Dim myConnection As OleDbConnection = New OleDbConnection( _
                System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        Dim myCommand As OleDbCommand
        Dim mysqlA As String


        ' Rows in gallery, comments, views, ratings, ingredients and tags that refer to the recipe
        ' are removed first, and the recipe row itself goes last. Each statement runs on its own
        ' connection with no transaction, so an exception partway through leaves the earlier
        ' deletions in place.
        mysqlA = "DELETE from GALLERY where RECIPE_ID=@f1 "
        myCommand = New OleDbCommand(mysqlA, myConnection)
        myCommand.CommandType = CommandType.Text
        myCommand.Parameters.AddWithValue("@f1", rec_id)

        myConnection.Open()
        ' Deleting zero rows raises no error, so a recipe with no gallery items passes straight on
        ' to the next step.
        myCommand.ExecuteNonQuery()
        myCommand.Dispose()
        myConnection.Close()
        myConnection.Dispose()

        ' ====  DELETE COMMENTS ITEM(S)  =====

        Dim myConnection1 As OleDbConnection = New OleDbConnection( _
                System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        Dim myCommand1 As OleDbCommand
        Dim mysqlA1 As String

        ' This table keys the recipe on REC_ID, while gallery, views and ratings use RECIPE_ID, so
        ' each statement must name the column its own table uses.
        mysqlA1 = "DELETE from COMMENT where REC_ID=@f1 "
        myCommand1 = New OleDbCommand(mysqlA1, myConnection1)
        myCommand1.CommandType = CommandType.Text
        myCommand1.Parameters.AddWithValue("@f1", rec_id)

        myConnection1.Open()
        myCommand1.ExecuteNonQuery()
        myCommand1.Dispose()
        myConnection1.Close()
        myConnection1.Dispose()

        ' ======  DELETE VIEWED ITEM(S)  =====
        Dim myConnection6 As OleDbConnection = New OleDbConnection( _
        System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        Dim myCommand6 As OleDbCommand
        Dim mysqlA6 As String

        mysqlA6 = "DELETE from RECIPEVIEWED where RECIPE_ID=@f1 "
        myCommand6 = New OleDbCommand(mysqlA6, myConnection6)
        myCommand6.CommandType = CommandType.Text
        myCommand6.Parameters.AddWithValue("@f1", rec_id)

        myConnection6.Open()
        myCommand6.ExecuteNonQuery()
        myCommand6.Dispose()
        myConnection6.Close()
        myConnection6.Dispose()

        ' ======  DELETE RATING ITEM(S)  =====
        Dim myConnection5 As OleDbConnection = New OleDbConnection( _
        System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        Dim myCommand5 As OleDbCommand
        Dim mysqlA5 As String

        mysqlA5 = "DELETE from RATING where RECIPE_ID=@f1 "
        myCommand5 = New OleDbCommand(mysqlA5, myConnection5)
        myCommand5.CommandType = CommandType.Text
        myCommand5.Parameters.AddWithValue("@f1", rec_id)

        myConnection5.Open()
        myCommand5.ExecuteNonQuery()
        myCommand5.Dispose()
        myConnection5.Close()
        myConnection5.Dispose()

        '================= DELETE INGREDIENT ITEM(S) ===================
        Dim myConnection2 As OleDbConnection = New OleDbConnection( _
                System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        Dim myCommand2 As OleDbCommand
        Dim mysqlA2 As String

        ' Ingredients and tags also use REC_ID, like comments.
        mysqlA2 = "DELETE from INGREDIENT where REC_ID=@f1 "
        myCommand2 = New OleDbCommand(mysqlA2, myConnection2)
        myCommand2.CommandType = CommandType.Text
        myCommand2.Parameters.AddWithValue("@f1", rec_id)

        myConnection2.Open()
        myCommand2.ExecuteNonQuery()
        myCommand2.Dispose()
        myConnection2.Close()
        myConnection2.Dispose()

        ' ======  DELETE TAG ITEM(S)  =====
        Dim myConnection3 As OleDbConnection = New OleDbConnection( _
       System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        Dim myCommand3 As OleDbCommand
        Dim mysqlA3 As String

        mysqlA3 = "DELETE from RECIPE_TAG where REC_ID=@f1 "
        myCommand3 = New OleDbCommand(mysqlA3, myConnection3)
        myCommand3.CommandType = CommandType.Text
        myCommand3.Parameters.AddWithValue("@f1", rec_id)

        myConnection3.Open()
        myCommand3.ExecuteNonQuery()
        myCommand3.Dispose()
        myConnection3.Close()
        myConnection3.Dispose()

        ' ======  DELETE RECIPE ITEM(S)  =====

        Dim myConnection4 As OleDbConnection = New OleDbConnection( _
       System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        Dim myCommand4 As OleDbCommand
        Dim mysqlA4 As String

        ' Runs only after every dependent table has been cleared. If the ID matches nothing, no
        ' rows are affected and the redirect below still happens.
        mysqlA4 = "DELETE from RECIPE where REC_ID=@f1 "
        myCommand4 = New OleDbCommand(mysqlA4, myConnection4)
        myCommand4.CommandType = CommandType.Text
        myCommand4.Parameters.AddWithValue("@f1", rec_id)

        myConnection4.Open()
        myCommand4.ExecuteNonQuery()
        myCommand4.Dispose()
        myConnection4.Close()
        myConnection4.Dispose()

        ' Returns the user to the referrer captured when the page first loaded.
        Response.Redirect(referrersite)

    End Sub


End Class
