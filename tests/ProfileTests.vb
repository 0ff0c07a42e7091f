Imports System.IO
Imports System.Text.RegularExpressions

' Profiles: another cook's page, the owner's page and its save, edit profile, deleting own comments and ratings.
Public Class ProfileTests

    ''' <summary>
    ''' Collects, in page order, the IDs of links to the given page. The page name goes into the
    ''' pattern unescaped, so its dot matches any character.
    ''' </summary>
    Private Shared Function Links(html As String, page As String) As String()
        Return Regex.Matches(html, $"href=""{page}\?ID=(\d+)""").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    <Fact>
    Public Sub AnotherCooksProfileShowsTheirCountsDetailsAndActivityWithoutOwnerParts()
        ' Admin views maria's profile. Each counter must equal the matching table count for
        ' USER_ID or PROFILE_ID 2.
        Dim html As String = Browser.SignedIn("admin", "admin-bacon").Open("Profile.aspx?User=maria")
        Assert.Contains($"lbl_ProfileStatsRecipes"">{Db.Query("SELECT COUNT(*) FROM RECIPE WHERE USER_ID = 2")}<", html)
        Assert.Contains($"lbl_ProfileStatsComments"">{Db.Query("SELECT COUNT(*) FROM COMMENT WHERE PROFILE_ID = 2")}<", html)
        Assert.Contains($"lbl_ProfileStatsRating"">{Db.Query("SELECT COUNT(*) FROM RATING WHERE USER_ID = 2")}<", html)
        Assert.Contains("<dd>United States</dd>", html)
        For Each activity In {("Recipes", "SELECT REC_ID FROM RECIPE WHERE USER_ID = 2 ORDER BY REC_ID"),
                              ("Comments", "SELECT REC_ID FROM COMMENT WHERE PROFILE_ID = 2 ORDER BY COMM_ID"),
                              ("Ratings", "SELECT RECIPE_ID FROM RATING WHERE USER_ID = 2 ORDER BY RATING_ID")}
            ' The lazy match up to the first </table> after a grid's id keeps each activity grid's
            ' links apart, so each list is compared with its own query in ID order.
            Dim grid As String = Regex.Match(html, $"id=""ctl00_MainContent_grd_Activity{activity.Item1}""(.*?)</table>", RegexOptions.Singleline).Value
            Assert.Equal(Db.Rows(activity.Item2), Links(grid, "RecipeDetail.aspx"))
        Next
        ' No edit or delete link and no save button may appear on someone else's profile.
        For Each ownerOnly As String In {"EditRecipe.aspx", "DeleteRecipe.aspx", "DeleteComment.aspx", "DeleteRating.aspx", "btn_PrSaveProfile"}
            Assert.DoesNotContain(ownerOnly, html)
        Next
        ' With no User parameter, all three counters show 0.
        Dim nobody As String = New Browser().Open("Profile.aspx")
        Assert.All({"Recipes", "Comments", "Rating"}, Sub(stat) Assert.Contains($"lbl_ProfileStats{stat}"">0<", nobody))
    End Sub

    <Fact>
    Public Sub OwnProfileShowsTheFormAndSavesItWithAPhoto()
        Dim owner As Browser = Browser.SignedIn("tom", "tom-bacon")
        ' tom's own page shows edit and delete links for his recipe 5, delete links for his
        ' comments and ratings, and the profile form filled with his current values, with Ireland
        ' selected.
        Dim html As String = owner.Open("Profile.aspx?User=tom")
        Assert.Contains("href=""EditRecipe.aspx?ID=5"">Edit</a>", html)
        Assert.Contains("href=""DeleteRecipe.aspx?ID=5"">Delete</a>", html)
        Assert.Matches("href=""DeleteComment.aspx\?ID=\d+"">Delete</a>", html)
        Assert.Matches("href=""DeleteRating.aspx\?ID=\d+"">Delete</a>", html)
        Assert.Contains("<input type=""text"" value=""Tom"" name=""ctl00$MainContent$tb_PrFName""", html)
        Assert.Contains("<option selected=""selected"" value=""1"">Ireland</option>", html)
        ' Posts the whole form with the photo as a file part. The redirect returns to the same
        ' profile, which then shows the saved values, with country 4 showing as Germany.
        owner.Post(New Dictionary(Of String, String) From {
            {"ctl00$MainContent$tb_PrFName", "Thomas"}, {"ctl00$MainContent$tb_PrLName", "Burke"}, {"ctl00$MainContent$ddl_PrCountry", "4"},
            {"ctl00$MainContent$tb_PrDOB", "1986-09-10"}, {"ctl00$MainContent$tb_PrEmail", "thomas@example.com"},
            {"ctl00$MainContent$tb_PrBio", "Now cooks quietly."}, {"ctl00$MainContent$btn_PrSaveProfile", "Save profile"}},
            Tuple.Create("ctl00$MainContent$fup_PrPhoto", Browser.Photo))
        Assert.Equal(Browser.Root & "Profile.aspx?User=tom", owner.Url)
        For Each shown As String In {"<dd>Thomas Burke</dd>", "<dd>Germany</dd>", "<dd>1986-09-10</dd>", "<dd>thomas@example.com</dd>", "<dd>Now cooks quietly.</dd>"}
            Assert.Contains(shown, owner.Html)
        Next
        Dim photo As String = Db.Query("SELECT USER_PHOTO FROM PROFILE WHERE USER_UNAME = 'tom'")
        ' The stored photo path is Image/ plus a 36-character GUID-style name and .jpg, and the
        ' file must exist under the site folder.
        Assert.Matches("^Image/[0-9a-f-]{36}\.jpg$", photo)
        Assert.True(File.Exists(Path.Combine(Db.SiteFolder, photo)))
        Assert.Contains($"<img class=""profilePhoto"" src='{photo}'", owner.Html)
    End Sub

    <Fact>
    Public Sub EditProfileShowsAndSavesTheSignedInUsersProfile()
        Dim admin As Browser = Browser.SignedIn("admin", "admin-bacon")
        Dim html As String = admin.Open("EditProfile.aspx")
        Assert.Contains("profile_FirstName"">Ada<", html)
        Assert.Contains("profile_Country"">Ireland<", html)
        ' No date of birth is posted, yet the page still shows 1980-02-03 after the save, so an
        ' omitted field keeps its stored value. Country 3 shows as Canada.
        admin.Submit("tb_PrFName", "Adele", "tb_PrLName", "Hart", "ddl_PrCountry", "3", "tb_PrEmail", "adele@example.com", "btn_PrSaveProfile", "Save profile")
        Assert.Equal(Browser.Root & "EditProfile.aspx", admin.Url)
        Assert.Contains("profile_FirstName"">Adele<", admin.Html)
        Assert.Contains("profile_LastName"">Hart<", admin.Html)
        Assert.Contains("profile_Country"">Canada<", admin.Html)
        Assert.Contains("profile_Email"">adele@example.com<", admin.Html)
        Assert.Contains("profile_DOB"">1980-02-03<", admin.Html)
    End Sub

    <Fact>
    Public Sub DeleteCommentRemovesItAndGoesBackToTheProfile()
        Dim cook As Browser = Browser.SignedIn("maria", "maria-bacon")
        ' The comment is found by its text, and maria's profile must link to its delete page.
        Dim id As String = Db.Query("SELECT COMM_ID FROM COMMENT WHERE PROFILE_ID = 2 AND COMM_DESC = 'Sticky and sweet.'")
        Assert.Contains($"href=""DeleteComment.aspx?ID={id}""", cook.Open("Profile.aspx?User=maria"))
        cook.Open($"DeleteComment.aspx?ID={id}")
        Assert.Equal(Browser.Root & "Profile.aspx?User=maria", cook.Url)
        Assert.Equal("0", Db.Query($"SELECT COUNT(*) FROM COMMENT WHERE COMM_ID = {id}"))
        ' Without an ID, the comment delete page still returns to the profile.
        cook.Open("DeleteComment.aspx")
        Assert.Equal(Browser.Root & "Profile.aspx?User=maria", cook.Url)
        ' Only its writer or an administrator deletes a comment.
        Dim others As String = Db.Query("INSERT INTO COMMENT (PROFILE_ID, COMM_DESC, COMM_DATE, REC_ID) VALUES (1, 'Lovely chops.', '2026-07-01', 4); SELECT last_insert_rowid()")
        ' The comment with PROFILE_ID 1 belongs to another writer, so maria's request leaves it in
        ' place.
        cook.Open($"DeleteComment.aspx?ID={others}")
        Assert.Equal("1", Db.Query($"SELECT COUNT(*) FROM COMMENT WHERE COMM_ID = {others}"))
        ' With no page to go back to, the delete ends on the home page.
        Dim spare As String = Db.Query("INSERT INTO COMMENT (PROFILE_ID, COMM_DESC, COMM_DATE, REC_ID) VALUES (2, 'Spare.', '2026-07-01', 4); SELECT last_insert_rowid()")
        ' With no referrer, the delete of maria's spare comment ends on the site root and removes
        ' the row.
        cook.Open($"DeleteComment.aspx?ID={spare}", referrer:=False)
        Assert.Equal(Browser.Root, cook.Url)
        Assert.Equal("0", Db.Query($"SELECT COUNT(*) FROM COMMENT WHERE COMM_ID = {spare}"))
    End Sub

    <Fact>
    Public Sub DeleteRatingRemovesItAndRecomputesTheRecipesStars()
        Dim cook As Browser = Browser.SignedIn("maria", "maria-bacon")
        Dim id As String = Db.Query("SELECT RATING_ID FROM RATING WHERE RECIPE_ID = 4 AND USER_ID = 2")
        ' Worked numbers: recipe 4 starts at 3 stars from 2 ratings. After maria's rating goes,
        ' one rating of 4 remains and the stars read 4|1, so hers was 2, since (2 + 4) / 2 = 3.
        Assert.Equal("3|2", Db.Query("SELECT REC_STARS || '|' || REC_STARSTIMES FROM RECIPE WHERE REC_ID = 4"))
        Assert.Contains($"href=""DeleteRating.aspx?ID={id}""", cook.Open("Profile.aspx?User=maria"))
        cook.Open($"DeleteRating.aspx?ID={id}")
        Assert.Equal(Browser.Root & "Profile.aspx?User=maria", cook.Url)
        Assert.Equal("0", Db.Query($"SELECT COUNT(*) FROM RATING WHERE RATING_ID = {id}"))
        Assert.Equal("4|1", Db.Query("SELECT REC_STARS || '|' || REC_STARSTIMES FROM RECIPE WHERE REC_ID = 4"))
        ' Only its rater or an administrator deletes a rating.
        Dim others As String = Db.Query("SELECT RATING_ID FROM RATING WHERE RECIPE_ID = 4 AND USER_ID = 1")
        ' The remaining rating belongs to USER_ID 1, so maria's delete request must leave it.
        cook.Open($"DeleteRating.aspx?ID={others}")
        Assert.Equal("1", Db.Query($"SELECT COUNT(*) FROM RATING WHERE RATING_ID = {others}"))
        ' With no page to go back to, the delete ends on the home page.
        Dim spare As String = Db.Query("INSERT INTO RATING (RATING_VALUE, RECIPE_ID, USER_ID, RATING_DATE) VALUES (1, 4, 2, '2026-07-01'); SELECT last_insert_rowid()")
        ' The spare rating of 1 is inserted straight into RATING. Deleting it with no referrer
        ' ends on the root, and the stars are back to 4|1 because only the rating of 4 remains.
        cook.Open($"DeleteRating.aspx?ID={spare}", referrer:=False)
        Assert.Equal(Browser.Root, cook.Url)
        Assert.Equal("4|1", Db.Query("SELECT REC_STARS || '|' || REC_STARSTIMES FROM RECIPE WHERE REC_ID = 4"))
    End Sub

End Class
