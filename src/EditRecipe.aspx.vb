Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System
Imports System.IO
Imports System.Data
Imports System.Drawing
Imports System.Data.OleDb
Imports System.Configuration

''' <summary>
''' Lets the recipe's cook or an administrator edit the recipe named by the ID query value, stored
''' through OleDb. Page_Load checks access and, on first load, fills the form and a read-only tag
''' list. Ingredients, methods and photos are added as staged rows whose temp column holds the
''' user's name, and each is shown in a grid as it is added. The change buttons set view-state flags
''' that tell the save handler to delete the recipe's old rows. Saving updates the recipe, rewrites
''' tags if asked, attaches all the user's staged rows, may set the main image, and then returns to
''' the profile.
''' </summary>
Public Class EditRecipe
    Inherits System.Web.UI.Page
    'kept in the page's view state, so it holds for this user's page between postbacks
    Public Property editTags As Boolean
        Get
            ' An unset key gives Nothing and CBool(Nothing) is False, so tags count as unchanged
            ' until btn_ChangeTags_Click sets this.
            Return CBool(ViewState("editTags"))
        End Get
        Set(value As Boolean)
            ' Only btn_ChangeTags_Click sets this; btn_EditRecipe_Click reads it to decide whether
            ' the recipe's tag links are rebuilt.
            ViewState("editTags") = value
        End Set
    End Property

    'Load page, if request param is null go back to index
    'else populates page with details from database
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'Redirects user if parameters are wrong

        If Request.Params("ID") = "" Then
            ' Response.Redirect with one argument ends the response, so nothing below runs for a
            ' missing or empty ID.
            Response.Redirect("Default.aspx")
        End If

        'Only the recipe's cook or an administrator edits it

        Dim connCook As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        ' Returns a row only when the recipe's USER_ID is the PROFILE_ID of the signed-in user
        ' name; an anonymous user has an empty name and so matches no row.
        Dim commandCook As New OleDb.OleDbCommand("SELECT * from RECIPE WHERE REC_ID=@f1 AND USER_ID IN (SELECT PROFILE_ID FROM PROFILE WHERE USER_UNAME=@f2)", connCook)
        ' OleDb fills parameters in the order they are added, so the ID must be added first to
        ' match the REC_ID placeholder.
        commandCook.Parameters.AddWithValue("@f1", Request.QueryString("ID"))
        commandCook.Parameters.AddWithValue("@f2", User.Identity.Name)
        connCook.Open()
        ' Only whether a row exists matters, so the reader is never read and is released when its
        ' connection closes.
        Dim isCook As Boolean = commandCook.ExecuteReader().HasRows
        connCook.Close()
        connCook.Dispose()
        ' Access is refused only when both checks fail, so an administrator may edit any recipe,
        ' including one with no owner row.
        If Not isCook And Not User.IsInRole("administrator") Then
            Response.Redirect("Default.aspx")
        End If

        'Hides the PlaceHolders

        plc_EditTags.Visible = False
        ' These placeholders are hidden on every request, postbacks included. Click handlers run
        ' after Load, so a handler that shows one undoes this for that response.
        plc_CurrentIngredients.Visible = False
        plc_IngredientsNew.Visible = False
        plc_EditIngredientsPt1.Visible = False
        plc_CurrentMethods.Visible = False
        plc_NewMethods.Visible = False
        plc_EditMethodsPt1.Visible = False
        plc_CurrentPhotos.Visible = False
        plc_NewPhotos.Visible = False
        plc_EditPhotosPt1.Visible = False

        'gets recipeID from query string

        Dim recipeID As String = Request.QueryString("ID")

        'Populates recipe details if page is not postback

        If IsPostBack = False Then

            ' The Pt2 placeholders are not in the list above, so this first-load block is the only
            ' place they are hidden.
            plc_EditIngredientsPt2.Visible = False
            plc_EditIngredientsPt1.Visible = False
            plc_CurrentIngredients.Visible = True

            plc_EditMethodsPt2.Visible = False
            plc_EditMethodsPt1.Visible = False
            plc_CurrentMethods.Visible = True

            plc_EditPhotosPt2.Visible = False
            plc_EditPhotosPt1.Visible = False
            plc_CurrentPhotos.Visible = True

            ' The form is filled only on first load, so on a postback the user's typed values are
            ' kept and not replaced from the database.
            Dim conn As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            Dim sqlStatement As String = "SELECT * from RECIPE WHERE REC_ID=@f1"
            Dim command As New OleDb.OleDbCommand(sqlStatement, conn)
            command.CommandType = Data.CommandType.Text
            command.Parameters.AddWithValue("@f1", recipeID)
            conn.Open()

            Dim reader As OleDb.OleDbDataReader
            reader = command.ExecuteReader()
            ' An ID with no matching recipe leaves every field empty and does not redirect.
            If reader.HasRows Then
                reader.Read()
                If Not IsDBNull(reader("REC_NAME")) Then
                    tb_RecipeName.Text = reader("REC_NAME")
                End If
                If Not IsDBNull(reader("TYPE_ID")) Then
                    ' Setting SelectedValue to a value that is not in the list throws, so TYPE_ID
                    ' must match an item in ddl_RecipeType.
                    ddl_RecipeType.SelectedValue = reader("TYPE_ID")
                End If

                If Not IsDBNull(reader("REC_STARS")) Then
                    ' The same holds for the star list: REC_STARS must match one of its items.
                    rbl_RecipeStars.SelectedValue = reader("REC_STARS")
                End If

                If Not IsDBNull(reader("REC_SERVES")) Then
                    tb_RecipeServes.Text = reader("REC_SERVES")
                End If

                If Not IsDBNull(reader("REC_TIME")) Then
                    tb_RecipeTime.Text = reader("REC_TIME")
                End If

                If Not IsDBNull(reader("REC_DESC")) Then
                    tb_RecipeDescription.Text = reader("REC_DESC")
                End If

            End If
            conn.Close()
            conn.Dispose()

            Dim conn2 As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            Dim sqlStatement2 As String = "SELECT * from RECIPE_TAG_TAGNAME_VIEW WHERE REC_ID=@f1"
            Dim command2 As New OleDb.OleDbCommand(sqlStatement2, conn2)
            command2.CommandType = Data.CommandType.Text
            command2.Parameters.AddWithValue("@f1", recipeID)
            conn2.Open()

            ' Tags are joined with commas and no spaces, for example rows "Soup" and "Quick" give
            ' "Soup,Quick"; a recipe with no tags gives "".
            Dim currentTagString As String = ""

            Dim reader2 As OleDb.OleDbDataReader
            reader2 = command2.ExecuteReader()
            While reader2.Read()
                If currentTagString = "" Then
                    currentTagString = reader2("TAG")
                Else
                    currentTagString = currentTagString + "," & reader2("TAG")
                End If
            End While
            conn2.Close()
            conn2.Dispose()

            ' The joined list is shown only, not edited; new tags come from chk_RecipeTag and
            ' tb_RecipeNewTags once tags are changed.
            tb_CurrentTags.Enabled = False
            tb_CurrentTags.Text = currentTagString

        End If

    End Sub

    'User cancel in cancel button

    Protected Sub btn_CancelRecipe_Click(sender As Object, e As EventArgs) Handles btn_CancelRecipe.Click
        ' Nothing is saved, and rows staged under this user's name stay in their tables until a
        ' later save attaches them or the photos change clears staged photos.
        Dim userName As String = HttpContext.Current.User.Identity.Name
        Response.Redirect("~//Profile.aspx?User=" & userName)

    End Sub

    'User send an edit request

    Protected Sub btn_EditRecipe_Click(sender As Object, e As EventArgs) Handles btn_EditRecipe.Click

        ' saving the edited recipe details to db

        Dim conn As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)

        ' Only these six columns are written, taken from whatever the form holds when the button
        ' is pressed.
        Dim sqlStatement As String = "UPDATE RECIPE SET REC_NAME=@f1,TYPE_ID=@f2,REC_STARS=@f3,REC_SERVES=@f4,REC_TIME=@f5,REC_DESC=@f6 WHERE REC_ID=@f7"
        Dim command As New OleDb.OleDbCommand(sqlStatement, conn)
        command.CommandType = Data.CommandType.Text
        ' Binding is by position, so the values must be added in the order of the placeholders,
        ' @f1 through @f7.
        command.Parameters.AddWithValue("@f1", tb_RecipeName.Text)
        command.Parameters.AddWithValue("@f2", ddl_RecipeType.SelectedValue)
        command.Parameters.AddWithValue("@f3", rbl_RecipeStars.SelectedValue)
        command.Parameters.AddWithValue("@f4", tb_RecipeServes.Text)
        command.Parameters.AddWithValue("@f5", tb_RecipeTime.Text)
        command.Parameters.AddWithValue("@f6", tb_RecipeDescription.Text)
        ' This is the seventh value added, so by position it fills the REC_ID placeholder in the
        ' WHERE clause.
        command.Parameters.AddWithValue("@f6", Request.QueryString("ID"))
        conn.Open()
        ' The shared connection stays open, and the new-tag inserts below run on it before it is
        ' closed.
        command.ExecuteNonQuery()

        ' user choose the tage

        If editTags = True Then
            Dim tagsArray As String()

            'delete all the old tag for this recipe
            Dim connTagDelete As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            Dim sqlStatementTagDelete As String = "DELETE from RECIPE_TAG where REC_ID=@f1 "
            Dim commandTagDelete As New OleDb.OleDbCommand(sqlStatementTagDelete, connTagDelete)
            commandTagDelete.CommandType = Data.CommandType.Text
            commandTagDelete.Parameters.AddWithValue("@f1", Request.QueryString("ID"))
            connTagDelete.Open()
            commandTagDelete.ExecuteNonQuery()
            commandTagDelete.Dispose()
            connTagDelete.Close()
            connTagDelete.Dispose()

            Dim connTag As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)

            Dim sqlStatementTag As String = "INSERT into RECIPE_TAG(REC_ID,TAG_ID) Values (@f1,@f2)"

            connTag.Open()

            ' One insert runs per checked item; its Value is used as the TAG_ID.
            For Each li As ListItem In chk_RecipeTag.Items
                If li.Selected Then

                    Dim commandTag As New OleDb.OleDbCommand(sqlStatementTag, connTag)
                    commandTag.CommandType = Data.CommandType.Text
                    commandTag.Parameters.AddWithValue("@f1", Request.QueryString("ID"))
                    commandTag.Parameters.AddWithValue("@f2", li.Value)
                    commandTag.ExecuteNonQuery()

                End If

            Next
            connTag.Close()
            connTag.Dispose()

            ' The typed text is split on commas, for example "spicy,,vegan" gives "spicy", "" and
            ' "vegan"; blank or whitespace pieces are skipped, and the piece is stored as split,
            ' surrounding spaces included.
            tagsArray = tb_RecipeNewTags.Text.Split(",")

            For Each str As String In tagsArray

                If str.Trim() <> "" Then

                    Dim sqlStatementTagCreate As String = "INSERT INTO Tag(Tag) VALUES(@f1)"

                    Dim commandTagCreate As New OleDb.OleDbCommand(sqlStatementTagCreate, conn)
                    commandTagCreate.CommandType = Data.CommandType.Text
                    commandTagCreate.Parameters.AddWithValue("@f1", str)
                    commandTagCreate.ExecuteNonQuery()

                    ' The highest TAG_ID is taken as the id of the tag just inserted, and it links
                    ' the new tag to this recipe.
                    Dim command2TagCreate As New OleDb.OleDbCommand("SELECT TOP 1 TAG_ID from TAG ORDER BY TAG_ID DESC", conn)
                    Dim reader As OleDb.OleDbDataReader
                    reader = command2TagCreate.ExecuteReader()
                    reader.Read()

                    Dim newTagID = reader.GetValue(0)
                    reader.Close()

                    Dim commandTagCreateLink As New OleDb.OleDbCommand(sqlStatementTag, conn)
                    commandTagCreateLink.CommandType = Data.CommandType.Text
                    commandTagCreateLink.Parameters.AddWithValue("@f1", Request.QueryString("ID"))
                    commandTagCreateLink.Parameters.AddWithValue("@f2", newTagID)
                    commandTagCreateLink.ExecuteNonQuery()

                End If

            Next

            ' End user define new tag

        End If
        conn.Close()
        conn.Dispose()

        'the old ingredients go when the user has changed them

        If ViewState("editIngredients") Then
            Dim connIngredientsDelete As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            Dim sqlStatementIngredientsDelete As String = "DELETE from INGREDIENT where REC_ID=@f1 "
            Dim commandIngredientsDelete As New OleDb.OleDbCommand(sqlStatementIngredientsDelete, connIngredientsDelete)
            commandIngredientsDelete.CommandType = Data.CommandType.Text
            commandIngredientsDelete.Parameters.AddWithValue("@f1", Request.QueryString("ID"))
            connIngredientsDelete.Open()
            commandIngredientsDelete.ExecuteNonQuery()
            commandIngredientsDelete.Dispose()
            connIngredientsDelete.Close()
            connIngredientsDelete.Dispose()
        End If

        'linking ingredients to this recipe_ID

        Dim conn1 As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)

        ' This runs on every save, whether or not ingredients were changed. Each row staged under
        ' the user's name gets this recipe's ID, and its temp column is set to False so it no
        ' longer matches the name. For example, two rows added by "ann" both move to the recipe.
        Dim sqlStatement1 As String = "UPDATE INGREDIENT SET REC_ID=@f1,ING_TEMP=@f2 WHERE ING_TEMP=@f3"
        Dim command1 As New OleDb.OleDbCommand(sqlStatement1, conn1)
        command1.CommandType = Data.CommandType.Text
        command1.Parameters.AddWithValue("@f1", Request.QueryString("ID"))
        command1.Parameters.AddWithValue("@f2", False)
        command1.Parameters.AddWithValue("@f3", User.Identity.Name)
        conn1.Open()
        command1.ExecuteNonQuery()
        conn1.Close()
        conn1.Dispose()

        'the old methods go when the user has changed them

        If ViewState("editMethods") Then
            Dim connMethodsDelete As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            Dim sqlStatementMethodsDelete As String = "DELETE from METHOD where REC_ID=@f1 "
            Dim commandMethodsDelete As New OleDb.OleDbCommand(sqlStatementMethodsDelete, connMethodsDelete)
            commandMethodsDelete.CommandType = Data.CommandType.Text
            commandMethodsDelete.Parameters.AddWithValue("@f1", Request.QueryString("ID"))
            connMethodsDelete.Open()
            commandMethodsDelete.ExecuteNonQuery()
            commandMethodsDelete.Dispose()
            connMethodsDelete.Close()
            connMethodsDelete.Dispose()
        End If

        'linking methods to this recipe_ID

        Dim conn2 As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)

        ' Staged steps are attached the same way and keep the order of their rows; there is no
        ' step number in this update.
        Dim sqlStatement2 As String = "UPDATE METHOD SET REC_ID=@f1,METHOD_TEMP=@f2 WHERE METHOD_TEMP=@f3"
        Dim command2 As New OleDb.OleDbCommand(sqlStatement2, conn2)
        command2.CommandType = Data.CommandType.Text
        command2.Parameters.AddWithValue("@f1", Request.QueryString("ID"))
        command2.Parameters.AddWithValue("@f2", False)
        command2.Parameters.AddWithValue("@f3", User.Identity.Name)
        conn2.Open()
        command2.ExecuteNonQuery()
        conn2.Close()
        conn2.Dispose()

        'the old photos go when the user has changed them

        If ViewState("editPhotos") Then
            Dim connPhotosDelete As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            Dim sqlStatementPhotosDelete As String = "DELETE from GALLERY where RECIPE_ID=@f1 "
            Dim commandPhotosDelete As New OleDb.OleDbCommand(sqlStatementPhotosDelete, connPhotosDelete)
            commandPhotosDelete.CommandType = Data.CommandType.Text
            commandPhotosDelete.Parameters.AddWithValue("@f1", Request.QueryString("ID"))
            connPhotosDelete.Open()
            commandPhotosDelete.ExecuteNonQuery()
            commandPhotosDelete.Dispose()
            connPhotosDelete.Close()
            connPhotosDelete.Dispose()
        End If

        'linking photos to this recipe_ID

        Dim conn3 As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)

        ' Photos use RECIPE_ID rather than REC_ID. Linking must come before the selected photo is
        ' read below, so that its RECIPE_ID already holds this recipe.
        Dim sqlStatement3 As String = "UPDATE GALLERY SET RECIPE_ID=@f1,GALLERY_TEMP=@f2 WHERE GALLERY_TEMP=@f3"
        Dim command3 As New OleDb.OleDbCommand(sqlStatement3, conn3)
        command3.CommandType = Data.CommandType.Text
        command3.Parameters.AddWithValue("@f1", Request.QueryString("ID"))
        command3.Parameters.AddWithValue("@f2", False)
        command3.Parameters.AddWithValue("@f3", User.Identity.Name)
        conn3.Open()
        command3.ExecuteNonQuery()
        conn3.Close()
        conn3.Dispose()

        ' setting the mainImageGallery
        Dim row As GridViewRow = grd_NewPhotos.SelectedRow
        Dim galleryPath As String = ""
        Dim galleryRecipeID As String = ""


        If Not row Is Nothing Then
            Dim conn4 As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)

            Dim sqlStatement4 As String = "UPDATE GALLERY SET GALLERY_MAIN=@f1 WHERE GALLERY_ID=@f2"
            Dim command4 As New OleDb.OleDbCommand(sqlStatement4, conn4)
            command4.CommandType = Data.CommandType.Text
            command4.Parameters.AddWithValue("@f1", True)
            ' The second cell of the selected row holds the GALLERY_ID as display text.
            command4.Parameters.AddWithValue("@f2", row.Cells(1).Text)
            conn4.Open()
            command4.ExecuteNonQuery()
            conn4.Close()
            conn4.Dispose()

            Dim conn5 As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            ' Reads the photo's stored path and its recipe id, which the update at 330 has just
            ' set.
            Dim sqlStatement5 As String = "SELECT * from GALLERY WHERE GALLERY_ID=@f1"
            Dim command5 As New OleDb.OleDbCommand(sqlStatement5, conn5)
            command5.CommandType = Data.CommandType.Text
            command5.Parameters.AddWithValue("@f1", row.Cells(1).Text)
            conn5.Open()

            Dim reader As OleDb.OleDbDataReader
            reader = command5.ExecuteReader()
            If reader.HasRows Then
                reader.Read()
                If Not IsDBNull(reader("GALLERY_PATH")) Then
                    galleryPath = reader("GALLERY_PATH")
                End If
                If Not IsDBNull(reader("RECIPE_ID")) Then
                    galleryRecipeID = reader("RECIPE_ID")
                End If
            End If
            conn5.Close()
            conn5.Dispose()
        End If

        'setting the main image of this recipe, when one was selected

        If Not row Is Nothing Then
            Dim conn6 As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)

            Dim sqlStatement6 As String = "UPDATE RECIPE SET REC_IMAGE=@f1 WHERE REC_ID=@f2"
            Dim command6 As New OleDb.OleDbCommand(sqlStatement6, conn6)
            command6.CommandType = Data.CommandType.Text
            command6.Parameters.AddWithValue("@f1", galleryPath)
            command6.Parameters.AddWithValue("@f2", galleryRecipeID)
            conn6.Open()
            command6.ExecuteNonQuery()
            conn6.Close()
            conn6.Dispose()
        End If

        ' After a save the user always goes to their own profile page, not back to the recipe.
        Response.Redirect("~//Profile.aspx?User=" & HttpContext.Current.User.Identity.Name)

    End Sub

    'User change the tags
    'the old tags are deleted from RECIPE_TAG table when the recipe is saved
    'showing dropdown lists and text  box to receive a new tag

    Protected Sub btn_ChangeTags_Click(sender As Object, e As EventArgs) Handles btn_ChangeTags.Click
        ' Showing the tag editor in this response is enough, because Page_Load hides it on every
        ' request; the flag in view state is what carries the choice to the save.
        plc_EditTags.Visible = True
        editTags = True

    End Sub

    'User change the Ingredients
    'the old Ingredients are deleted from INGREDIENT table when the recipe is saved
    'seting the current ingredient place holder to false
    'seting the new ingredient place holder to true

    Protected Sub btnChangeIngredients_Click(sender As Object, e As EventArgs) Handles btnChangeIngredients.Click
        ' Pt2 is shown here and is not hidden by Page_Load on postbacks, while Pt1 is hidden again
        ' on every request until this button or the add handler shows it.
        plc_EditIngredientsPt1.Visible = True
        plc_EditIngredientsPt2.Visible = True
        plc_CurrentIngredients.Visible = False
        plc_IngredientsNew.Visible = True
        btnChangeIngredients.Visible = False
        ' This key is read directly by the save handler; unlike editTags it has no property
        ' wrapper.
        ViewState("editIngredients") = True

    End Sub

    'User change the Methods
    'the old methods are deleted from METHOD table when the recipe is saved
    'seting the current methods place holder to false
    'seting the new methods place holder to true

    Protected Sub btnChangeMethods_Click(sender As Object, e As EventArgs) Handles btnChangeMethods.Click
        plc_EditMethodsPt1.Visible = True
        plc_EditMethodsPt2.Visible = True
        plc_CurrentMethods.Visible = False
        plc_NewMethods.Visible = True
        btnChangeMethods.Visible = False
        ' Tells the save handler to delete the recipe's current METHOD rows before the staged ones
        ' are attached.
        ViewState("editMethods") = True

    End Sub

    'User change the photos
    'the old gallery photos are deleted from GALLERY table when the recipe is saved
    'showing fileUpload control plus button gallery
    'hiding panel current photo
    'showing panel new photo
    Protected Sub btnChangePhotos_Click(sender As Object, e As EventArgs) Handles btnChangePhotos.Click
        plc_EditPhotosPt1.Visible = True
        plc_EditPhotosPt2.Visible = True
        plc_CurrentPhotos.Visible = False
        plc_NewPhotos.Visible = True
        btnChangePhotos.Visible = False
        ' The photos flag works like the ingredient and method flags.
        ViewState("editPhotos") = True

        Dim conn1 As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        ' Staged photos this user left from an earlier unsaved edit are removed, so the new
        ' gallery starts empty. Only database rows are deleted; the image files stay on disk.
        Dim sqlStatement1 As String = "DELETE from GALLERY where GALLERY_TEMP=@f1 "
        Dim command1 As New OleDb.OleDbCommand(sqlStatement1, conn1)
        command1.CommandType = Data.CommandType.Text
        command1.Parameters.AddWithValue("@f1", User.Identity.Name)
        conn1.Open()
        command1.ExecuteNonQuery()
        command1.Dispose()
        conn1.Close()
        conn1.Dispose()
    End Sub

    'User add a new ingredients
    'Adding ingredient to INGREDIENT table
    'populating gridNewIngredients data from DB

    Protected Sub btn_AddToIngredients_Click(sender As Object, e As EventArgs) Handles btn_AddToIngredients.Click
        ' The entry fields are hidden again after each add; the grid of staged ingredients stays
        ' visible.
        plc_EditIngredientsPt1.Visible = False
        plc_IngredientsNew.Visible = True

        Dim connection As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        connection.Open()

        Dim command As OleDb.OleDbCommand
        Dim sqlStatement = "INSERT INTO INGREDIENT (ING_QTY,ING_DESC,ING_TEMP) VALUES (@f1,@f2,@f3)"

        command = New OleDb.OleDbCommand(sqlStatement, connection)
        command.CommandType = Data.CommandType.Text
        ' Quantity and description are stored as typed, with no checks; an empty entry still adds
        ' a row.
        command.Parameters.AddWithValue("@f1", ing_Qty.Text)
        command.Parameters.AddWithValue("@f2", ing_Desc.Text)
        ' The user's name marks the row as staged; the save handler finds rows by this value and
        ' attaches them to the recipe.
        command.Parameters.AddWithValue("@f3", User.Identity.Name)
        command.ExecuteNonQuery()
        command.Dispose()

        ing_Qty.Text = ""
        ing_Desc.Text = ""

        Dim sqlStatement2 = "SELECT * FROM INGREDIENT WHERE ING_TEMP=@f1"
        Dim command2 As New OleDb.OleDbCommand(sqlStatement2, connection)
        command2.CommandType = Data.CommandType.Text
        command2.Parameters.AddWithValue("@f1", User.Identity.Name)
        ' The grid is bound straight to the open reader, so DataBind must run before the
        ' connection is closed below.
        Dim drIngredients As OleDb.OleDbDataReader = command2.ExecuteReader

        ' The grid shows every row staged under this user's name, including ones staged for
        ' another recipe that were never saved.
        grd_IngredientsNew.DataSource = drIngredients
        grd_IngredientsNew.DataBind()

        connection.Close()
        connection.Dispose()
    End Sub

    'User add amethod
    'Adding method to METHOD table
    'populating grd_MethodNew data from db

    Protected Sub btn_AddToMethods_Click(sender As Object, e As EventArgs) Handles btn_AddToMethods.Click
        plc_EditMethodsPt1.Visible = False
        plc_NewMethods.Visible = True

        Dim connection As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        connection.Open()

        Dim command As OleDb.OleDbCommand
        ' Each step is inserted as a new staged row under the user's name, in the same way as
        ' ingredients.
        Dim sqlStatement = "INSERT INTO METHOD (METHOD_DESC,METHOD_TEMP) VALUES (@f1,@f2)"
        command = New OleDb.OleDbCommand(sqlStatement, connection)
        command.CommandType = Data.CommandType.Text
        command.Parameters.AddWithValue("@f1", meth_Desc.Text)
        command.Parameters.AddWithValue("@f2", User.Identity.Name)
        command.ExecuteNonQuery()
        command.Dispose()

        meth_Desc.Text = ""

        Dim sqlStatement2 = "SELECT * FROM METHOD WHERE METHOD_TEMP=@f1"
        Dim command2 As New OleDb.OleDbCommand(sqlStatement2, connection)
        command2.CommandType = Data.CommandType.Text
        command2.Parameters.AddWithValue("@f1", User.Identity.Name)
        ' Binding reads every staged step before the connection closes.
        Dim drSteps As OleDb.OleDbDataReader = command2.ExecuteReader

        grd_MethodNew.DataSource = drSteps
        grd_MethodNew.DataBind()

        connection.Close()
        connection.Dispose()
    End Sub

    'User add a photo to the recipe
    'Adding photo to GALLERY table
    'populating grd_NewPhotos data from DB

    Protected Sub btn_AddToGallery_Click(sender As Object, e As EventArgs) Handles btn_AddToGallery.Click
        ' The placeholders are switched before the file check, so they change even when no file
        ' was sent.
        plc_EditPhotosPt1.Visible = False
        plc_NewPhotos.Visible = True

        Dim ImageSize As Integer = 0
        Dim ImageHeight As Integer = 0
        Dim ImageWidth As Integer = 0

        ' A new GUID names each upload, so two uploads never share a file name; ".jpg" is added
        ' whatever the real format.
        Dim GalleryImage As Guid = Guid.NewGuid()
        Dim GalleryImageString As String = GalleryImage.ToString() + ".jpg"

        If fup_Gallery.HasFile Then
            ' The file is written into the Image folder under the page's directory before its size
            ' and dimensions are read from disk.
            fup_Gallery.SaveAs(Request.MapPath("Image") & "/" & GalleryImageString)

            Dim fInfo As FileInfo = My.Computer.FileSystem.GetFileInfo(Request.MapPath("Image") & "/" & GalleryImageString)
            ' FileInfo.Length is a Long and is narrowed to Integer here.
            ImageSize = fInfo.Length

            Dim fullSizePath As String = Request.MapPath("Image") & "/" & GalleryImageString
            ' Image.FromFile throws if the saved file is not an image GDI+ can read, and the
            ' upload then stops after the file has been written.
            Dim uploadedImage As Drawing.Image = Drawing.Image.FromFile(fullSizePath)
            ImageHeight = uploadedImage.Size.Height
            ImageWidth = uploadedImage.Size.Width

            ' Disposing releases the file lock that Image.FromFile keeps on the file.
            uploadedImage.Dispose()

        Else
            ' Without a file nothing is inserted and the grid is not rebound.
            Exit Sub
        End If

        Dim connectionInsert As New OleDb.OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        connectionInsert.Open()
        Dim command As OleDb.OleDbCommand

        Dim sqlStatementInsert = "INSERT INTO GALLERY (GALLERY_PATH,GALLERY_SIZE,GALLERY_WIDTH,GALLERY_HEIGHT,GALLERY_TEMP) VALUES (@f1,@f2,@f3,@f4,@f5)"

        command = New OleDb.OleDbCommand(sqlStatementInsert, connectionInsert)
        command.CommandType = Data.CommandType.Text
        ' The stored path is relative, "Image/" plus the file name, and the save handler copies it
        ' into REC_IMAGE when this photo is chosen as main.
        command.Parameters.AddWithValue("@f1", "Image/" & GalleryImageString)
        command.Parameters.AddWithValue("@f2", ImageSize)
        command.Parameters.AddWithValue("@f3", ImageWidth)
        command.Parameters.AddWithValue("@f4", ImageHeight)
        command.Parameters.AddWithValue("@f5", User.Identity.Name)
        command.ExecuteNonQuery()
        command.Dispose()

        Dim sqlStatement2 = "SELECT * FROM GALLERY WHERE GALLERY_TEMP=@f1"
        Dim command2 As New OleDb.OleDbCommand(sqlStatement2, connectionInsert)
        command2.CommandType = Data.CommandType.Text
        command2.Parameters.AddWithValue("@f1", User.Identity.Name)
        ' The grid lists every photo staged under this user's name, which lets a row be selected
        ' as the main image before saving.
        Dim drPhotos As OleDb.OleDbDataReader = command2.ExecuteReader

        grd_NewPhotos.DataSource = drPhotos
        grd_NewPhotos.DataBind()

        connectionInsert.Close()
        connectionInsert.Dispose()

    End Sub

End Class
