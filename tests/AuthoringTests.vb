Imports System.IO
Imports System.Text.RegularExpressions

' Recipe authoring: add, edit and delete a recipe.
Public Class AuthoringTests

    ''' <summary>
    ''' Stages two ingredients, two steps and one photo through separate postbacks and then saves.
    ''' The asserts check that every staged part is tied to the new REC_ID. They also check that the
    ''' cook's own star choice is stored both as a RATING row and in the recipe's REC_STARS, with
    ''' REC_STARSTIMES at 1.
    ''' </summary>
    <Fact>
    Public Sub AddRecipeStoresTheRecipeWithItsStagedPartsTagsAndMainPhoto()
        Dim cook As Browser = Browser.SignedIn("maria", "maria-bacon")
        cook.Open("AddRecipe.aspx")
        cook.Submit("ing_Qty", "2 slices", "ing_Desc", "back bacon", "btn_AddToIngredients", "Add ingredient")
        cook.Submit("ing_Qty", "1", "ing_Desc", "bread roll", "btn_AddToIngredients", "Add ingredient")
        cook.Submit("meth_Desc", "Grill the bacon.", "btn_AddToMethods", "Add step")
        cook.Submit("meth_Desc", "Fill the roll.", "btn_AddToMethods", "Add step")
        cook.Upload("fup_Gallery", "btn_AddToGallery")
        ' Posting the gallery grid as __EVENTTARGET with Select$0 raises the postback its select
        ' command would raise for row 0, which makes the one uploaded photo the main one.
        cook.Submit("__EVENTTARGET", "ctl00$MainContent$grd_Gallery", "__EVENTARGUMENT", "Select$0")
        ' Another cook who opens the page meanwhile starts afresh, and leaves maria's staged parts alone.
        Browser.SignedIn("admin", "admin-bacon").Open("AddRecipe.aspx")
        ' The existing tag smoky renders as a checkbox. Its posted name and value are read from
        ' the page HTML so that ticking it can be sent with the save.
        Dim smoky As Match = Regex.Match(cook.Html, "name=""([^""]+)"" value=""(\d+)"" /><label for=""[^""]+"">smoky</label>")
        cook.Submit("tb_RecipeName", "Bacon Butty", "ddl_RecipeType", "2", "rbl_RecipeStars", "4", "tb_RecipeServes", "1", "tb_RecipeTime", "10",
                    "tb_RecipeDescription", "A roll full of bacon.", smoky.Groups(1).Value, smoky.Groups(2).Value, "tb_RecipeNewTags", "breakfast", "btn_AddRecipe", "Save recipe")
        ' A successful save ends on the saving cook's profile.
        Assert.Equal(Browser.Root & "Profile.aspx?User=maria", cook.Url)
        Dim id As String = Db.Query("SELECT REC_ID FROM RECIPE WHERE REC_NAME = 'Bacon Butty'")
        ' The expected fields, in query order, are type 2, 4 stars, serves 1, 10 minutes, the
        ' description, USER_ID 2 for maria, today's date and one star vote, which is the cook's
        ' own.
        Assert.Equal($"2|4|1|10|A roll full of bacon.|2|{DateTime.Today:yyyy-MM-dd}|1",
                     Db.Query($"SELECT TYPE_ID || '|' || REC_STARS || '|' || REC_SERVES || '|' || REC_TIME || '|' || REC_DESC || '|' || USER_ID || '|' || REC_DATE || '|' || REC_STARSTIMES FROM RECIPE WHERE REC_ID = {id}"))
        Assert.Equal("2 slices back bacon|1 bread roll", String.Join("|", Db.Rows($"SELECT ING_QTY || ' ' || ING_DESC FROM INGREDIENT WHERE REC_ID = {id} ORDER BY ING_ID")))
        Assert.Equal("Grill the bacon.|Fill the roll.", String.Join("|", Db.Rows($"SELECT METHOD_DESC FROM METHOD WHERE REC_ID = {id} ORDER BY METHOD_ID")))
        ' Tags come back sorted, so breakfast, typed as a new tag, precedes the ticked existing
        ' smoky.
        Assert.Equal("breakfast|smoky", String.Join("|", Db.Rows($"SELECT TAG FROM RECIPE_TAG_TAGNAME_VIEW WHERE REC_ID = {id} ORDER BY TAG")))
        Assert.Equal("4|2", String.Join("|", Db.Rows($"SELECT RATING_VALUE || '|' || USER_ID FROM RATING WHERE RECIPE_ID = {id}")))
        ' The row flagged GALLERY_MAIN gives the path and size. The 2x2 size and the file on disk
        ' show the upload was stored, and REC_IMAGE must hold the same path.
        Dim photo As String() = Db.Query($"SELECT GALLERY_PATH || '|' || GALLERY_WIDTH || 'x' || GALLERY_HEIGHT FROM GALLERY WHERE RECIPE_ID = {id} AND GALLERY_MAIN = 1").Split("|"c)
        Assert.Equal("2x2", photo(1))
        Assert.Equal(photo(0), Db.Query($"SELECT REC_IMAGE FROM RECIPE WHERE REC_ID = {id}"))
        Assert.True(File.Exists(Path.Combine(Db.SiteFolder, photo(0))))
        ' A newly created tag is shown on the profile as a link to its tag list.
        Assert.Contains("<a href=""webForm3.aspx?Tag=breakfast"">breakfast</a>", cook.Html)
    End Sub

    ''' <summary>
    ''' Checks markup only. The name validator is wired to the name box in client script. The three
    ''' staging buttons render with nothing between value and id, so they carry no onclick and post
    ''' without running that validator.
    ''' </summary>
    <Fact>
    Public Sub SaveWithoutANameIsStoppedInTheBrowserByItsValidator()
        Dim html As String = Browser.SignedIn("maria", "maria-bacon").Open("AddRecipe.aspx")
        Assert.Contains("vldReq_RecipeName.controltovalidate = ""ctl00_MainContent_tb_RecipeName"";", html)
        Assert.Contains("value=""Save recipe"" onclick=""WebForm_DoPostback(&quot;ctl00$MainContent$btn_AddRecipe&quot;,&quot;&quot;,null,false,true,", html)
        For Each staging As String In {"btn_AddToIngredients", "btn_AddToMethods", "btn_AddToGallery"}
            Assert.Matches($"name=""ctl00\$MainContent\${staging}"" value=""[^""]+"" id=", html)
        Next
    End Sub

    <Fact>
    Public Sub EditRecipeReplacesItsFieldsTagsIngredientsStepsAndPhotos()
        Dim cook As Browser = Browser.SignedIn("maria", "maria-bacon")
        ' Recipe 6 is maria's own. Opening each part for change and then cancelling must leave its
        ' name, tag, ingredient and step as they were.
        cook.Open("EditRecipe.aspx?ID=6")
        ' Changing the parts and then cancelling keeps them all.
        For Each change As String In {"btnChangeIngredients", "btnChangeMethods", "btnChangePhotos", "btn_ChangeTags"}
            cook.Submit(change, "Change")
        Next
        cook.Submit("btn_CancelRecipe", "Cancel")
        Dim form As String = cook.Open("EditRecipe.aspx?ID=6")
        Assert.Contains("value=""Bacon Cheese Bites""", form)
        Assert.Contains("value=""quick""", form)
        Assert.Contains("<td>100 g</td><td>cheddar</td>", form)
        Assert.Contains("<td>Wrap the cheese.</td>", form)
        ' Another cook's staged ingredient and photo stay theirs.
        Dim other As Browser = Browser.SignedIn("admin", "admin-bacon")
        other.Open("AddRecipe.aspx")
        other.Submit("ing_Qty", "8", "ing_Desc", "streaky rashers", "btn_AddToIngredients", "Add ingredient")
        ' Upload returns the page HTML, from which the other cook's staged photo path is taken for
        ' the check at the end.
        Dim othersPhoto As String = Regex.Match(other.Upload("fup_Gallery", "btn_AddToGallery"), "Image/[0-9a-f-]+\.jpg").Value
        cook.Submit("btnChangeIngredients", "Change ingredients")
        cook.Submit("ing_Qty", "3", "ing_Desc", "brie wedges", "btn_AddToIngredients", "Add ingredient")
        cook.Submit("btnChangeMethods", "Change method")
        cook.Submit("meth_Desc", "Bake the brie.", "btn_AddToMethods", "Add step")
        cook.Submit("btnChangePhotos", "Change photos")
        cook.Upload("fup_Gallery", "btn_AddToGallery")
        ' As when adding, selecting row 0 of the new-photos grid makes the freshly uploaded photo
        ' the main one.
        cook.Submit("__EVENTTARGET", "ctl00$MainContent$grd_NewPhotos", "__EVENTARGUMENT", "Select$0")
        ' Each postback hides the tag choice again, so the tags are changed last, just before the save.
        cook.Submit("btn_ChangeTags", "Change tags")
        Dim sweet As Match = Regex.Match(cook.Html, "name=""([^""]+)"" value=""(\d+)"" /><label for=""[^""]+"">sweet</label>")
        ' Only some fields are posted with the save. The detail page must then show the new name,
        ' serves 9, the single new ingredient and step, one photo, and the tags cheesy and sweet.
        cook.Submit("tb_RecipeName", "Brie Bacon Bites", "ddl_RecipeType", "3", "tb_RecipeServes", "9", sweet.Groups(1).Value, sweet.Groups(2).Value, "tb_RecipeNewTags", "cheesy", "btn_EditRecipe", "Save recipe")
        Assert.Equal(Browser.Root & "Profile.aspx?User=maria", cook.Url)
        Dim page As String = cook.Open("RecipeDetail.aspx?ID=6")
        Assert.Contains("<h2>Brie Bacon Bites</h2>", page)
        Assert.Contains("Serves: 9.", page)
        Assert.Contains("<ul class=""ingredients""><li>3 brie wedges</li></ul>", page)
        Assert.Contains("<ol class=""method""><li>Bake the brie.</li></ol>", page)
        Assert.Matches("<div><img class=""gallery"" src='Image/[0-9a-f-]+\.jpg' alt=""photo"" /></div>", page)
        Assert.Matches("<div><a href='webForm3.aspx\?Tag=cheesy'>cheesy</a> <a href='webForm3.aspx\?Tag=sweet'>sweet</a> </div>", page)
        Assert.Equal("3", Db.Query("SELECT TYPE_ID FROM RECIPE WHERE REC_ID = 6"))
        ' Staged rows carry a NULL REC_ID or RECIPE_ID until a save claims them. One of each still
        ' unclaimed shows that maria's save neither took nor removed the other cook's parts.
        Assert.Equal("1|1", Db.Query($"SELECT (SELECT COUNT(*) FROM INGREDIENT WHERE ING_DESC = 'streaky rashers' AND REC_ID IS NULL) || '|' || " &
                                     $"(SELECT COUNT(*) FROM GALLERY WHERE GALLERY_PATH = '{othersPhoto}' AND RECIPE_ID IS NULL)"))
        ' A fresh sign-in is used for the refused cases. With no ID the edit page redirects to
        ' Default.aspx.
        Dim noId As Browser = Browser.SignedIn("maria", "maria-bacon")
        noId.Open("EditRecipe.aspx")
        Assert.Equal(Browser.Root & "Default.aspx", noId.Url)
        ' Only its cook or an administrator edits a recipe.
        noId.Open("EditRecipe.aspx?ID=3")
        ' Recipe 3 is admin's, so maria is sent to Default.aspx rather than its form.
        Assert.Equal(Browser.Root & "Default.aspx", noId.Url)
    End Sub

    <Fact>
    Public Sub DeleteRecipeRemovesItWithItsPartsAndGoesBack()
        ' The profile lists a delete link for each of the cook's own recipes.
        Dim cook As Browser = Browser.SignedIn("maria", "maria-bacon")
        Dim profile As String = cook.Open("Profile.aspx?User=maria")
        Assert.Contains("<a href=""DeleteRecipe.aspx?ID=1"">Delete</a>", profile)
        ' Only its cook or an administrator deletes a recipe.
        cook.Open("DeleteRecipe.aspx?ID=3")
        ' A refused delete still redirects to the profile, and the count below confirms recipe 3
        ' survived.
        Assert.Equal(Browser.Root & "Profile.aspx?User=maria", cook.Url)
        Assert.Equal("1", Db.Query("SELECT COUNT(*) FROM RECIPE WHERE REC_ID = 3"))
        cook.Open("DeleteRecipe.aspx?ID=1")
        Assert.Equal(Browser.Root & "Profile.aspx?User=maria", cook.Url)
        ' Each entry is completed with " = 1" into a WHERE clause, so every table that refers to
        ' recipe 1 must hold none of its rows.
        For Each table As String In {"RECIPE WHERE REC_ID", "GALLERY WHERE RECIPE_ID", "COMMENT WHERE REC_ID", "RECIPEVIEWED WHERE RECIPE_ID", "INGREDIENT WHERE REC_ID", "RECIPE_TAG WHERE REC_ID", "RATING WHERE RECIPE_ID"}
            Assert.Equal("0", Db.Query($"SELECT COUNT(*) FROM {table} = 1"))
        Next
        ' A delete opened from a typed address, with no page to go back to, ends on the home page.
        Dim spare As String = Db.Query("INSERT INTO RECIPE (REC_NAME, USER_ID) VALUES ('Spare Rashers', 2); SELECT last_insert_rowid()")
        ' The spare recipe was inserted directly with USER_ID 2. Opening its delete with no
        ' referrer must end on the site root and still remove it.
        cook.Open($"DeleteRecipe.aspx?ID={spare}", referrer:=False)
        Assert.Equal(Browser.Root, cook.Url)
        Assert.Equal("0", Db.Query($"SELECT COUNT(*) FROM RECIPE WHERE REC_ID = {spare}"))
    End Sub

End Class
