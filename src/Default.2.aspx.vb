''' <summary>
''' Sets the page heading from the numeric Type query value, and turns a star rating into the path
''' of a bacon image.
''' </summary>
Public Class WebForm1
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim pageType As String = Request.QueryString("Type")

        ' The Type text is converted to a number to match the integer cases, so text like "2"
        ' matches 2. Values outside 1 to 5 leave pageTitle unchanged, and non-numeric text throws
        ' on conversion.
        Select Case pageType
            Case 1
                pageTitle.Text = "Appetizers"
            Case 2
                pageTitle.Text = "Starters"
            Case 3
                pageTitle.Text = "First Courses"
            Case 4
                pageTitle.Text = "Main Courses"
            Case 5
                pageTitle.Text = "Desserts"
        End Select
    End Sub


    Function getBaconStars(ByVal stars As Integer)
        Dim url As String = ""
        ' -1 maps to the zero-bacon image, and 0 and 1 share the one-bacon image. Any other value
        ' returns an empty string; for example, 3 gives "ui/3Bacons.jpg" and 7 gives "".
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

End Class
