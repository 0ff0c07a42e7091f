' Shows the encoded search phrase, maps a star rating to a bacon image path, and reports how many
' recipes the results list holds.
Imports System.Data.OleDb

Public Class SearchResults
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The phrase is HTML-encoded so query text shows as literal characters, not markup.
        lbl_SearchPhrase.Text = Server.HtmlEncode(Request.QueryString("Search"))

    End Sub

    ''' <summary>
    ''' Uses the same mapping as the other page: -1 to zero bacons, 0 and 1 to one, and anything
    ''' outside -1 to 5 to "".
    ''' </summary>
    Function getBaconStars(ByVal stars As Integer)
        Dim url As String = ""
        Select Case stars
            Case -1
                url = "ui/0Bacons.jpg"
            Case 0, 1
                url = "ui/1Bacons.jpg"
            Case 2
                url = "ui/2Bacons.jpg"
            Case 3
                url = "ui/3Bacons.jpg"
            Case 4
                url = "ui/4Bacons.jpg"
            Case 5
                url = "ui/5Bacons.jpg"
        End Select
        Return url
    End Function


    Function countItems()
        Dim count As String = ""
        ' The integer count becomes text, so 12 items returns "12".
        count = lst_Recipes.Items.Count
        Return count
    End Function

End Class
