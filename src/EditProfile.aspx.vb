Imports System.Data.OleDb
Public Class EditProfile
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The fields are filled only on the first GET. On a postback they keep what the user
        ' typed, and the save handler reads those values.
        If Not IsPostBack Then



            Dim CTRY_id As String = ""
            '============ GETTING PROFILE PERSONAL INFO =====================
            Dim myConnection As OleDbConnection = New OleDbConnection( _
                    System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            Dim myCommand As OleDbCommand
            Dim myReader As OleDbDataReader
            Dim mysqlA As String
            mysqlA = "SELECT * from PROFILE WHERE USER_UNAME=@f1"
            myCommand = New OleDbCommand(mysqlA, myConnection)
            myCommand.CommandType = CommandType.Text
            myCommand.Parameters.AddWithValue("@f1", User.Identity.Name)
            myConnection.Open()
            ' Only the first matching row is read. If the user has no profile row, every control
            ' keeps its markup default and CTRY_id stays empty.
            myReader = myCommand.ExecuteReader
            If myReader.HasRows Then
                myReader.Read()
                ' Each editable textbox is set only for a non-null value. The read-only label
                ' beside it uses ToString, which turns a database null into an empty string.
                If Not IsDBNull(myReader.Item("USER_FNAME")) Then
                    tb_PrFName.Text = myReader.Item("USER_FNAME")
                End If
                profile_FirstName.Text = myReader.Item("USER_FNAME").ToString()

                If Not IsDBNull(myReader.Item("USER_LNAME")) Then
                    tb_PrLName.Text = myReader.Item("USER_LNAME")
                End If
                profile_LastName.Text = myReader.Item("USER_LNAME").ToString()

                If Not IsDBNull(myReader.Item("CTRY_ID")) Then
                    ' The stored country ID must match one of the dropdown's item values, because
                    ' SelectedValue rejects a value that is not in the list.
                    ddl_PrCountry.SelectedValue = myReader.Item("CTRY_ID")
                End If
                ' Kept for the country-name lookup below, which needs a second query because
                ' PROFILE stores only the country ID.
                CTRY_id = myReader.Item("CTRY_ID").ToString()

                If Not IsDBNull(myReader.Item("USER_DOB")) Then
                    ' The date is converted to text using the server's current culture, and that
                    ' text is sent back to the database unchanged on save.
                    tb_PrDOB.Text = myReader.Item("USER_DOB")
                End If
                profile_DOB.Text = myReader.Item("USER_DOB").ToString()

                If Not IsDBNull(myReader.Item("USER_EMAIL")) Then
                    tb_PrEmail.Text = myReader.Item("USER_EMAIL")
                End If
                profile_Email.Text = myReader.Item("USER_EMAIL").ToString()

                If Not IsDBNull(myReader.Item("USER_BIO")) Then
                    tb_PrBio.Text = myReader.Item("USER_BIO")
                End If
                profile_Biography.Text = myReader.Item("USER_BIO").ToString()

                ' Holds the relative path written by the save handler: Image/ followed by a GUID
                ' file name.
                profile_Image.ImageUrl = myReader.Item("USER_PHOTO").ToString()

            End If
            myCommand.Dispose()
            myConnection.Close()
            myConnection.Dispose()

            '================ COUNTRY TAKE ======================
            Dim myConnection3 As OleDbConnection = New OleDbConnection( _
                    System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            Dim myCommand3 As OleDbCommand
            Dim myReader3 As OleDbDataReader
            Dim mysqlA3 As String
            mysqlA3 = "SELECT CTRY_NAME from COUNTRY WHERE CTRY_ID=@f1"
            myCommand3 = New OleDbCommand(mysqlA3, myConnection3)
            myCommand3.CommandType = CommandType.Text
            myCommand3.Parameters.AddWithValue("@f1", CTRY_id)
            myConnection3.Open()
            myReader3 = myCommand3.ExecuteReader
            If myReader3.HasRows Then
                myReader3.Read()
                If Not IsDBNull(myReader3.Item("CTRY_NAME")) Then
                    profile_Country.Text = myReader3.Item("CTRY_NAME")
                End If
            End If
            myCommand3.Dispose()
            myConnection3.Close()
            myConnection3.Dispose()
        End If
    End Sub


    Protected Sub btn_PrSaveProfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PrSaveProfile.Click
        Dim photoName As String = ""
        If fup_PrPhoto.HasFile Then
            ' A new GUID gives each upload a unique name, so a new photo never overwrites an
            ' existing file. The .jpg extension is added whatever type of file was uploaded.
            photoName = Guid.NewGuid().ToString & ".jpg"
            If fup_PrPhoto.HasFile Then
                ' MapPath resolves the Image folder relative to this page's path, which matches
                ' the Image/ prefix stored in the profile.
                fup_PrPhoto.SaveAs(Request.MapPath("Image") & "/" & photoName)
            End If
        End If


        Dim myConnection2 As OleDbConnection = New OleDbConnection( _
                System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        Dim myCommand2 As OleDbCommand
        Dim mysqlA2 As String
        ' When no new file is uploaded, the statement leaves USER_PHOTO out, so the current photo
        ' stays.
        If fup_PrPhoto.HasFile Then
            mysqlA2 = "UPDATE PROFILE SET USER_FNAME=@f1,USER_LNAME=@f2,CTRY_ID=@f3,USER_DOB=@f4,USER_EMAIL=@f5,USER_BIO=@f6,USER_PHOTO=@f7 WHERE USER_UNAME=@f8"
        Else
            mysqlA2 = "UPDATE PROFILE SET USER_FNAME=@f1,USER_LNAME=@f2,CTRY_ID=@f3,USER_DOB=@f4,USER_EMAIL=@f5,USER_BIO=@f6 WHERE USER_UNAME=@f8"
        End If
        myCommand2 = New OleDbCommand(mysqlA2, myConnection2)
        myCommand2.CommandType = CommandType.Text
        myCommand2.Parameters.AddWithValue("@f1", tb_PrFName.Text)
        myCommand2.Parameters.AddWithValue("@f2", tb_PrLName.Text)
        myCommand2.Parameters.AddWithValue("@f3", ddl_PrCountry.SelectedValue)
        myCommand2.Parameters.AddWithValue("@f4", tb_PrDOB.Text)
        myCommand2.Parameters.AddWithValue("@f5", tb_PrEmail.Text)
        myCommand2.Parameters.AddWithValue("@f6", tb_PrBio.Text)
        ' OleDb binds parameters by position, so they are added in the same order as in the SQL
        ' text. @f7 is added only when the statement contains it, and @f8 always comes last.
        If fup_PrPhoto.HasFile Then
            myCommand2.Parameters.AddWithValue("@f7", "Image/" & photoName)
        End If
        myCommand2.Parameters.AddWithValue("@f8", User.Identity.Name)
        myConnection2.Open()
        myCommand2.ExecuteNonQuery()
        myCommand2.Dispose()
        myConnection2.Close()
        myConnection2.Dispose()
        ' The redirect issues a fresh GET, so Page_Load runs its non-postback branch again and
        ' shows the saved values.
        Response.Redirect("EditProfile.aspx")
    End Sub

End Class
