Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

' A browser of the site that the test command started: keeps its cookies, sends the last page as
' Referer, and posts a form back with the hidden fields (__VIEWSTATE, __EVENTVALIDATION) of its page.
Public Class Browser
    Public Const Root As String = "http://127.0.0.1:8080/"
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
    Private Const Content As String = "ctl00$MainContent$"
    Public Property Url As String = Root
    Public Property Html As String = ""

    Public Shared Function SignedIn(user As String, password As String) As Browser
        Dim browser As New Browser()
        browser.Open("Login.aspx")
        browser.Post(New Dictionary(Of String, String) From {
            {"ctl00$MainContent$LoginUser$UserName", user}, {"ctl00$MainContent$LoginUser$Password", password},
            {"ctl00$MainContent$LoginUser$LoginButton", "Log In"}})
        Return browser
    End Function

    Public Sub New()
        client.DefaultRequestHeaders.UserAgent.ParseAdd("Mozilla/5.0 (X11; Linux x86_64) AppleWebKit/537.36 (KHTML, like Gecko) Chrome/120.0 Safari/537.36")
    End Sub

    ' Posts the form with the given names and values; a name of the page's content needs no prefix.
    Public Function Submit(ParamArray namesAndValues As String()) As String
        Dim fields As New Dictionary(Of String, String)
        For i As Integer = 0 To namesAndValues.Length - 1 Step 2
            Dim name As String = namesAndValues(i)
            fields(If(name.StartsWith("__") OrElse name.StartsWith("ctl00$"), name, Content & name)) = namesAndValues(i + 1)
        Next
        Return Post(fields)
    End Function

    ' Sends the photo in the named upload field, with the named button.
    Public Function Upload(field As String, button As String) As String
        Return Post(New Dictionary(Of String, String) From {{Content & button, "Upload"}}, Tuple.Create(Content & field, Photo))
    End Function

    ' Opens a page from the current one; without referrer, as a typed address or a bookmark does.
    Public Function Open(path As String, Optional referrer As Boolean = True) As String
        Return Send(New HttpRequestMessage(HttpMethod.Get, New Uri(New Uri(Url), path)), referrer)
    End Function

    ' Posts the current page's form as a browser does: its hidden and text fields, checked boxes,
    ' text areas and chosen options, then the given fields over them; a file goes in the field that
    ' the tuple names.
    Public Function Post(fields As Dictionary(Of String, String), Optional file As Tuple(Of String, Byte()) = Nothing) As String
        Dim posted As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input [^>]*>")
            Dim attributes As Dictionary(Of String, String) = Regex.Matches(input.Value, "(\w+)=""([^""]*)""").ToDictionary(Function(a) a.Groups(1).Value, Function(a) WebUtility.HtmlDecode(a.Groups(2).Value))
            Dim type As String = attributes.GetValueOrDefault("type", "text")
            If {"hidden", "text", "password"}.Contains(type) OrElse attributes.ContainsKey("checked") AndAlso type <> "submit" Then
                posted(attributes("name")) = attributes.GetValueOrDefault("value", If(type = "checkbox", "on", ""))
            End If
        Next
        For Each area As Match In Regex.Matches(Html, "<textarea name=""([^""]+)""[^>]*>(.*?)</textarea>", RegexOptions.Singleline)
            posted(area.Groups(1).Value) = WebUtility.HtmlDecode(area.Groups(2).Value.TrimStart(ControlChars.Cr, ControlChars.Lf))
        Next
        For Each list As Match In Regex.Matches(Html, "<select name=""([^""]+)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim chosen As Match = Regex.Match(list.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            If Not chosen.Success Then chosen = Regex.Match(list.Groups(2).Value, "<option [^>]*value=""([^""]*)""")
            If chosen.Success Then posted(list.Groups(1).Value) = WebUtility.HtmlDecode(chosen.Groups(1).Value)
        Next
        For Each field In fields
            posted(field.Key) = field.Value
        Next
        Dim form As New MultipartFormDataContent()
        For Each field In posted
            form.Add(New StringContent(field.Value), field.Key)
        Next
        If file IsNot Nothing Then form.Add(New ByteArrayContent(file.Item2), file.Item1, "photo.jpg")
        Dim action As String = Regex.Match(Html, "<form [^>]*action=""([^""]*)""").Groups(1).Value
        Return Send(New HttpRequestMessage(HttpMethod.Post, New Uri(New Uri(Url), WebUtility.HtmlDecode(action))) With {.Content = form})
    End Function

    Private Function Send(request As HttpRequestMessage, Optional referrer As Boolean = True) As String
        If referrer Then request.Headers.Referrer = New Uri(Url)
        Dim response As HttpResponseMessage = client.Send(request)
        Url = response.RequestMessage.RequestUri.ToString()
        Html = response.Content.ReadAsStringAsync().Result
        Assert.True(response.IsSuccessStatusCode, $"{CInt(response.StatusCode)} at {Url}: {Regex.Match(Html, "exceptionMessage"">.{0,1500}", RegexOptions.Singleline).Value}")
        Return Html
    End Function

    ' A small real JPEG (2 x 2 white pixels) for the upload fields.
    Public Shared ReadOnly Photo As Byte() = Convert.FromBase64String(
        "/9j/4AAQSkZJRgABAQAAAQABAAD/2wBDAAgGBgcGBQgHBwcJCQgKDBQNDAsLDBkSEw8UHRofHh0aHBwgJC4nICIsIxwcKDcpLDAxNDQ0Hyc5PTgyPC4zNDL/2wBDAQkJCQwLDBgNDRgyIRwhMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjL/wAARCAACAAIDASIAAhEBAxEB/8QAHwAAAQUBAQEBAQEAAAAAAAAAAAECAwQFBgcICQoL/8QAtRAAAgEDAwIEAwUFBAQAAAF9AQIDAAQRBRIhMUEGE1FhByJxFDKBkaEII0KxwRVS0fAkM2JyggkKFhcYGRolJicoKSo0NTY3ODk6Q0RFRkdISUpTVFVWV1hZWmNkZWZnaGlqc3R1dnd4eXqDhIWGh4iJipKTlJWWl5iZmqKjpKWmp6ipqrKztLW2t7i5usLDxMXGx8jJytLT1NXW19jZ2uHi4+Tl5ufo6erx8vP09fb3+Pn6/8QAHwEAAwEBAQEBAQEBAQAAAAAAAAECAwQFBgcICQoL/8QAtREAAgECBAQDBAcFBAQAAQJ3AAECAxEEBSExBhJBUQdhcRMiMoEIFEKRobHBCSMzUvAVYnLRChYkNOEl8RcYGRomJygpKjU2Nzg5OkNERUZHSElKU1RVVldYWVpjZGVmZ2hpanN0dXZ3eHl6goOEhYaHiImKkpOUlZaXmJmaoqOkpaanqKmqsrO0tba3uLm6wsPExcbHyMnK0tPU1dbX2Nna4uPk5ebn6Onq8vP09fb3+Pn6/9oADAMBAAIRAxEAPwD3+iiigD//2Q==")
End Class

' The site's database, read and written through the sqlite3 command.
Public Module Db
    Public ReadOnly SiteFolder As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", "src"))
    Private ReadOnly file As String = Path.Combine(SiteFolder, "App_Data", "recipe.db")

    Public Function Query(sql As String) As String
        Dim start As New ProcessStartInfo("sqlite3", {"-cmd", ".timeout 10000", file, sql}) With {.RedirectStandardOutput = True}
        Using process As Process = Process.Start(start)
            Dim output As String = process.StandardOutput.ReadToEnd()
            process.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ' The query's rows, one string each.
    Public Function Rows(sql As String) As String()
        Return Query(sql).Split(vbLf, StringSplitOptions.RemoveEmptyEntries)
    End Function
End Module
