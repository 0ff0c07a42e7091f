Imports System.Text.RegularExpressions
Imports System.Xml.Linq

' The foundation: home page, RSS feed, sign-in, the master's menu, search box and tag sidebar.
Public Class SiteTests

    <Fact>
    Public Sub HomeShowsTheFiveNewestRecipesAndTheHighestRatedWithTheirBacons()
        Dim html As String = New Browser().Open("Default.aspx")
        ' The five highest ids as "id|name|image", newest first; the loop below assumes at least
        ' five recipes.
        Dim newest As String() = Db.Query("SELECT REC_ID || '|' || REC_NAME || '|' || REC_IMAGE FROM RECIPE ORDER BY REC_ID DESC LIMIT 5").Split(vbLf)
        For i As Integer = 0 To 4
            Dim recipe As String() = newest(i).Split("|"c)
            ' Banner slot i + 1 holds the i-th newest, so bnrImage1 is the newest recipe.
            Assert.Contains($"href=""/RecipeDetail.aspx?ID={recipe(0)}""><img id=""ctl00_MainContent_bnrImage{i + 1}"" title=""{recipe(1)}"" src=""{recipe(2)}""", html)
        Next
        ' The rated list pairs each recipe link with ui/NBacons.jpg, where the single digit N is
        ' its stars.
        Dim rated As MatchCollection = Regex.Matches(html, "<a href='RecipeDetail.aspx\?ID=(\d+)'>[^<]*</a>\s*<img src='ui/(\d)Bacons.jpg'")
        Assert.Equal(Db.Query("SELECT COUNT(*) FROM RECIPE"), rated.Count.ToString())
        ' The list is led by a recipe with the highest REC_STARS.
        Assert.Equal(Db.Query("SELECT MAX(REC_STARS) FROM RECIPE"), rated(0).Groups(2).Value)
        ' With only three recipes, the banner shows those three.
        Db.Query("CREATE TABLE RECIPE_ASIDE AS SELECT * FROM RECIPE WHERE REC_ID NOT IN (SELECT REC_ID FROM RECIPE ORDER BY REC_ID DESC LIMIT 3); " &
                 "DELETE FROM RECIPE WHERE REC_ID IN (SELECT REC_ID FROM RECIPE_ASIDE)")
        ' Finally puts the rows back even if the page fails, so the later tests see the full
        ' table.
        Try
            html = New Browser().Open("Default.aspx")
        Finally
            Db.Query("INSERT INTO RECIPE SELECT * FROM RECIPE_ASIDE; DROP TABLE RECIPE_ASIDE")
        End Try
        ' Slot 3 must hold newest(2), the oldest of the three that remained.
        Assert.Contains($"href=""/RecipeDetail.aspx?ID={newest(2).Split("|"c)(0)}""><img id=""ctl00_MainContent_bnrImage3""", html)
    End Sub

    <Fact>
    Public Sub RssListsEveryRecipeNewestFirst()
        ' Strips a leading byte order mark before parsing the feed as XML.
        Dim feed As XDocument = XDocument.Parse(New Browser().Open("RSS.aspx").TrimStart(ChrW(&HFEFF)))
        Assert.Equal("2.0", feed.Root.Attribute("version").Value)
        Dim links As String() = feed.Descendants("item").Select(Function(item) item.Element("link").Value).ToArray()
        Dim ids As String() = Db.Query("SELECT REC_ID FROM RECIPE ORDER BY REC_ID DESC").Split(vbLf)
        ' One link per recipe, absolute on Root, in descending id order.
        Assert.Equal(ids.Select(Function(id) Browser.Root & "RecipeDetail.aspx?ID=" & id), links)
    End Sub

    <Fact>
    Public Sub SignInShowsTheNameAndRefusesAWrongPassword()
        ' SignedIn leaves the browser on the page returned by the login post.
        Dim html As String = Browser.SignedIn("maria", "maria-bacon").Html
        Assert.Matches("Welcome <span [^>]*>maria</span>!\s*<a [^>]*>Log Out</a>", html)
        Dim refused As String = Browser.SignedIn("maria", "wrong").Html
        Assert.DoesNotContain("Log Out", refused)
        Assert.Contains("Log In", refused)
    End Sub

    <Fact>
    Public Sub MenuOffersAddRecipeToUnblockedCooksAndSiteManagerToTheAdministrator()
        Dim anonymous As String = New Browser().Open("Default.aspx")
        Dim cook As String = Browser.SignedIn("maria", "maria-bacon").Open("Default.aspx")
        ' tom signs in successfully but is blocked, so his menu must lack Add Recipe.
        Dim blocked As String = Browser.SignedIn("tom", "tom-bacon").Open("Default.aspx")
        Dim admin As String = Browser.SignedIn("admin", "admin-bacon").Open("Default.aspx")
        Assert.DoesNotContain("AddRecipe.aspx", anonymous)
        Assert.Contains("href=""AddRecipe.aspx"">Add Recipe</a>", cook)
        Assert.DoesNotContain("AddRecipe.aspx", blocked)
        Assert.Contains("AddRecipe.aspx", admin)
        Assert.Contains("href=""Default.3.aspx"">Site Manager</a>", admin)
        Assert.All({anonymous, cook, blocked}, Sub(page) Assert.DoesNotContain("Site Manager", page))
    End Sub

    <Fact>
    Public Sub SearchBoxSendsTheEncodedPhraseToTheResultsPage()
        Dim browser As New Browser()
        browser.Open("Default.aspx")
        ' Post keeps the home page's other fields; the search box and button need their full
        ' ctl00$ names.
        browser.Post(New Dictionary(Of String, String) From {{"ctl00$tb_MainSearch", "bacon & eggs"}, {"ctl00$btn_MainSearch", "Search"}})
        ' The redirect carries the phrase form-encoded: a space as + and & as %26.
        Assert.Equal(Browser.Root & "SearchResults.aspx?Search=bacon+%26+eggs", browser.Url)
        ' The results page shows the phrase HTML-encoded.
        Assert.Contains(">bacon &amp; eggs</span>", browser.Html)
    End Sub

    <Fact>
    Public Sub TagSidebarLinksEveryTagToItsPage()
        Dim html As String = New Browser().Open("Default.aspx")
        For Each tag As String In Db.Query("SELECT TAG FROM TAG").Split(vbLf)
            ' Each tag is used unencoded, both in its query string and as the link text.
            Assert.Contains($"<a href=""webForm3.aspx?Tag={tag}"">{tag}</a>", html)
        Next
    End Sub

End Class
