Imports System.Data
Imports System.Data.OleDb
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic

Partial Public Class RecipeDetail
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Redirects to default page if ID information is not present.
        If (Request.Params("ID") = "") Then
            Response.Redirect("Default.aspx")
        End If

        Dim currentProfile As String = ""
        Dim userBlocked As Boolean = False

        ' Creates connection to the database to get the current user's profile id and blocked status
        Dim profileConnection As OleDbConnection = New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        Dim profileQuery As String = "SELECT * FROM PROFILE WHERE USER_UNAME=@f1"

        ' Create a new instance of an OleDbCommand.
        Dim objCmd0 As OleDbCommand = New OleDbCommand(profileQuery, profileConnection)
        objCmd0.CommandType = CommandType.Text

        ' Assigns query paramenters and adds the user name of the current logged in user
        objCmd0.Parameters.AddWithValue("@f1", User.Identity.Name)

        profileConnection.Open()

        Dim objDataReader0 As OleDbDataReader = objCmd0.ExecuteReader()

        If objDataReader0.HasRows() = True Then
            objDataReader0.Read()
            If Not IsDBNull(objDataReader0("PROFILE_ID")) Then
                currentProfile = objDataReader0("PROFILE_ID")
            End If
            If Not IsDBNull(objDataReader0("USER_BLCKD")) Then
                userBlocked = objDataReader0("USER_BLCKD")
            End If
        End If
        profileConnection.Close()
        profileConnection.Dispose()

        ' Hides the rate button if the current user has already rated this recipe
        Dim ratingConnection As OleDbConnection = New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        Dim ratingQuery As String = "SELECT * FROM RATING WHERE RECIPE_ID=@f1"

        ' Create a new instance of an OleDbCommand.
        Dim objCmd1 As OleDbCommand = New OleDbCommand(ratingQuery, ratingConnection)
        objCmd1.CommandType = CommandType.Text

        ' Assigns query paramenters and adds recipe ID to use in the where clause
        objCmd1.Parameters.AddWithValue("@f1", Request.Params("ID"))

        ratingConnection.Open()

        Dim objDataReader1 As OleDbDataReader = objCmd1.ExecuteReader()
        Dim ratingUser As String = ""

        While objDataReader1.Read()
            If Not IsDBNull(objDataReader1("USER_ID")) Then
                ratingUser = objDataReader1("USER_ID")
                If ratingUser = currentProfile Then
                    btn_ClickToRate.Visible = False
                    Exit While
                Else
                    btn_ClickToRate.Visible = True
                End If
            End If
        End While
        ratingConnection.Close()
        ratingConnection.Dispose()

        plc_RateRecipe.Visible = False
        lblNotAllowedToRate.Visible = False
        lblSuccessRating.Visible = False

        ' Only starts the update of records if it is the first time that the page associated with the specific ID is loaded (not postback)
        If Not IsPostBack Then
            ' Redirects to the recipe list page if ID is not available or blank
            If (Request.Params("ID") = "") Then
                Response.Redirect("RecipeList.aspx")
            End If


            Dim objDbConnection As OleDbConnection = New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            ' The query selects everything from the profile comment view
            Dim commQuery As String = "SELECT * FROM PROFILE_COMMENT_VIEW WHERE REC_ID=@f1"

            ' Create a new instance of an OleDbCommand.
            Dim objCmd As OleDbCommand = New OleDbCommand(commQuery, objDbConnection)
            objCmd.CommandType = CommandType.Text

            ' Assigns query paramenters and adds recipe ID to use in the where clause
            objCmd.Parameters.AddWithValue("@f1", Request.Params("ID"))

            objDbConnection.Open()

            Dim objDataReader2 As OleDbDataReader = objCmd.ExecuteReader()
            ' Sets comments datasource from the profile comment view
            lst_Comments.DataSource = objDataReader2
            ' Binds the comments datasource to the real datasource so the user can see the comments
            lst_Comments.DataBind()
            ' Closes the reader, so that the connection is free for the insert below
            objDataReader2.Close()


            ' Adds new recipe view value to recipe viewed table
            Dim recipeviewDate As DateTime = DateTime.Today
            Dim todaysdatestring As String = recipeviewDate.ToString("yyyy/MM")
            ' SQL query that inserts a new view to the table "RECIPEVIEWED" (username - not_registered, recipe_id, recipeviewdate)
            Dim views As String = "INSERT into RECIPEVIEWED (USER_ID,RECIPE_ID,RECVIEW_MTHYR) Values (@f1,@f2,@f3)"
            Dim objCmd5 As OleDbCommand = New OleDbCommand(views, objDbConnection)
            objCmd5.CommandType = CommandType.Text

            If User.Identity.Name = "" Then
                objCmd5.Parameters.AddWithValue("@f1", "Not Registered")
            Else
                objCmd5.Parameters.AddWithValue("@f1", User.Identity.Name)
            End If
            objCmd5.Parameters.AddWithValue("@f2", Request.Params("ID"))
            objCmd5.Parameters.AddWithValue("@f3", todaysdatestring)

            ' Executes query
            objCmd5.ExecuteNonQuery()
            objDbConnection.Close()
            objDbConnection.Dispose()

        End If

        If Page.User.IsInRole("registereduser") And (userBlocked = False) Then
            ph_CommentLogin.Visible = False
            ph_CommentForm.Visible = True
            lbl_NotAllowedToComment.Visible = False
        ElseIf userBlocked = True Then
            lbl_NotAllowedToComment.Visible = True
            ph_CommentLogin.Visible = False
            ph_CommentForm.Visible = False
        Else
            lbl_NotAllowedToComment.Visible = False
            ph_CommentLogin.Visible = True
            ph_CommentForm.Visible = False
        End If

        If Not Page.User.IsInRole("registereduser") Then
            btn_ClickToRate.Visible = False
        End If
        If userBlocked = True Then
            btn_ClickToRate.Visible = False
            lblNotAllowedToRate.Visible = True
        End If
    End Sub

    Public Function getBigBaconStars(ByVal stars As Integer)
        Dim starsImage As String = ""
        Select Case stars
            Case -1
                starsImage = "ui/0BigBacons.jpg"
            Case 0
                starsImage = "ui/1BigBacons.jpg"
            Case 1
                starsImage = "ui/1BigBacons.jpg"
            Case 2
                starsImage = "ui/2BigBacons.jpg"
            Case 3
                starsImage = "ui/3BigBacons.jpg"
            Case 4
                starsImage = "ui/4BigBacons.jpg"
            Case 5
                starsImage = "ui/5BigBacons.jpg"
        End Select
        Return starsImage
    End Function

    Protected Sub btn_AddComment_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_AddComment.Click
        Dim currentProfile As String = ""

        ' Creates connection to the database
        Dim objConnection As OleDbConnection = New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)

        'gets the current users profile id to input in the comment field
        Dim profileQuery As String = "SELECT * FROM PROFILE WHERE USER_UNAME=@f1"

        ' Create a new instance of an OleDbCommand.
        Dim objCmd0 As OleDbCommand = New OleDbCommand(profileQuery, objConnection)
        objCmd0.CommandType = CommandType.Text

        ' Assigns query paramenters and adds the user name as the current logged in user (the logged in user must be the one to sign in)
        objCmd0.Parameters.AddWithValue("@f1", User.Identity.Name)

        objConnection.Open()

        Dim objDataReader0 As OleDbDataReader = objCmd0.ExecuteReader()

        'Inserts current profile in the profile id
        If objDataReader0.HasRows() = True Then
            objDataReader0.Read()
            If Not IsDBNull(objDataReader0("PROFILE_ID")) Then
                currentProfile = objDataReader0("PROFILE_ID")
            End If
        End If
        objConnection.Close()
        objConnection.Dispose()


        ' Creates connection to the database to add the comment
        Dim commentConnection As OleDbConnection = New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)


        Dim CurrentDate As DateTime
        CurrentDate = Now

        Dim commentCommand As String = "INSERT INTO COMMENT(PROFILE_ID,COMM_DESC,COMM_DATE,REC_ID) VALUES (@f1,@f2,@f3,@f4)"


        ' Create a new instance of an command.
        Dim objCmd As OleDbCommand = New OleDbCommand(commentCommand, commentConnection)
        objCmd.CommandType = CommandType.Text

        objCmd.Parameters.AddWithValue("@f1", currentProfile)
        objCmd.Parameters.AddWithValue("@f2", tb_CommComment.Text)
        objCmd.Parameters.AddWithValue("@f3", CurrentDate.ToString("yyyy-MM-dd"))
        objCmd.Parameters.AddWithValue("@f4", Request.Params("ID"))

        ' Inserts the new comment in the COMMENT table
        commentConnection.Open()
        objCmd.ExecuteNonQuery()


        ' The query selects everything from the profile comment view
        Dim commQuery As String = "SELECT * FROM PROFILE_COMMENT_VIEW WHERE REC_ID=@f1"

        ' Create a new instance of an OleDbCommand.
        Dim objCmd2 As OleDbCommand = New OleDbCommand(commQuery, commentConnection)
        objCmd2.CommandType = CommandType.Text

        ' Assigns query paramenters and adds recipe ID to use in the where clause
        objCmd2.Parameters.AddWithValue("@f1", Request.Params("ID"))


        Dim objDataReader2 As OleDbDataReader = objCmd2.ExecuteReader()
        ' Sets comments datasource from the profile comment view
        lst_Comments.DataSource = objDataReader2
        ' Binds the comments datasource to the real datasource so the user can see the comments
        lst_Comments.DataBind()
        commentConnection.Close()
        commentConnection.Dispose()

        tb_CommComment.Text = ""
    End Sub

    Protected Sub btn_ClickToRate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ClickToRate.Click
        plc_RateRecipe.Visible = True
        btn_ClickToRate.Visible = False
    End Sub

    Protected Sub btn_SubmitRating_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_SubmitRating.Click

        plc_RateRecipe.Visible = False
        btn_ClickToRate.Visible = True

        Dim currentProfile As String = ""

        ' Creates connection to the database to get the current users profile id
        Dim objConnection As OleDbConnection = New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)

        'gets the current users profile id to input in the rating
        Dim profileQuery As String = "SELECT * FROM PROFILE WHERE USER_UNAME=@f1"

        ' Create a new instance of an OleDbCommand.
        Dim objCmd0 As OleDbCommand = New OleDbCommand(profileQuery, objConnection)
        objCmd0.CommandType = CommandType.Text

        ' Assigns query paramenters and adds the user name as the current logged in user (the logged in user must be the one to sign in)
        objCmd0.Parameters.AddWithValue("@f1", User.Identity.Name)

        objConnection.Open()

        Dim objDataReader0 As OleDbDataReader = objCmd0.ExecuteReader()

        'Inserts current profile in the profile id
        If objDataReader0.HasRows() = True Then
            objDataReader0.Read()
            If Not IsDBNull(objDataReader0("PROFILE_ID")) Then
                currentProfile = objDataReader0("PROFILE_ID")
            End If
        End If
        objConnection.Close()
        objConnection.Dispose()

        ' Creates connection to the database to add the rating
        Dim ratingConnection As OleDbConnection = New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)

        ' Creates the query to add the rating to the rating table
        Dim ratingCommand As String = "INSERT INTO RATING(RATING_VALUE,RECIPE_ID,USER_ID,RATING_DATE) VALUES (@f1,@f2,@f3,@f4)"

        ' Gathers the current date to be input when the rating was added
        Dim CurrentDate As DateTime
        CurrentDate = Now


        ' Create a new instance of an command.
        Dim objCmd As OleDbCommand = New OleDbCommand(ratingCommand, ratingConnection)
        objCmd.CommandType = CommandType.Text

        objCmd.Parameters.AddWithValue("@f1", rtg_RateRecipe.CurrentRating)
        objCmd.Parameters.AddWithValue("@f2", Request.Params("ID"))
        objCmd.Parameters.AddWithValue("@f3", currentProfile)
        objCmd.Parameters.AddWithValue("@f4", CurrentDate.ToString("yyyy-MM-dd"))

        'Inserts the new rating in the RATING table
        ratingConnection.Open()
        objCmd.ExecuteNonQuery()

        ratingConnection.Close()
        ratingConnection.Dispose()


        'hide the rate recipe button        
        btn_ClickToRate.Visible = False


        ' Updates the recipe stars based on the newly available average of all recipe ratings
        Dim averageRatingsFromDB As String = ""
        Dim totalratingsFromDB As String = ""
        ' Creates connection to the database
        Dim objConnection2 As OleDbConnection = New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)

        ' Sets up the query to get the total and average number of ratings
        Dim ratingAvgQuery As String = "SELECT * FROM STAT_TOTAL_AVG_RATING WHERE RECIPE_ID=@f1"

        ' Create a new instance of an OleDbCommand.
        Dim objCmd3 As OleDbCommand = New OleDbCommand(ratingAvgQuery, objConnection2)
        objCmd3.CommandType = CommandType.Text

        ' Assigns query paramenters and adds recipe id as the recipe id in the ID (Params("ID"))
        objCmd3.Parameters.AddWithValue("@f1", Request.Params("ID"))

        objConnection2.Open()

        Dim objDataReader2 As OleDbDataReader = objCmd3.ExecuteReader()

        If objDataReader2.HasRows() = True Then
            objDataReader2.Read()
            If Not IsDBNull(objDataReader2("TotalRatings")) Then
                totalratingsFromDB = objDataReader2("TotalRatings")
            End If
            If Not IsDBNull(objDataReader2("AverageRating")) Then
                averageRatingsFromDB = objDataReader2("AverageRating")
            End If
        End If
        objConnection2.Close()
        objConnection2.Dispose()


        ' Updates the recipe stars based on the newly available average of all recipe ratings in the recipe table
        Dim objConnection3 As OleDbConnection = New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)

        'Assigns query paramenters and adds the new average rating and new average number of stars to be used for the
        'update of the recipe table
        Dim updateCommand As String = "UPDATE RECIPE SET REC_STARS=@f1,REC_STARSTIMES=@f2 WHERE REC_ID=@f3"

        'Create a new instance of an OleDbCommand.
        Dim objCmd2 As OleDbCommand = New OleDbCommand(updateCommand, objConnection3)
        objCmd2.CommandType = CommandType.Text

        objCmd2.Parameters.AddWithValue("@f1", averageRatingsFromDB)
        objCmd2.Parameters.AddWithValue("@f2", totalratingsFromDB)
        objCmd2.Parameters.AddWithValue("@f3", Request.Params("ID"))

        'Creates a new OledbCommand that will update the stars in the RECIPE table
        objConnection3.Open()
        objCmd2.ExecuteNonQuery()
        objConnection3.Close()
        objConnection3.Dispose()

        lblSuccessRating.Visible = True
    End Sub

End Class
