Imports System.Text.RegularExpressions

' The site manager: statistics charts and grids, all-content tabs, blocking users, the chart test page.
Public Class SiteManagerTests

    Private Const RecipesPerCourse As String = "SELECT T.TYPE_DESC || '|' || COUNT(R.REC_ID) FROM RECIPE_TYPE T LEFT JOIN RECIPE R ON R.TYPE_ID = T.TYPE_ID GROUP BY T.TYPE_ID ORDER BY T.TYPE_ID"

    ' The rows of a chart script, as "label|number" strings.
    Private Shared Function ChartRows(html As String, element As String) As String()
        Dim script As String = Regex.Match(html, $"<script>google.load[^<]*getElementById\('{element}'\)[^<]*</script>").Value
        Assert.NotEmpty(script)
        Return Regex.Matches(script, "\['([^']*)', (\d+)\]").Select(Function(m) m.Groups(1).Value & "|" & m.Groups(2).Value).ToArray()
    End Function

    <Fact>
    Public Sub SiteManagerDrawsTheChartsAndListsAllContentWithItsLinks()
        Dim html As String = Browser.SignedIn("admin", "admin-bacon").Open("Default.3.aspx")
        Assert.Equal(Db.Rows(RecipesPerCourse),
                     ChartRows(html, "div_recCategories"))
        Assert.Equal(Db.Rows("SELECT RECVIEW_MTHYR || '|' || COUNT(*) FROM RECIPEVIEWED GROUP BY RECVIEW_MTHYR ORDER BY RECVIEW_MTHYR"), ChartRows(html, "div_siteViews"))
        Assert.Equal(Db.Rows("SELECT C.CTRY_NAME || '|' || COUNT(*) FROM PROFILE P INNER JOIN COUNTRY C ON C.CTRY_ID = P.CTRY_ID GROUP BY C.CTRY_NAME ORDER BY C.CTRY_NAME"),
                     ChartRows(html, "div_usersCountry"))
        For Each grid As String In {"StatTopRecipesViewed", "StatTopUsersRecipes", "StatTopRecipesAvgRated", "StatTopRecipesRated", "StatUserRating", "StatUserComments"}
            Assert.Matches($"id=""ctl00_MainContent_grd_{grid}""[^>]*>\s*<tr>\s*<th[^<]*</th><th[^<]*</th>\s*</tr><tr>", html)
        Next
        For Each id As String In Db.Rows("SELECT REC_ID FROM RECIPE")
            Assert.Contains($"<a href=""EditRecipe.aspx?ID={id}"">Edit</a></td><td><a href=""DeleteRecipe.aspx?ID={id}"">Delete</a>", html)
        Next
        For Each user As String In Db.Rows("SELECT USER_UNAME FROM PROFILE")
            Assert.Contains($"<a href=""BlockUser.aspx?USER={user}"">Block</a></td><td><a href=""UnblockUser.aspx?USER={user}"">Unblock</a>", html)
        Next
        Assert.All(Db.Rows("SELECT COMM_ID FROM COMMENT"), Sub(id) Assert.Contains($"<a href=""DeleteComment.aspx?ID={id}"">Delete</a>", html))
        Assert.All(Db.Rows("SELECT RATING_ID FROM RATING"), Sub(id) Assert.Contains($"<a href=""DeleteRating.aspx?ID={id}"">Delete</a>", html))
    End Sub

    <Fact>
    Public Sub BlockAndUnblockFromTheUsersTab()
        Dim admin As Browser = Browser.SignedIn("admin", "admin-bacon")
        admin.Open("Default.3.aspx")
        admin.Open("BlockUser.aspx?USER=maria")
        Assert.Equal(Browser.Root & "Default.3.aspx", admin.Url)
        Assert.Equal("1", Db.Query("SELECT USER_BLCKD FROM PROFILE WHERE USER_UNAME = 'maria'"))
        Dim blocked As Browser = Browser.SignedIn("maria", "maria-bacon")
        Assert.DoesNotContain("AddRecipe.aspx", blocked.Html)
        Assert.Contains("you cannot comment", blocked.Open("RecipeDetail.aspx?ID=3"))
        admin.Open("UnblockUser.aspx?USER=maria")
        Assert.Equal(Browser.Root & "Default.3.aspx", admin.Url)
        Assert.Equal("0", Db.Query("SELECT USER_BLCKD FROM PROFILE WHERE USER_UNAME = 'maria'"))
        Assert.Contains("AddRecipe.aspx", blocked.Open("Default.aspx"))
        Dim before As String = Db.Query("SELECT group_concat(USER_BLCKD) FROM PROFILE")
        admin.Open("BlockUser.aspx")
        admin.Open("UnblockUser.aspx")
        Assert.Equal(before, Db.Query("SELECT group_concat(USER_BLCKD) FROM PROFILE"))
    End Sub

    <Fact>
    Public Sub ChartTestPageDrawsTheRecipesPerCourse()
        Assert.Equal(Db.Rows(RecipesPerCourse),
                     ChartRows(New Browser().Open("Test.aspx"), "chart_div"))
    End Sub

End Class
