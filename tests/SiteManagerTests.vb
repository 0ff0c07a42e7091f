Imports System.Text.RegularExpressions

' The site manager: statistics charts and grids, all-content tabs, blocking users, the chart test page.
Public Class SiteManagerTests

    ''' <summary>
    ''' Each course type with its recipe count, as "description|count" and in type id order. The
    ''' LEFT JOIN with COUNT(R.REC_ID) keeps a course with no recipes as "description|0" instead of
    ''' dropping it. Both the Site Manager chart and the test page are checked against this one
    ''' query.
    ''' </summary>
    Private Const RecipesPerCourse As String = "SELECT T.TYPE_DESC || '|' || COUNT(R.REC_ID) FROM RECIPE_TYPE T LEFT JOIN RECIPE R ON R.TYPE_ID = T.TYPE_ID GROUP BY T.TYPE_ID ORDER BY T.TYPE_ID"

    ' The rows of a chart script, as "label|number" strings.
    Private Shared Function ChartRows(html As String, element As String) As String()
        ' [^<]* keeps the match inside a single script block, so only the google.load script that
        ' draws into the given element is taken, for example 'div_siteViews'.
        Dim script As String = Regex.Match(html, $"<script>google.load[^<]*getElementById\('{element}'\)[^<]*</script>").Value
        ' Fails here if that chart's script is missing, rather than comparing an empty array.
        Assert.NotEmpty(script)
        ' Each ['label', 12] pair becomes "label|12" in script order, the same shape that Db.Rows
        ' returns for the SQL side. Regex.Unescape undoes backslash escapes in the label.
        Return Regex.Matches(script, "\['([^']*)', (\d+)\]").Select(Function(m) Regex.Unescape(m.Groups(1).Value) & "|" & m.Groups(2).Value).ToArray()
    End Function

    <Fact>
    Public Sub SiteManagerDrawsTheChartsAndListsAllContentWithItsLinks()
        ' Adds a country whose name has an apostrophe (doubled for SQL) and an accented letter,
        ' plus a profile in it. last_insert_rowid() must run in the same sqlite3 call so that it
        ' points at the new country.
        Db.Query("INSERT INTO COUNTRY (CTRY_NAME) VALUES ('Côte d''Ivoire'); INSERT INTO PROFILE (USER_UNAME, CTRY_ID) VALUES ('awa', last_insert_rowid())")
        Dim html As String = Browser.SignedIn("admin", "admin-bacon").Open("Default.3.aspx")
        Assert.Equal(Db.Rows(RecipesPerCourse),
                     ChartRows(html, "div_recCategories"))
        Assert.Equal(Db.Rows("SELECT RECVIEW_MTHYR || '|' || COUNT(*) FROM RECIPEVIEWED GROUP BY RECVIEW_MTHYR ORDER BY RECVIEW_MTHYR"), ChartRows(html, "div_siteViews"))
        Assert.Equal(Db.Rows("SELECT C.CTRY_NAME || '|' || COUNT(*) FROM PROFILE P INNER JOIN COUNTRY C ON C.CTRY_ID = P.CTRY_ID GROUP BY C.CTRY_NAME ORDER BY C.CTRY_NAME"),
                     ChartRows(html, "div_usersCountry"))
        ' Each statistics grid must render a two-column header row followed by at least one data
        ' row.
        For Each grid As String In {"StatTopRecipesViewed", "StatTopUsersRecipes", "StatTopRecipesAvgRated", "StatTopRecipesRated", "StatUserRating", "StatUserComments"}
            Assert.Matches($"id=""ctl00_MainContent_grd_{grid}""[^>]*>\s*<tr>\s*<th[^<]*</th><th[^<]*</th>\s*</tr><tr>", html)
        Next
        ' Every recipe in the database needs its Edit and Delete links in adjacent cells, so the
        ' all-content tab lists the full table.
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
        ' The Site Manager was opened just before, so it is the Referer, and the block page
        ' returns there.
        admin.Open("BlockUser.aspx?USER=maria")
        Assert.Equal(Browser.Root & "Default.3.aspx", admin.Url)
        Assert.Equal("1", Db.Query("SELECT USER_BLCKD FROM PROFILE WHERE USER_UNAME = 'maria'"))
        ' A separate session for maria after she is blocked; the page she lands on after signing
        ' in must lack Add Recipe.
        Dim blocked As Browser = Browser.SignedIn("maria", "maria-bacon")
        Assert.DoesNotContain("AddRecipe.aspx", blocked.Html)
        Assert.Contains("you cannot comment", blocked.Open("RecipeDetail.aspx?ID=3"))
        admin.Open("UnblockUser.aspx?USER=maria")
        Assert.Equal(Browser.Root & "Default.3.aspx", admin.Url)
        Assert.Equal("0", Db.Query("SELECT USER_BLCKD FROM PROFILE WHERE USER_UNAME = 'maria'"))
        ' The same session gets Add Recipe again after the unblock, without signing in anew.
        Assert.Contains("AddRecipe.aspx", blocked.Open("Default.aspx"))
        ' From a typed address, with no page to go back to, both end on the home page.
        For Each change In {("BlockUser", "1"), ("UnblockUser", "0")}
            ' With no Referer there is no page to return to, so the redirect goes to Root.
            admin.Open($"{change.Item1}.aspx?USER=maria", referrer:=False)
            Assert.Equal(Browser.Root, admin.Url)
            Assert.Equal(change.Item2, Db.Query("SELECT USER_BLCKD FROM PROFILE WHERE USER_UNAME = 'maria'"))
        Next
        ' Only an administrator blocks and unblocks.
        blocked.Open("BlockUser.aspx?USER=admin")
        ' maria ends the loop unblocked, so she is an ordinary cook here; admin must stay 0 and
        ' tom must stay 1.
        blocked.Open("UnblockUser.aspx?USER=tom")
        Assert.Equal("0|1", Db.Query("SELECT (SELECT USER_BLCKD FROM PROFILE WHERE USER_UNAME = 'admin') || '|' || (SELECT USER_BLCKD FROM PROFILE WHERE USER_UNAME = 'tom')"))
        ' A snapshot of every flag; pages opened without a USER parameter must change none of
        ' them.
        Dim before As String = Db.Query("SELECT group_concat(USER_BLCKD) FROM PROFILE")
        admin.Open("BlockUser.aspx")
        admin.Open("UnblockUser.aspx")
        Assert.Equal(before, Db.Query("SELECT group_concat(USER_BLCKD) FROM PROFILE"))
    End Sub

    <Fact>
    Public Sub AdministratorEditsAndDeletesAnyCooksContent()
        Dim admin As Browser = Browser.SignedIn("admin", "admin-bacon")
        Assert.Contains("value=""Bacon and Potato Soup""", admin.Open("EditRecipe.aspx?ID=2"))
        ' Each tuple holds an INSERT target, the delete page, and the table and key column that
        ' the count check uses.
        For Each spare In {("RECIPE (REC_NAME, USER_ID) VALUES ('Spare Rashers', 2)", "DeleteRecipe", "RECIPE WHERE REC_ID"),
                           ("COMMENT (PROFILE_ID, COMM_DESC, COMM_DATE, REC_ID) VALUES (2, 'Spare.', '2026-07-01', 5)", "DeleteComment", "COMMENT WHERE COMM_ID"),
                           ("RATING (RATING_VALUE, RECIPE_ID, USER_ID, RATING_DATE) VALUES (2, 5, 2, '2026-07-01')", "DeleteRating", "RATING WHERE RATING_ID")}
            ' The INSERT and last_insert_rowid() share one sqlite3 process, because the row id is
            ' per connection and each Query starts a new one.
            Dim id As String = Db.Query($"INSERT INTO {spare.Item1}; SELECT last_insert_rowid()")
            ' Sets the Referer, so the delete page redirects back to the Site Manager.
            admin.Open("Default.3.aspx")
            admin.Open($"{spare.Item2}.aspx?ID={id}")
            Assert.Equal(Browser.Root & "Default.3.aspx", admin.Url)
            ' Item3 ends with the key column, so this reads, for example, "COMMENT WHERE COMM_ID =
            ' 7".
            Assert.Equal("0", Db.Query($"SELECT COUNT(*) FROM {spare.Item3} = {id}"))
        Next
    End Sub

    <Fact>
    Public Sub ChartTestPageDrawsTheRecipesPerCourse()
        ' A fresh browser with no sign-in, so the test page must draw for an anonymous visitor.
        Assert.Equal(Db.Rows(RecipesPerCourse),
                     ChartRows(New Browser().Open("Test.aspx"), "chart_div"))
    End Sub

End Class
