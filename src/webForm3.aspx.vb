''' <summary>
''' Shows the encoded "Tag" query value in a label on load, and maps a rating to a bacon image path.
''' </summary>
Public Class WebForm2
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim TagName As String = Request.QueryString("Tag")
        lbl_TAG.Text = Server.HtmlEncode(TagName)
    End Sub


    Public Function getBaconStars(ByVal stars As Integer)
        Dim starImage As String = ""

        ' Both 0 and 1 map to one bacon, and -1 maps to zero bacons. Any other rating, such as 6,
        ' returns an empty string.
        Select Case stars
            Case -1
                starImage = "ui/0Bacons.jpg"
            Case 0, 1
                starImage = "ui/1Bacons.jpg"
            Case 2
                starImage = "ui/2Bacons.jpg"
            Case 3
                starImage = "ui/3Bacons.jpg"
            Case 4
                starImage = "ui/4Bacons.jpg"
            Case 5
                starImage = "ui/5Bacons.jpg"
        End Select

        Return starImage
    End Function

   
End Class
