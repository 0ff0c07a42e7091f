Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Configuration
Imports System.Data.OleDb

''' <summary>
''' Shows the five newest recipes in a banner and maps a rating value to a bacon-strip image.
''' </summary>
Public Class _Default
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Fills the five banner images, their tooltips and their links from the rows with the highest
    ''' REC_ID, which arrive first because of the descending order.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim connection As New OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        Dim sql As String = "SELECT * from RECIPE ORDER BY REC_ID DESC"
        Dim command As New OleDbCommand(sql, connection)
        command.CommandType = CommandType.Text

        connection.Open()

        Dim rdr As OleDbDataReader = command.ExecuteReader()

        Dim srcarr As String = ""
        Dim namearr As String = ""
        Dim idarr As String = ""
        Dim count As Integer = 0

        ' The count check caps the banner at five rows even when the table holds more.
        While rdr.Read() And count < 5
            srcarr += rdr("REC_IMAGE") & ","
            ' A null character separates names, so a comma inside a recipe name does not split
            ' that name into two entries.
            namearr += rdr("REC_NAME") & ControlChars.NullChar
            idarr += rdr("REC_ID") & ","
            count += 1
        End While
        rdr.Close()
        connection.Close()
        connection.Dispose()

        ' Each value is followed by a comma, so splitting gives one extra empty element; for
        ' example, three rows "a,b,c," give four elements with an empty last one.
        Dim srcArray() As String = srcarr.Split(New Char() {","c})
        Dim nameArray() As String = namearr.Split(New Char() {ControlChars.NullChar})
        Dim idArray() As String = idarr.Split(New Char() {","c})
        ' With fewer than five recipes, the banner's other places stay empty.
        ReDim Preserve srcArray(4), nameArray(4), idArray(4)

        ' Once the arrays are resized, indexes 0 to 4 always exist; with six split elements from
        ' five rows, the empty sixth is dropped.
        bnrImage1.ImageUrl = srcArray(0)
        bnrImage2.ImageUrl = srcArray(1)
        bnrImage3.ImageUrl = srcArray(2)
        bnrImage4.ImageUrl = srcArray(3)
        bnrImage5.ImageUrl = srcArray(4)


        bnrImage1.ToolTip = nameArray(0)
        bnrImage2.ToolTip = nameArray(1)
        bnrImage3.ToolTip = nameArray(2)
        bnrImage4.ToolTip = nameArray(3)
        bnrImage5.ToolTip = nameArray(4)

        ' An empty slot gives a link ending in "ID=" with no value.
        hypBnrImage1.NavigateUrl = "/RecipeDetail.aspx?ID=" & idArray(0)
        hypBnrImage2.NavigateUrl = "/RecipeDetail.aspx?ID=" & idArray(1)
        hypBnrImage3.NavigateUrl = "/RecipeDetail.aspx?ID=" & idArray(2)
        hypBnrImage4.NavigateUrl = "/RecipeDetail.aspx?ID=" & idArray(3)
        hypBnrImage5.NavigateUrl = "/RecipeDetail.aspx?ID=" & idArray(4)


    End Sub

    ''' <summary>
    ''' Returns the image path for a rating, where -1 means none and both 0 and 1 show one bacon.
    ''' Any value outside -1 to 5 returns an empty string. The result is declared without a type, so
    ''' it comes back as Object.
    ''' </summary>
    Public Function getBaconStars(ByVal stars As Integer)

        Dim starImage As String = ""

        Select Case stars
            Case -1
                'no bacons
                starImage = "ui/0Bacons.jpg"
                Exit Select
            Case 0, 1
                'one bacon
                starImage = "ui/1Bacons.jpg"
                Exit Select
            Case 2
                'two bacons
                starImage = "ui/2Bacons.jpg"
                Exit Select
            Case 3
                'three bacons
                starImage = "ui/3Bacons.jpg"
                Exit Select
            Case 4
                'four bacons
                starImage = "ui/4Bacons.jpg"
                Exit Select
            Case 5
                'five bacons
                starImage = "ui/5Bacons.jpg"
                Exit Select

        End Select

        Return starImage

    End Function

End Class
