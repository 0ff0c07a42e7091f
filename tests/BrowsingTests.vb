Imports System.Text.RegularExpressions

' Browsing: course list, tag list, search results and the recipe page with its comments and rating.
Public Class BrowsingTests

    ''' <summary>
    ''' Returns the recipe IDs linked in list items before the sideStats sidebar, in page order, so
    ''' sidebar links never count. If that marker is absent, Substring gets a length of -1 and
    ''' throws.
    ''' </summary>
    Private Shared Function ListedIds(html As String) As String()
        Dim main As String = html.Substring(0, html.IndexOf("<div class=""sideStats"">"))
        Return Regex.Matches(main, "<li><a href='RecipeDetail.aspx\?ID=(\d+)'>").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    <Fact>
    Public Sub CourseListShowsItsTitleAndOnlyThatCoursesRecipes()
        Dim titles As String() = {"Appetizers", "Starters", "First Courses", "Main Courses", "Desserts"}
        ' Each course type from 1 to 5 is opened in turn. Titles is indexed by type - 1, so type 4
        ' must show Main Courses and list exactly that type's recipes, newest ID first.
        For type As Integer = 1 To 5
            Dim html As String = New Browser().Open($"Default.2.aspx?Type={type}")
            Assert.Contains($"id=""ctl00_MainContent_pageTitle"">{titles(type - 1)}</span>", html)
            Assert.Equal(Db.Rows($"SELECT REC_ID FROM RECIPE WHERE TYPE_ID = {type} ORDER BY REC_ID DESC"), ListedIds(html))
        Next
    End Sub

    <Fact>
    Public Sub TagListShowsTheRecipesCarryingTheTagAndEncodesIt()
        Dim html As String = New Browser().Open("webForm3.aspx?Tag=sweet")
        Assert.Contains(">sweet</span>", html)
        Assert.Equal(Db.Rows("SELECT REC_ID FROM RECIPE_TAG_TAGNAME_VIEW WHERE TAG = 'sweet' ORDER BY REC_ID DESC"), ListedIds(html))
        ' The query string decodes to fish & "chips", which the title must show HTML-encoded.
        Assert.Contains(">fish &amp; &quot;chips&quot;</span>", New Browser().Open("webForm3.aspx?Tag=fish+%26+%22chips%22"))
    End Sub

    <Fact>
    Public Sub SearchListsAndCountsTheMatchingRecipes()
        Dim html As String = New Browser().Open("SearchResults.aspx?Search=cheese")
        Dim found As String() = Db.Rows("SELECT REC_ID FROM RECIPE WHERE REC_NAME LIKE '%cheese%' OR REC_DESC LIKE '%cheese%' ORDER BY REC_ID DESC")
        ' At least two matches are needed for the descending order of the list to be tested at
        ' all.
        Assert.True(found.Length > 1)
        Assert.Equal(found, ListedIds(html))
        Assert.Contains($"Recipes found: {found.Length}", html)
        ' A search with no match still echoes the encoded term and reports a count of 0.
        Dim none As String = New Browser().Open("SearchResults.aspx?Search=%22no%22+%26+nothing")
        Assert.Contains(">&quot;no&quot; &amp; nothing</span>", none)
        Assert.Empty(ListedIds(none))
        Assert.Contains("Recipes found: 0", none)
    End Sub

    <Fact>
    Public Sub RecipePageShowsTheRecipeAndRecordsEachFirstLoadAsAView()
        Dim month As String = DateTime.Today.ToString("yyyy/MM")
        ' Views are counted per recipe, per month in yyyy/MM form and per user, with anonymous
        ' visitors stored as Not Registered. Counts are read before and after each load, so rows
        ' left by other tests do not matter.
        Dim views As String = $"SELECT COUNT(*) FROM RECIPEVIEWED WHERE RECIPE_ID = 3 AND RECVIEW_MTHYR = '{month}' AND USER_ID = "
        Dim anonymousViews As Integer = CInt(Db.Query(views & "'Not Registered'"))
        Dim mariasViews As Integer = CInt(Db.Query(views & "'maria'"))
        Dim html As String = New Browser().Open("RecipeDetail.aspx?ID=3")
        ' The expected markup includes the five-bacon star image and the noImage placeholder in
        ' the gallery.
        For Each shown As String In {"<h2>Spaghetti Carbonara</h2>", "ui/5BigBacons.jpg", "Serves: 2. Time: 25 minutes.", "Pasta with eggs, cheese and bacon.",
                                     "Profile.aspx?User=admin", "webForm3.aspx?Tag=pasta", "<li>200 g spaghetti</li>", "<li>Boil the pasta.</li>",
                                     "<img class=""gallery"" src='ui/noImage.jpg'", "<b>maria</b> (2026-03-14): Creamy and rich."}
            Assert.Contains(shown, html)
        Next
        Assert.Equal(anonymousViews + 1, CInt(Db.Query(views & "'Not Registered'")))
        Browser.SignedIn("maria", "maria-bacon").Open("RecipeDetail.aspx?ID=3")
        Assert.Equal(mariasViews + 1, CInt(Db.Query(views & "'maria'")))
        Dim noId As New Browser()
        ' Without an ID the detail page redirects to Default.aspx.
        noId.Open("RecipeDetail.aspx")
        Assert.Equal(Browser.Root & "Default.aspx", noId.Url)
    End Sub

    <Fact>
    Public Sub CommentsAreForUnblockedCooksOnly()
        Dim cook As Browser = Browser.SignedIn("maria", "maria-bacon")
        cook.Open("RecipeDetail.aspx?ID=2")
        ' Post takes full control names, unlike the short names given to Submit. The comment must
        ' then show dated today and be stored under PROFILE_ID 2, which is maria.
        cook.Post(New Dictionary(Of String, String) From {{"ctl00$MainContent$tb_CommComment", "Smoky and good."}, {"ctl00$MainContent$btn_AddComment", "Add comment"}})
        Assert.Contains($"<b>maria</b> ({DateTime.Now:yyyy-MM-dd}): Smoky and good.", cook.Html)
        Assert.Equal("1", Db.Query("SELECT COUNT(*) FROM COMMENT WHERE REC_ID = 2 AND PROFILE_ID = 2 AND COMM_DESC = 'Smoky and good.'"))
        ' tom is blocked: he sees the refusal and no comment box, while anonymous visitors get a
        ' login link instead.
        Dim blocked As String = Browser.SignedIn("tom", "tom-bacon").Open("RecipeDetail.aspx?ID=2")
        Assert.Contains("you cannot comment", blocked)
        Assert.DoesNotContain("tb_CommComment", blocked)
        Dim anonymous As String = New Browser().Open("RecipeDetail.aspx?ID=2")
        Assert.Contains("<a href=""Login.aspx"">Log in to comment</a>", anonymous)
        Assert.DoesNotContain("tb_CommComment", anonymous)
    End Sub

    <Fact>
    Public Sub RatingIsStoredOnceAndTheStarsFollowTheAverage()
        ' Worked numbers: the inserted 4, admin's 4 and the expected average of 3.67 over three
        ' ratings put the earlier rating at 3 (11 - 8). REC_STARS of 4 is that average rounded,
        ' and REC_STARSTIMES must equal the view's total.
        Db.Query("INSERT INTO RATING (RATING_VALUE, RECIPE_ID, USER_ID, RATING_DATE) VALUES (4, 2, 3, '2026-02-20')")
        Dim admin As Browser = Browser.SignedIn("admin", "admin-bacon")
        admin.Open("RecipeDetail.aspx?ID=2")
        ' Rating takes two postbacks: the first reveals the rating control, and the second sends
        ' its chosen value.
        admin.Post(New Dictionary(Of String, String) From {{"ctl00$MainContent$btn_ClickToRate", "Rate this recipe"}})
        admin.Post(New Dictionary(Of String, String) From {{"ctl00$MainContent$rtg_RateRecipe", "4"}, {"ctl00$MainContent$btn_SubmitRating", "Submit rating"}})
        Assert.Contains("Thank you for rating this recipe.", admin.Html)
        Assert.Equal("4", Db.Query("SELECT RATING_VALUE FROM RATING WHERE RECIPE_ID = 2 AND USER_ID = 1"))
        Assert.Equal("4|3", Db.Query("SELECT REC_STARS || '|' || REC_STARSTIMES FROM RECIPE R INNER JOIN STAT_TOTAL_AVG_RATING S ON S.RECIPE_ID = R.REC_ID " &
                                      "WHERE REC_ID = 2 AND ROUND(AverageRating, 2) = 3.67 AND REC_STARSTIMES = TotalRatings"))
        ' Once admin has rated, the page shows four stars and no longer offers the rate button.
        Dim rated As String = admin.Open("RecipeDetail.aspx?ID=2")
        Assert.Contains("ui/4BigBacons.jpg", rated)
        Assert.DoesNotContain("btn_ClickToRate", rated)
        Dim blocked As String = Browser.SignedIn("tom", "tom-bacon").Open("RecipeDetail.aspx?ID=2")
        Assert.Contains("you cannot rate recipes", blocked)
        Assert.DoesNotContain("btn_ClickToRate", blocked)
    End Sub

End Class
