Imports System.Data.OleDb
Imports System.Configuration

''' <summary>
''' Profile page. The "User" query parameter picks whose stats and activity are shown. The edit form
''' and the save always use the logged-in user.
''' </summary>
Public Class Profile
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'SET THE PAGE APPEARANCE
        If Request.Params.Item("User") = User.Identity.Name Then
            ' The owner view applies only when the "User" parameter exactly matches the logged-in
            ' name. This runs on every request, postbacks included, so owner and visitor views
            ' never mix.
            TabPanel3.Visible = True
            ' Column indexes 2 and 3 depend on the column order in the markup. Reordering the grid
            ' columns requires changing these numbers.
            grd_ActivityRecipes.Columns(2).Visible = True
            grd_ActivityRecipes.Columns(3).Visible = True
            grd_ActivityComments.Columns(2).Visible = True
            grd_ActivityRatings.Columns(2).Visible = True
        Else
            TabPanel3.Visible = False
            grd_ActivityRecipes.Columns(2).Visible = False
            grd_ActivityRecipes.Columns(3).Visible = False
            grd_ActivityComments.Columns(2).Visible = False
            grd_ActivityRatings.Columns(2).Visible = False
        End If
        ' The form is filled only on first load. On a postback the text boxes hold what the user
        ' typed, and refilling them here would overwrite those edits before the save handler reads
        ' them.
        If Not IsPostBack Then
            'SET DEFAULT PROFILE VALUES
            'GET USER PREVIOUSLY SET PROFILE VALUES FROM PROFILE TABLE AND POPULATE VALUES INTO EDIT PROFILE FORM


            'SET DEFAULT PROFILE STAT VALUES
            'GET USER ACTIVITY (COMMENTS, RECIPES, RATINGS) FOR STATS SUMMARY. 
            Dim dbConn As OleDbConnection
            Dim dbQueryString As String
            Dim objDbData As OleDbDataReader
            Dim dbCommand As OleDbCommand

            'GET INFO
            dbConn = New OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            ' This reads the logged-in user's row, not the "User" parameter, so the edit form
            ' always shows the viewer's own data.
            dbQueryString = "SELECT * from PROFILE WHERE USER_UNAME=@f1"

            dbCommand = New OleDbCommand(dbQueryString, dbConn)
            dbCommand.CommandType = CommandType.Text
            ' OleDb matches parameters by the order they are added, not by name.
            dbCommand.Parameters.AddWithValue("@f1", User.Identity.Name)

            'OPEN CONNECTION AND EXECUTE PARAMETERIZED STATEMENT
            dbConn.Open()
            objDbData = dbCommand.ExecuteReader

            'USER PREVIOUSLY LOGGED. USE PRE-POPULATED DB DATA
            If objDbData.HasRows Then
                ' Only the first row is read, so one PROFILE row per user name is assumed.
                objDbData.Read()
                'SET FIELD VALUES AND TREAT DB AS NULLABLE
                If Not IsDBNull(objDbData.Item("USER_FNAME")) Then tb_PrFName.Text = objDbData.Item("USER_FNAME")
                If Not IsDBNull(objDbData.Item("USER_LNAME")) Then tb_PrLName.Text = objDbData.Item("USER_LNAME")
                ' The stored CTRY_ID has to match a value in the country list.
                If Not IsDBNull(objDbData.Item("CTRY_ID")) Then ddl_PrCountry.SelectedValue = objDbData.Item("CTRY_ID")
                If Not IsDBNull(objDbData.Item("USER_DOB")) Then tb_PrDOB.Text = objDbData.Item("USER_DOB")
                If Not IsDBNull(objDbData.Item("USER_EMAIL")) Then tb_PrEmail.Text = objDbData.Item("USER_EMAIL")
                If Not IsDBNull(objDbData.Item("USER_BIO")) Then tb_PrBio.Text = objDbData.Item("USER_BIO")
            End If

            'CLOSE DB OBJECTS.
            dbConn.Close()
            dbConn.Dispose()

            'SET THE COMMENTS COUNT. AN ALTERNATIVE TO THIS WOULD BE THE USE OF A DB BUILT-IN DATA RETURN VIA STORED PROC WHICH IS NOT POSSIBLE FOR THIS DB SETUP.
            Dim dbQueryConn As OleDbConnection
            Dim dbQueryS As String
            Dim userReading As OleDbDataReader
            Dim dbComm As OleDbCommand

            'GET INFO
            dbQueryConn = New OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            ' The view returns one count row per user. A user with no comments has no row, which
            ' is handled below as 0.
            dbQueryS = "SELECT * from NUM_COMMENTS_VIEW WHERE USER_UNAME=@f1"

            dbComm = New OleDbCommand(dbQueryS, dbQueryConn)
            dbComm.CommandType = CommandType.Text

            'VALIDATE THE USER NAME
            If Request.Params.Item("User") = "" Then
                ' Request.Params returns Nothing when the parameter is missing, and VB treats
                ' Nothing as equal to "". A missing or empty "User" therefore shows 0 without
                ' querying.
                lbl_ProfileStatsComments.Text = "0"
            Else
                dbComm.Parameters.AddWithValue("@f1", Request.Params.Item("User"))

                'OPEN CONNECTION AND EXECUTE PARAMETERIZED STATEMENT
                dbQueryConn.Open()
                userReading = dbComm.ExecuteReader

                'USER PREVIOUSLY LOGGED. USE HISTORICAL SAVED DATA FROM DB
                If userReading.HasRows Then
                    ' If the count column is null, the label keeps its markup default.
                    userReading.Read()
                    'GET COMMENTS COUNT AND TREAT DB AS NULLABLE
                    If Not IsDBNull(userReading.Item("NumComments")) Then lbl_ProfileStatsComments.Text = userReading.Item("NumComments")
                Else
                    'NO INFORMATION FOUND ACCOUNT FOR CELL BLANK AFTER PARAMETERIZED QUERY 0 COMMENTS RETURNED
                    lbl_ProfileStatsComments.Text = "0"
                End If
            End If
            'CLOSE DB OBJECTS.
            dbQueryConn.Close()
            dbQueryConn.Dispose()

            'SET THE RECIPES COUNT. AN ALTERNATIVE TO THIS WOULD BE THE USE OF A DB BUILT-IN DATA RETURN VIA STORED PROC WHICH IS NOT POSSIBLE FOR THIS DB SETUP.
            Dim dbQueryConn1 As OleDbConnection
            Dim dbQueryS1 As String
            Dim userReading1 As OleDbDataReader
            Dim dbComm1 As OleDbCommand
            'GET INFO
            dbQueryConn1 = New OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            dbQueryS1 = "SELECT * from NUM_RECIPE_VIEW WHERE USER_UNAME=@f1"

            dbComm1 = New OleDbCommand(dbQueryS1, dbQueryConn1)
            dbComm1.CommandType = CommandType.Text

            'VALIDATE THE USER NAME
            If Request.Params.Item("User") = "" Then
                lbl_ProfileStatsRecipes.Text = "0"
            Else
                dbComm1.Parameters.AddWithValue("@f1", Request.Params.Item("User"))

                'OPEN CONNECTION AND EXECUTE PARAMETERIZED STATEMENT
                dbQueryConn1.Open()
                userReading1 = dbComm1.ExecuteReader

                'USER PREVIOUSLY LOGGED. USE HISTORICAL SAVED DATA FROM DB
                If userReading1.HasRows Then
                    userReading1.Read()
                    'GET RECIPES COUNT AND TREAT DB AS NULLABLE
                    If Not IsDBNull(userReading1.Item("NumRecipes")) Then lbl_ProfileStatsRecipes.Text = userReading1.Item("NumRecipes")
                Else
                    'NO INFORMATION FOUND ACCOUNT FOR CELL BLANK AFTER PARAMETERIZED QUERY 0 RECIPES RETURNED
                    lbl_ProfileStatsRecipes.Text = "0"
                End If
            End If
            'CLOSE DB OBJECTS.
            dbQueryConn1.Close()
            dbQueryConn1.Dispose()

            'SET THE RATINGS COUNT. AN ALTERNATIVE TO THIS WOULD BE THE USE OF A DB BUILT-IN DATA RETURN VIA STORED PROC WHICH IS NOT POSSIBLE FOR THIS DB SETUP.
            Dim dbQueryConn2 As OleDbConnection
            Dim dbQueryS2 As String
            Dim userReading2 As OleDbDataReader
            Dim dbComm2 As OleDbCommand
            'GET INFO
            dbQueryConn2 = New OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            ' This view supplies the user's rating total.
            dbQueryS2 = "SELECT * from STAT_TOTAL_RATING_USER WHERE USER_UNAME=@f1"

            dbComm2 = New OleDbCommand(dbQueryS2, dbQueryConn2)
            dbComm2.CommandType = CommandType.Text

            'VALIDATE THE USER NAME
            If Request.Params.Item("User") = "" Then
                lbl_ProfileStatsRating.Text = "0"
            Else
                dbComm2.Parameters.AddWithValue("@f1", Request.Params.Item("User"))

                'OPEN CONNECTION AND EXECUTE PARAMETERIZED STATEMENT
                dbQueryConn2.Open()
                userReading2 = dbComm2.ExecuteReader

                'USER PREVIOUSLY LOGGED. USE HISTORICAL SAVED DATA FROM DB
                If userReading2.HasRows Then
                    userReading2.Read()
                    'GET RATINGS TOTAL AND TREAT DB AS NULLABLE
                    If Not IsDBNull(userReading2.Item("TtlUserRating")) Then lbl_ProfileStatsRating.Text = userReading2.Item("TtlUserRating")
                Else
                    'NO INFORMATION FOUND ACCOUNT FOR CELL BLANK AFTER PARAMETERIZED QUERY 0 RATINGS RETURNED
                    lbl_ProfileStatsRating.Text = "0"
                End If
            End If
            'CLOSE DB OBJECTS.
            dbQueryConn2.Close()
            dbQueryConn2.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Saves the edit form to the logged-in user's PROFILE row, whatever the "User" parameter says.
    ''' </summary>
    Protected Sub btn_PrSaveProfile_Click(sender As Object, e As EventArgs) Handles btn_PrSaveProfile.Click

        'ENSURE THE FILE NAME IS EMPTY. IT IS ONLY USED IN THE UPDATE STATEMENT WHEN A PHOTO IS UPLOADED.
        Dim fileToSaveName As String = ""
        If fup_PrPhoto.HasFile Then
            ' A new GUID per upload keeps files from overwriting each other. The name is the
            ' 36-character hyphenated GUID plus ".jpg", and the extension is always .jpg whatever
            ' was uploaded.
            fileToSaveName = Guid.NewGuid().ToString() & ".jpg"

            'CHECK THE FILE HAS FASSED VALIDATION BEFOR SAVING
            If fup_PrPhoto.HasFile Then

                'SAVE THE FILE
                fup_PrPhoto.SaveAs(Request.MapPath("Image") & "/" & fileToSaveName)
            End If
        End If

        'INSERT INFORMATION INTO THE PROFILE TABLE
        'MANAGE THE PHOTO REUPLOAD. IF THE FILE HAS NO FILE THEN DO NOT UPDATE THAT FIELD IN THE PROFILE TABLE

        Dim uploadConn As OleDbConnection
        Dim uploadQuery As String
        Dim odbComm As OleDbCommand

        'GET INFO

        uploadConn = New OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        ' Without a new photo, USER_PHOTO is left out so the stored photo path stays unchanged.
        If fup_PrPhoto.HasFile Then
            ' This is an UPDATE only. If the user has no PROFILE row yet, no row is changed.
            uploadQuery = "UPDATE PROFILE SET USER_FNAME=@f1,USER_LNAME=@f2,CTRY_ID=@f3,USER_DOB=@f4,USER_EMAIL=@f5,USER_BIO=@f6,USER_PHOTO=@f7 WHERE USER_UNAME=@f8"
        Else
            uploadQuery = "UPDATE PROFILE SET USER_FNAME=@f1,USER_LNAME=@f2,CTRY_ID=@f3,USER_DOB=@f4,USER_EMAIL=@f5,USER_BIO=@f6 WHERE USER_UNAME=@f8"
        End If

        odbComm = New OleDbCommand(uploadQuery, uploadConn)
        odbComm.CommandType = CommandType.Text
        ' The parameters must be added in the same order as the placeholders in the query.
        odbComm.Parameters.AddWithValue("@f1", tb_PrFName.Text)
        odbComm.Parameters.AddWithValue("@f2", tb_PrLName.Text)
        odbComm.Parameters.AddWithValue("@f3", ddl_PrCountry.SelectedValue)
        odbComm.Parameters.AddWithValue("@f4", tb_PrDOB.Text)
        odbComm.Parameters.AddWithValue("@f5", tb_PrEmail.Text)
        odbComm.Parameters.AddWithValue("@f6", tb_PrBio.Text)
        If fup_PrPhoto.HasFile Then
            ' @f7 is added only for the photo query, so @f8 always stays last and lines up with
            ' the WHERE placeholder. The stored relative path "Image/<guid>.jpg" matches the
            ' folder the file was saved to.
            odbComm.Parameters.AddWithValue("@f7", "Image/" & fileToSaveName)
        End If
        odbComm.Parameters.AddWithValue("@f8", User.Identity.Name)


        'OPEN CONNECTION AND EXECUTE PARAMETERIZED STATEMENT
        uploadConn.Open()
        odbComm.ExecuteNonQuery()
        'DISPOSE OF DB OBJECTS
        odbComm.Dispose()

        'CLOSE CONNECTIONS
        uploadConn.Close()
        ' After closing, the redirect loads the page as a fresh request. Page_Load then takes the
        ' first-load branch and reads back the saved values. The "User" parameter is set to the
        ' logged-in name so the owner view is shown.
        uploadConn.Dispose()

        'REFRESH THE PAGE TO RELOADUSER INFORMATION AND PROFILE TABS
        Response.Redirect("Profile.aspx?User=" + User.Identity.Name)

    End Sub
End Class
