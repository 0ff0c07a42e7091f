Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

' A browser of the site that the test command started: keeps its cookies, sends the last page as
' Referer, and posts a form back with the hidden fields (__VIEWSTATE, __EVENTVALIDATION) of its page.
Public Class Browser
    Public Const Root As String = "http://127.0.0.1:8080/"
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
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

    Public Function Open(path As String) As String
        Return Send(New HttpRequestMessage(HttpMethod.Get, New Uri(New Uri(Url), path)))
    End Function

    ' Posts the current page's form with its hidden fields and the given ones; a file is sent as
    ' the value of the field named in the tuple.
    Public Function Post(fields As Dictionary(Of String, String), Optional file As Tuple(Of String, Byte()) = Nothing) As String
        Dim form As New MultipartFormDataContent()
        For Each hidden As Match In Regex.Matches(Html, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]*"" value=""([^""]*)""")
            If Not fields.ContainsKey(hidden.Groups(1).Value) Then form.Add(New StringContent(WebUtility.HtmlDecode(hidden.Groups(2).Value)), hidden.Groups(1).Value)
        Next
        For Each field In fields
            form.Add(New StringContent(field.Value), field.Key)
        Next
        If file IsNot Nothing Then form.Add(New ByteArrayContent(file.Item2), file.Item1, "photo.jpg")
        Dim action As String = Regex.Match(Html, "<form [^>]*action=""([^""]*)""").Groups(1).Value
        Return Send(New HttpRequestMessage(HttpMethod.Post, New Uri(New Uri(Url), WebUtility.HtmlDecode(action))) With {.Content = form})
    End Function

    Private Function Send(request As HttpRequestMessage) As String
        request.Headers.Referrer = New Uri(Url)
        Dim response As HttpResponseMessage = client.Send(request)
        Url = response.RequestMessage.RequestUri.ToString()
        Html = response.Content.ReadAsStringAsync().Result
        Assert.True(response.IsSuccessStatusCode, $"{CInt(response.StatusCode)} at {Url}: {Html}")
        Return Html
    End Function

    ' A small real JPEG (2 x 2 white pixels) for the upload fields.
    Public Shared ReadOnly Photo As Byte() = Convert.FromBase64String(
        "/9j/4AAQSkZJRgABAQAAAQABAAD/2wBDAAgGBgcGBQgHBwcJCQgKDBQNDAsLDBkSEw8UHRofHh0aHBwgJC4nICIsIxwcKDcpLDAxNDQ0Hyc5PTgyPC4zNDL/2wBDAQkJCQwLDBgNDRgyIRwhMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjIyMjL/wAARCAACAAIDASIAAhEBAxEB/8QAHwAAAQUBAQEBAQEAAAAAAAAAAAECAwQFBgcICQoL/8QAtRAAAgEDAwIEAwUFBAQAAAF9AQIDAAQRBRIhMUEGE1FhByJxFDKBkaEII0KxwRVS0fAkM2JyggkKFhcYGRolJicoKSo0NTY3ODk6Q0RFRkdISUpTVFVWV1hZWmNkZWZnaGlqc3R1dnd4eXqDhIWGh4iJipKTlJWWl5iZmqKjpKWmp6ipqrKztLW2t7i5usLDxMXGx8jJytLT1NXW19jZ2uHi4+Tl5ufo6erx8vP09fb3+Pn6/8QAHwEAAwEBAQEBAQEBAQAAAAAAAAECAwQFBgcICQoL/8QAtREAAgECBAQDBAcFBAQAAQJ3AAECAxEEBSExBhJBUQdhcRMiMoEIFEKRobHBCSMzUvAVYnLRChYkNOEl8RcYGRomJygpKjU2Nzg5OkNERUZHSElKU1RVVldYWVpjZGVmZ2hpanN0dXZ3eHl6goOEhYaHiImKkpOUlZaXmJmaoqOkpaanqKmqsrO0tba3uLm6wsPExcbHyMnK0tPU1dbX2Nna4uPk5ebn6Onq8vP09fb3+Pn6/9oADAMBAAIRAxEAPwD3+iiigD//2Q==")
End Class

' The site's database, read and written through the sqlite3 command.
Public Module Db
    Private ReadOnly file As String = Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", "src", "App_Data", "recipe.db")

    Public Function Query(sql As String) As String
        Dim start As New ProcessStartInfo("sqlite3", {file, sql}) With {.RedirectStandardOutput = True}
        Using process As Process = Process.Start(start)
            Dim output As String = process.StandardOutput.ReadToEnd()
            process.WaitForExit()
            Return output.Trim()
        End Using
    End Function
End Module
