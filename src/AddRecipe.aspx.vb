Imports System.Web.UI.WebControls
Imports System.IO
Imports System.Drawing

Public Class AddRecipe
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' On the first request this clears the user's leftover staged rows and then binds the three
    ''' grids. On postbacks it only resets the title, so the grids keep what they showed before and
    ''' each add handler rebinds its own grid.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AddRecTitle.Text = "Add Recipe"
        Dim Recipe_Type as string = Request.querystring("Type")
        ' Request.QueryString returns Nothing when Type is absent, and in VB Nothing = "" is True.
        ' So both a missing key and "?Type=" show "Add Recipe", while any other value, such as
        ' "?Type=x", shows "Edit Recipe".
        If Recipe_Type = "" Then
            AddRecTitle.Text = "Add Recipe"
        Else
            AddRecTitle.Text = "Edit Recipe"
        End If

        ' Staged gallery, ingredient and method rows are marked with the user's login name in
        ' their *_TEMP column. Deleting them on first load means rows staged during an earlier,
        ' unfinished visit are not attached to the recipe saved from this one.
        If Not IsPostBack Then 'Clears this user's TEMP DATA
            '-------------------------------
                'Deletes staging gallery details
                Dim connectionDelGal As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
                ' Each of the three deletes opens and closes its own connection and touches only
                ' rows whose marker equals the current user name.
                Dim sqlDelGal As String = "DELETE from GALLERY where GALLERY_TEMP=@f1 "
                Dim commandDelGal As New OleDb.OleDbCommand(sqlDelGal, connectionDelGal)
                commandDelGal.CommandType = CommandType.Text
                commandDelGal.Parameters.AddWithValue("@f1", User.Identity.Name)
                connectionDelGal.Open()
                commandDelGal.ExecuteNonQuery()
                commandDelGal.Dispose()
                connectionDelGal.Close()
                connectionDelGal.Dispose()


                'Deletes staging ingredient details
                Dim connectionDelIng As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
                Dim sqlDelIng As String = "DELETE from INGREDIENT where ING_TEMP=@f1 "
                Dim commandDelIng As New OleDb.OleDbCommand(sqlDelIng, connectionDelIng)
                commandDelIng.CommandType = CommandType.Text
                commandDelIng.Parameters.AddWithValue("@f1", User.Identity.Name)
                connectionDelIng.Open()
                commandDelIng.ExecuteNonQuery()
                commandDelIng.Dispose()
                connectionDelIng.Close()
                connectionDelIng.Dispose()
                '----------------------------
                'Deletes staging method details
                Dim connectionDelMeth As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
                Dim sqlDelMeth As String = "DELETE from METHOD where METHOD_TEMP=@f1 "
                Dim commandDelMeth As New OleDb.OleDbCommand(sqlDelMeth, connectionDelMeth)
                commandDelMeth.CommandType = CommandType.Text
                commandDelMeth.Parameters.AddWithValue("@f1", User.Identity.Name)
                connectionDelMeth.Open()
                commandDelMeth.ExecuteNonQuery()
                commandDelMeth.Dispose()
                connectionDelMeth.Close()
                connectionDelMeth.Dispose()
                '----------------------------
            '-------------------------------
        End If



        ' This block runs after the deletes above, so on a normal first load the three queries
        ' find no staged rows and the grids bind empty.
        If Not IsPostBack Then

            Dim connection As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)

            'Staging gallery retrieval
            '-------------------------------
            'Connection to Database
                Dim sqlGal As String = "SELECT * FROM GALLERY WHERE GALLERY_TEMP=@f1"
                Dim command As New OleDb.OleDbCommand(sqlGal, connection)
                command.CommandType = CommandType.Text
                command.Parameters.AddWithValue("@f1", User.Identity.Name)
                connection.Open()
                Dim data_ReadGallery As OleDb.OleDbDataReader = command.ExecuteReader()
                ' The grid reads straight from the open reader, so DataBind must finish before the
                ' connection is closed a line later, or there would be nothing left to read.
                grd_Gallery.DataSource = data_ReadGallery
                grd_Gallery.DataBind()
                connection.Close()
                connection.Dispose()
            '-------------------------------
            'Staging ingredients retrieval
            '-------------------------------
                Dim connectionIng As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
                Dim sqlIng As String = "SELECT * FROM INGREDIENT WHERE ING_TEMP=@f1"
                Dim commandIng As New OleDb.OleDbCommand(sqlIng, connectionIng)
                commandIng.CommandType = CommandType.Text
                commandIng.Parameters.AddWithValue("@f1", User.Identity.Name)
                connectionIng.Open()
                Dim data_read As OleDb.OleDbDataReader = commandIng.ExecuteReader()
                grd_Ingredients.DataSource = data_read
                grd_Ingredients.DataBind()
                connectionIng.Close()
                connectionIng.Dispose()

            '-------------------------------
            'Staging Method retrieval
            '-------------------------------
            Dim connectionMeth As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            Dim sqlMeth As String = "SELECT * FROM METHOD WHERE METHOD_TEMP=@f1"
            Dim commandMeth As New OleDb.OleDbCommand(sqlMeth, connectionMeth)
            commandMeth.CommandType = CommandType.Text
            commandMeth.Parameters.AddWithValue("@f1", User.Identity.Name)
            connectionMeth.Open()
            Dim data_readMeth As OleDb.OleDbDataReader = commandMeth.ExecuteReader()
            grd_Method.DataSource = data_readMeth
            grd_Method.DataBind()
            connectionMeth.Close()
            connectionMeth.Dispose()
        End If



   End Sub
    ''' <summary>
    ''' Saves the recipe in a fixed order: look up the user's profile ID, insert the recipe and read
    ''' back its ID, then add the rating and tag links, attach the staged gallery, ingredient and
    ''' method rows, and set the chosen main image. New tags are added last, and the user is sent to
    ''' their profile.
    ''' </summary>
    Protected Sub btn_AddRecipe_Click(sender As Object, e As EventArgs) Handles btn_AddRecipe.Click
        ' The time is captured once so the recipe and its first rating carry the same date string.
        Dim now As DateTime = DateAndTime.Now()
        ' id stays 0 if no PROFILE row matches the user name or its USER_UNAME is null, and that 0
        ' is then written as USER_ID on the recipe and rating.
        Dim id As Integer
        'Query User ID
        Dim connectionQUser As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        Dim sqlQUser As String = "SELECT * from PROFILE WHERE USER_UNAME=@f1"
        Dim commandQUser As New OleDb.OleDbCommand(sqlQUser, connectionQUser)
        commandQUser.CommandType = CommandType.Text
        commandQUser.Parameters.AddWithValue("@f1", User.Identity.Name)
        connectionQUser.Open()
        Dim data_readQUser As OleDb.OleDbDataReader = commandQUser.ExecuteReader()
        If data_readQUser.HasRows Then
            data_readQUser.Read()
            If Not IsDBNull(data_readQUser("USER_UNAME")) Then
                id = data_readQUser("PROFILE_ID")
            End If
        End If
        connectionQUser.Close()
        connectionQUser.Dispose()

        'INSERT INTO RECIPE
            'Inserts the basic recipe details (Minus images) to the Database
            Dim connectionRec As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            ' The values are added in the same order as the column list, which is how OleDb
            ' matches them. The video URL starts empty, the image starts as the placeholder path,
            ' and the star count starts at "1" because the author's own rating is the only one so
            ' far.
            Dim sqlRec As String = "INSERT into RECIPE(REC_NAME,TYPE_ID,REC_STARS,REC_SERVES,REC_TIME,REC_DESC,REC_VIDURL,REC_DATE,USER_ID,REC_IMAGE,REC_STARSTIMES) Values (@f1,@f2,@f3,@f4,@f5,@f6,@f7,@f8,@f9,f10,f11)"
            Dim commandRec As New OleDb.OleDbCommand(sqlRec, connectionRec)
            commandRec.CommandType = CommandType.Text
            commandRec.Parameters.AddWithValue("@f1", tb_RecipeName.Text)
            commandRec.Parameters.AddWithValue("@f2", ddl_RecipeType.SelectedValue)
            commandRec.Parameters.AddWithValue("@f3", rbl_RecipeStars.SelectedValue)
            commandRec.Parameters.AddWithValue("@f4", tb_RecipeServes.Text)
            commandRec.Parameters.AddWithValue("@f5", tb_RecipeTime.Text)
            commandRec.Parameters.AddWithValue("@f6", tb_RecipeDescription.Text)
            commandRec.Parameters.AddWithValue("@f7", "")
            ' Formatted as a four-digit year, two-digit month and two-digit day joined by hyphens;
            ' the rating insert below uses the same format.
            commandRec.Parameters.AddWithValue("@f8", now.ToString("yyyy-MM-dd"))
            commandRec.Parameters.AddWithValue("@f9", id)
            commandRec.Parameters.AddWithValue("@f10", "ui/noImage.jpg")
            commandRec.Parameters.AddWithValue("@f11", "1")
            connectionRec.Open()
            commandRec.ExecuteNonQuery()
            ' Runs on connectionRec, the connection that just did the insert, because @@IDENTITY
            ' reports the identity generated on that connection. connectionRec is left open here
            ' and reused for the new-tag inserts at the end.
            Dim getRecID As OleDb.OleDbCommand = New OleDb.OleDbCommand("SELECT @@IDENTITY", connectionRec)
            Dim intRecId As Integer = CInt(getRecID.ExecuteScalar())

            'INSERT INTO rating
                Dim connectionRating As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
                ' Records the author's chosen stars as the recipe's first rating, tied to the new
                ' recipe ID and the same user ID and date as the recipe row.
                Dim sqlRating As String = "INSERT into RATING(RATING_VALUE,RECIPE_ID,USER_ID,RATING_DATE) Values (@f1,@f2,@f3,@f4)"
                Dim commandRating As New OleDb.OleDbCommand(sqlRating, connectionRating)
                commandRating.CommandType = CommandType.Text
                commandRating.Parameters.AddWithValue("@f1", rbl_RecipeStars.SelectedValue)
                commandRating.Parameters.AddWithValue("@f2", intRecId)
                commandRating.Parameters.AddWithValue("@f3", id)
                commandRating.Parameters.AddWithValue("@f4", now.ToString("yyyy-MM-dd"))
                connectionRating.Open()
                commandRating.ExecuteNonQuery()
                connectionRating.Close()
                connectionRating.Dispose()

            'INSERT INTO recipe_tag

                    Dim connectionRecTag As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
                    Dim sqlRecTag As String = "INSERT into RECIPE_TAG(REC_ID,TAG_ID) Values (@f1,@f2)"

                    ' One connection serves the whole loop, and a fresh command is built for each
                    ' checked box. Unchecked items are skipped, so with nothing checked no
                    ' RECIPE_TAG rows are written here.
                    connectionRecTag.Open()
                        For Each item As ListItem In chk_RecipeTag.Items
                            If item.Selected Then
                                Dim commandRecTag As New OleDb.OleDbCommand(sqlRecTag, connectionRecTag)
                                commandRecTag.CommandType = CommandType.Text
                                commandRecTag.Parameters.AddWithValue("@f1", intRecId)
                                commandRecTag.Parameters.AddWithValue("@f2", item.Value)
                                commandRecTag.ExecuteNonQuery()
                            End if
                        Next
                    connectionRecTag.Close()
                    connectionRecTag.Dispose()


        'Updating gallery images
        '-------------------------------
            Dim connectionLinkGal As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            ' Every gallery row staged under this user's name gets the new recipe ID, and its
            ' marker is overwritten with False. After this, neither the staging queries nor the
            ' Page_Load cleanup, which both match on the user name, will find those rows.
            Dim sqlLinkGal As String = "UPDATE GALLERY SET RECIPE_ID=@f1,GALLERY_TEMP=@f2 WHERE GALLERY_TEMP=@f3"
            Dim commandLinkGal As New OleDb.OleDbCommand(sqlLinkGal, connectionLinkGal)
            commandLinkGal.CommandType = CommandType.Text
            commandLinkGal.Parameters.AddWithValue("@f1", intRecId)
            commandLinkGal.Parameters.AddWithValue("@f2", False)
            commandLinkGal.Parameters.AddWithValue("@f3", User.Identity.Name)
            connectionLinkGal.Open()
            commandLinkGal.ExecuteNonQuery()
            connectionLinkGal.Close()
            connectionLinkGal.Dispose()

            ' SelectedRow is Nothing when the user picked no gallery row. In that case both blocks
            ' below are skipped and REC_IMAGE keeps "ui/noImage.jpg".
            Dim selectedgallery As GridViewRow = grd_Gallery.SelectedRow
            Dim gallpath As String = ""
            Dim gallrecid As String =""

            'find selection - retrieve gallery imgs path by sql query
            'update recipe table - update recimage column with gallimgs path by sql query
            If Not selectedgallery Is Nothing Then

                    Dim connectionSelGal As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
                    ' Cells(1) is read as the gallery ID, so this depends on the grid's second
                    ' column holding GALLERY_ID; reordering the grid's columns changes which value
                    ' is used here and in the SELECT below.
                    Dim sqlSelGal As String = "UPDATE GALLERY SET GALLERY_MAIN=@f1 WHERE GALLERY_ID=@f2"
                    Dim commandSelGal As New OleDb.OleDbCommand(sqlSelGal, connectionSelGal)
                    commandSelGal.CommandType = CommandType.Text
                    commandSelGal.Parameters.AddWithValue("@f1", True)
                    commandSelGal.Parameters.AddWithValue("@f2", selectedgallery.Cells(1).Text)
                    connectionSelGal.Open()
                    commandSelGal.ExecuteNonQuery()
                    connectionSelGal.Close()
                    connectionSelGal.Dispose()

                    Dim connectionGetGal As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
                    ' Reads back the chosen row's stored path and recipe ID so the recipe's image
                    ' can be set from them.
                    Dim sqlGetGal As String = "SELECT * from GALLERY WHERE GALLERY_ID=@f1"
                    Dim commandGetGal As New OleDb.OleDbCommand(sqlGetGal, connectionGetGal)
                    commandGetGal.CommandType = CommandType.Text
                    commandGetGal.Parameters.AddWithValue("@f1", selectedgallery.Cells(1).Text)
                    connectionGetGal.Open()
                    Dim data_readGal As OleDb.OleDbDataReader = commandGetGal.ExecuteReader()
                    If data_readGal.HasRows Then
                        data_readGal.Read()
                        If Not IsDBNull(data_readGal("GALLERY_PATH")) Then
                            gallpath = data_readGal("GALLERY_PATH")
                        End If
                        ' The link update above runs before this read, so a gallery row staged by
                        ' this user already carries the new recipe's ID here. That ID becomes the
                        ' key for the REC_IMAGE update.
                        If Not IsDBNull(data_readGal("RECIPE_ID")) Then
                            gallrecid = data_readGal("RECIPE_ID")
                        End If
                    End If
                    connectionGetGal.Close()
                    connectionGetGal.Dispose()
            End If

            If Not selectedgallery Is Nothing Then
                Dim connectionRecImg As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
                ' Replaces the placeholder image path written at insert time with the chosen
                ' gallery row's path, for example "Image/<guid>.jpg".
                Dim sqlRecImg As String = "UPDATE RECIPE SET REC_IMAGE=@f1 WHERE REC_ID=@f2"
                Dim commandRecImg As New OleDb.OleDbCommand(sqlRecImg, connectionRecImg)
                commandRecImg.CommandType = CommandType.Text
                commandRecImg.Parameters.AddWithValue("@f1", gallpath)
                commandRecImg.Parameters.AddWithValue("@f2", gallrecid)
                connectionRecImg.Open()
                commandRecImg.ExecuteNonQuery()
                connectionRecImg.Close()
                connectionRecImg.Dispose()
            End If

        '-------------------------------

        'Updating ingredients
        '-------------------------------
            Dim connectionLinkIng As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            ' Same pattern as the gallery link: staged ingredients receive the recipe ID, and
            ' their user-name marker is replaced with False.
            Dim sqlLinkIng As String = "UPDATE INGREDIENT SET REC_ID=@f1,ING_TEMP=@f2 WHERE ING_TEMP=@f3"
            Dim commandLinkIng As New OleDb.OleDbCommand(sqlLinkIng, connectionLinkIng)
            commandLinkIng.CommandType = CommandType.Text
            commandLinkIng.Parameters.AddWithValue("@f1", intRecId)
            commandLinkIng.Parameters.AddWithValue("@f2", False)
            commandLinkIng.Parameters.AddWithValue("@f3", User.Identity.Name)
            connectionLinkIng.Open()
            commandLinkIng.ExecuteNonQuery()
            connectionLinkIng.Close()
            connectionLinkIng.Dispose()
        '-------------------------------
        'Updating Method
        '-------------------------------
            Dim connectionLinkMeth As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            ' Same pattern again for the staged method steps.
            Dim sqlLinkMeth As String = "UPDATE METHOD SET REC_ID=@f1,METHOD_TEMP=@f2 WHERE METHOD_TEMP=@f3"
            Dim commandLinkMeth As New OleDb.OleDbCommand(sqlLinkMeth, connectionLinkMeth)
            commandLinkMeth.CommandType = CommandType.Text
            commandLinkMeth.Parameters.AddWithValue("@f1", intRecId)
            commandLinkMeth.Parameters.AddWithValue("@f2", False)
            commandLinkMeth.Parameters.AddWithValue("@f3", User.Identity.Name)
            connectionLinkMeth.Open()
            commandLinkMeth.ExecuteNonQuery()
            connectionLinkMeth.Close()
            connectionLinkMeth.Dispose()
        '-------------------------------






        'INSERT INTO TAG if new tags submitted:

            If tb_RecipeNewTags.Text = "" Then
                ' connectionRec has stayed open since the recipe insert, so it is closed here
                ' before leaving.
                connectionRec.Close()
                connectionRec.Dispose()
                Response.Redirect("~//Profile.aspx?User=" & Web.HttpContext.Current.User.Identity.Name)
            End If
            ' Reached only when new tag text was entered, because Response.Redirect above ends the
            ' request.
            Dim newTagArray() As String
            ' The split is on commas only, so "a, b" gives "a" and " b" with its leading space.
            ' Likewise "a,,b" gives three entries, the middle one empty, and each entry is
            ' inserted as a tag.
            newTagArray = tb_RecipeNewTags.Text.Split(",")
            For Each newTag As String In newTagArray
                'INSERT INTO Tag tagname
                    Dim sqlNewTag As String = "INSERT INTO Tag(Tag) VALUES(@f1)"
                    Dim commandNewTag As New OleDb.OleDbCommand(sqlNewTag, connectionRec)
                    commandNewTag.CommandType = CommandType.Text
                    commandNewTag.Parameters.AddWithValue("@f1", newTag)
                    commandNewTag.ExecuteNonQuery()

                ' The highest TAG_ID is read as the ID of the tag inserted just above, and that ID
                ' is then linked to the recipe.
                Dim getTagID As OleDb.OleDbCommand = New OleDb.OleDbCommand("SELECT TOP 1 TAG_ID from TAG ORDER BY TAG_ID DESC", connectionRec)
                Dim data_readTagID As OleDb.OleDbDataReader = getTagID.ExecuteReader()
                data_readTagID.Read()
                Dim intTagId As Object = data_readTagID.GetValue(0)
                ' The reader must be closed before the next command runs on the same connection,
                ' because OleDb allows only one open reader per connection.
                data_readTagID.Close()

                'Retrieve the taggedid of the newly added tags and INSERT INTO recipe_tag
                Dim commandRecTagNew As New OleDb.OleDbCommand(sqlRecTag, connectionRec)
                commandRecTagNew.CommandType = CommandType.Text
                commandRecTagNew.Parameters.AddWithValue("@f1", intRecId)
                commandRecTagNew.Parameters.AddWithValue("@f2", intTagId)
                commandRecTagNew.ExecuteNonQuery()

            Next
            connectionRec.Close()
            connectionRec.Dispose()
            Response.Redirect("~//Profile.aspx?User=" & Web.HttpContext.Current.User.Identity.Name)
    End Sub
    ''' <summary>
    ''' Saves an uploaded image under a new unique name, measures its byte size and pixel
    ''' dimensions, stages a GALLERY row marked with the user name, and rebinds the gallery grid
    ''' with all of the user's staged images.
    ''' </summary>
    Protected Sub btn_AddToGallery_Click(sender As Object, e As EventArgs) Handles btn_AddToGallery.Click

        'get size and dimensions of image
        Dim intSize As Integer = 0
        Dim intHeight As Integer = 0
        Dim intWidth As Integer = 0

        'Inserting dynamic Image file name -----------------------------------------
        Dim filename As String = Guid.NewGuid().ToString + ".jpg"
        'Inserting dynamic Image file name -----------------------------------------

        'Save image-------------------------------------------------
            If fup_Gallery.HasFile Then
                ' Request.MapPath("Image") resolves the folder relative to this page's location;
                ' the stored path "Image/" plus the file name later points to the same place.
                fup_Gallery.SaveAs(Request.MapPath("Image") & "/" & filename)

                'find picture size
                Dim info As FileInfo = My.Computer.FileSystem.GetFileInfo(Request.MapPath("Image") & "/" & filename)
                ' FileInfo.Length is a Long byte count that is assigned to the Integer intSize.
                intSize = info.Length        'Length will return the size of the picture in bytes

                'find pictyre dimension
                Dim mapSource As String = Request.MapPath("Image") & "/" & filename   'hard coded the pathname where the img is saved
                ' Image.FromFile holds the file open until the image is disposed below, so only
                ' the height and width are read before releasing it.
                Dim imgObject As System.Drawing.Image = System.Drawing.Image.FromFile(mapSource)  'Create an instance of System.Drawing.Image.

                'Define image height/width as integer value
                intHeight = imgObject.Size.Height
                intWidth = imgObject.Size.Width

                'dispose object
                imgObject.Dispose()
            Else
                ' Without an uploaded file nothing is saved or inserted, and the grid keeps what
                ' it showed before.
                Exit Sub
            End If
        'end of picture saving

        'insert img details to db--------------------------------------
        Dim connectGallery As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        connectGallery.Open()


        'insert to database
        Dim sqlInsGallery As String = "INSERT INTO GALLERY (GALLERY_PATH,GALLERY_SIZE,GALLERY_WIDTH,GALLERY_HEIGHT,GALLERY_TEMP) VALUES (@f1,@f2,@f3,@f4,@f5)"
        Dim commandInsGallery As New OleDb.OleDbCommand(sqlInsGallery, connectGallery)
        commandInsGallery.CommandType = CommandType.Text
        commandInsGallery.Parameters.AddWithValue("@f1", "Image/" & filename)
        commandInsGallery.Parameters.AddWithValue("@f2", intSize)
        commandInsGallery.Parameters.AddWithValue("@f3", intWidth)
        commandInsGallery.Parameters.AddWithValue("@f4", intHeight)
        ' The row has no recipe ID yet; the user name in GALLERY_TEMP is what btn_AddRecipe_Click
        ' later uses to claim it.
        commandInsGallery.Parameters.AddWithValue("@f5", User.Identity.Name)
        commandInsGallery.ExecuteNonQuery()
        commandInsGallery.Dispose()

        'retrieve data from db---------------------------------------------

        Dim sqlGalleryRetrieve As String = "SELECT * FROM GALLERY WHERE GALLERY_TEMP=@f1"
        Dim commandGalleryRetrieve As New OleDb.OleDbCommand(sqlGalleryRetrieve, connectGallery)
        commandGalleryRetrieve.CommandType = CommandType.Text
        commandGalleryRetrieve.Parameters.AddWithValue("@f1", User.Identity.Name)
        ' The same open connection runs the insert and then this read, so the new row is included
        ' in what the grid shows. Binding happens before the connection is closed.
        Dim data_read As OleDb.OleDbDataReader = commandGalleryRetrieve.ExecuteReader()
        grd_Gallery.DataSource = data_read
        grd_Gallery.DataBind()

        connectGallery.Close()
        connectGallery.Dispose()


    End Sub

    ''' <summary>
    ''' Stages one ingredient under the user's name, clears the two entry boxes for the next
    ''' ingredient, and rebinds the grid with every ingredient staged so far.
    ''' </summary>
    Protected Sub btn_AddToIngredients_Click(sender As Object, e As EventArgs) Handles btn_AddToIngredients.Click
            Dim connectionIng As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
            connectionIng.Open()


            'insert to database
            Dim sqlIns As String = "INSERT INTO INGREDIENT (ING_QTY,ING_DESC,ING_TEMP) VALUES (@f1,@f2,@f3)"
            Dim commandIns As New OleDb.OleDbCommand(sqlIns, connectionIng)
            commandIns.CommandType = CommandType.Text
            ' Quantity and description are passed as the raw box text, so empty boxes still insert
            ' a row with empty values.
            commandIns.Parameters.AddWithValue("@f1", ing_Qty.Text)
            commandIns.Parameters.AddWithValue("@f2", ing_Desc.Text)
            commandIns.Parameters.AddWithValue("@f3", User.Identity.Name)
            commandIns.ExecuteNonQuery()
            commandIns.Dispose()
            ing_Qty.text = ""
            ing_Desc.Text = ""
        'retrieve data from db---------------------------------------------
            Dim sql As String = "SELECT * FROM INGREDIENT WHERE ING_TEMP=@f1"
            Dim command As New OleDb.OleDbCommand(sql, connectionIng)
            command.CommandType = CommandType.Text
            command.Parameters.AddWithValue("@f1", User.Identity.Name)
            ' The insert above has already run on this connection, so the reader includes the
            ' ingredient just added.
            Dim data_read As OleDb.OleDbDataReader = command.ExecuteReader()
            grd_Ingredients.DataSource = data_read
            grd_Ingredients.DataBind()

            connectionIng.Close()
            connectionIng.Dispose()


    End Sub
    ''' <summary>
    ''' Stages one method step under the user's name in the same way: insert, clear the entry box,
    ''' then rebind the grid from the same open connection.
    ''' </summary>
    Protected Sub btn_AddToMethods_Click(sender As Object, e As EventArgs) Handles btn_AddToMethods.Click
        Dim connectionMeth As New OleDb.OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        connectionMeth.Open()


        'insert to database
        Dim sqlIns As String = "INSERT INTO METHOD (METHOD_DESC,METHOD_TEMP) VALUES (@f1,@f2)"
        Dim commandIns As New OleDb.OleDbCommand(sqlIns, connectionMeth)
        commandIns.CommandType = CommandType.Text
        commandIns.Parameters.AddWithValue("@f1", meth_Desc.Text)
        commandIns.Parameters.AddWithValue("@f2", User.Identity.Name)
        commandIns.ExecuteNonQuery()
        commandIns.Dispose()
        meth_Desc.text = ""
        'retrieve data from db---------------------------------------------
        Dim sql As String = "SELECT * FROM METHOD WHERE METHOD_TEMP=@f1"
        Dim command As New OleDb.OleDbCommand(sql, connectionMeth)
        command.CommandType = CommandType.Text
        command.Parameters.AddWithValue("@f1", User.Identity.Name)
        ' The grid reads the steps in whatever order the database returns them, since the query
        ' has no ORDER BY.
        Dim data_read As OleDb.OleDbDataReader = command.ExecuteReader()
        grd_Method.DataSource = data_read
        grd_Method.DataBind()

        connectionMeth.Close()
        connectionMeth.Dispose()


    End Sub

    ''' <summary>
    ''' The grid's selection is read later through SelectedRow in btn_AddRecipe_Click; this handler
    ''' does nothing itself.
    ''' </summary>
    Sub grd_Gallery_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

End Class
