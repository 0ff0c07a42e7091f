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

''' <summary>
''' Deletes one rating and then copies the recipe's new average and rating count from the statistics
''' table into the RECIPE row.
''' </summary>
Public Class DeleteRating
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'the argument that will pass through the url will be the
        ' rating id

        Dim RedirectUrl As String = String.Empty
        ' Response.Redirect ends the response, so nothing below runs when no ID is given.
        If Request.Params("ID") = "" Then
            Response.Redirect("Profile.aspx?User=" & User.Identity.Name)
        End If

        ' The referrer is captured only on the first request and is used for the final redirect.
        ' Without one, RedirectUrl stays empty.
        If Not IsPostBack And Request.UrlReferrer IsNot Nothing Then
            RedirectUrl = Request.UrlReferrer.ToString()
        End If

        Dim ratingID As String = Request.QueryString("ID")

        'only the rating's rater or an administrator deletes it
        Dim ownerConnection As New OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        ' OleDb binds parameters by position, not by name, so the AddWithValue calls must follow
        ' the order @f1, @f2.
        Dim ownerCommand As New OleDbCommand("SELECT * FROM RATING WHERE RATING_ID=@f1 AND USER_ID IN (SELECT PROFILE_ID FROM PROFILE WHERE USER_UNAME=@f2)", ownerConnection)
        ownerCommand.Parameters.AddWithValue("@f1", ratingID)
        ownerCommand.Parameters.AddWithValue("@f2", User.Identity.Name)
        ownerConnection.Open()
        ' HasRows is true only when this rating's USER_ID belongs to a profile whose USER_UNAME is
        ' the signed-in user.
        Dim isRater As Boolean = ownerCommand.ExecuteReader().HasRows
        ownerCommand.Dispose()
        ownerConnection.Close()
        ownerConnection.Dispose()
        ' Either being the rater or being in the administrator role is enough to continue.
        If Not isRater And Not User.IsInRole("administrator") Then
            Response.Redirect("Profile.aspx?User=" & User.Identity.Name)
        End If

        'get the recipe id from the rating that we are deleting, which must then be passed to the statistics tables
        'check that the rating exists and grab the recipeID in the process
        Dim ratingCon As New OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        ' The recipe ID is read before the delete because the rating row no longer exists
        ' afterwards.
        Dim ratingQuery As String = "SELECT * FROM RATING WHERE RATING_ID=@f1"

        Dim ratingCommand As New OleDbCommand(ratingQuery, ratingCon)
        ratingCommand.CommandType = CommandType.Text
        ratingCommand.Parameters.AddWithValue("@f1", Request.Params("ID"))
        ratingCon.Open()
        Dim ratingReader As OleDbDataReader = ratingCommand.ExecuteReader()
        Dim recipe_id As String = ""

        If ratingReader.HasRows Then
            ratingReader.Read()
            ' If the rating is missing or has no recipe, recipe_id stays empty, and the later
            ' lookup and update match on an empty value.
            If Not IsDBNull(ratingReader.Item("RECIPE_ID")) Then
                recipe_id = ratingReader.Item("RECIPE_ID")
            End If

        End If

        'close connection, dispose of objects
        ratingCommand.Dispose()
        ratingCon.Close()
        ratingCon.Dispose()


        Dim connection As New OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        ' Removes the rating after the ownership check has passed.
        Dim sqlCommand As String = "DELETE from RATING where RATING_ID=@f1"
        Dim a_command As New OleDbCommand(sqlCommand, connection)
        a_command.CommandType = CommandType.Text
        a_command.Parameters.AddWithValue("@f1", ratingID)
        connection.Open()
        a_command.ExecuteNonQuery()
        a_command.Dispose()
        connection.Close()
        connection.Dispose()



        'get the total average rating for the recipe in question
        Dim relationCon As New OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        ' This is queried only after the delete, so it is read once the rating is gone.
        Dim relationQuery As String = "SELECT * FROM STAT_TOTAL_AVG_RATING WHERE RECIPE_ID=@f1"

        Dim relationCommand As New OleDbCommand(relationQuery, relationCon)
        relationCommand.CommandType = CommandType.Text
        relationCommand.Parameters.AddWithValue("@f1", recipe_id)
        relationCon.Open()
        Dim relationDR As OleDbDataReader = relationCommand.ExecuteReader()

        Dim avgRating As String = ""
        Dim totRating As String = ""
        ' With no row, both values stay empty. Val("") gives 0, so the recipe is updated to 0
        ' stars rated 0 times.
        If relationDR.HasRows Then
            relationDR.Read()
            If Not IsDBNull(relationDR.Item("TotalRatings")) Then
                totRating = relationDR.Item("TotalRatings")
            End If
            If Not IsDBNull(relationDR.Item("AverageRating")) Then
                avgRating = relationDR.Item("AverageRating")
            End If
        End If

        'close connection, dispose of objects
        relationCommand.Dispose()
        relationCon.Close()
        relationCon.Dispose()

        Dim updateCon As New OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        ' The parameters are added in the order f1, f2, f3 to match the positional binding.
        Dim updateQuery As String = "UPDATE RECIPE SET REC_STARS=@f1,REC_STARSTIMES=@f2 WHERE REC_ID=@f3"

        Dim updateCommand As New OleDbCommand(updateQuery, updateCon)
        updateCommand.CommandType = CommandType.Text
        ' Val reads the leading number of the string, so "3.5" becomes 3.5.
        updateCommand.Parameters.AddWithValue("@f1", Val(avgRating))
        updateCommand.Parameters.AddWithValue("@f2", Val(totRating))
        updateCommand.Parameters.AddWithValue("@f3", recipe_id)
        updateCon.Open()

        ' No check is made on the affected-row count, so a recipe ID with no match updates
        ' nothing.
        updateCommand.ExecuteNonQuery()

        updateCon.Close()
        updateCon.Dispose()

        'redirect back
        Response.Redirect(RedirectUrl)


    End Sub

End Class
