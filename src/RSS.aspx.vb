Imports System.Data.OleDb
Imports System.Xml
Imports System.Configuration

Public Class RSS
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'defines what to output
        Response.Clear()
        Response.ContentType = "text/xml"

        ' The writer goes straight to the response stream in UTF-8, so the declared encoding
        ' matches the bytes sent.
        Dim objXmlTextWriter As New XmlTextWriter(Response.OutputStream, System.Text.Encoding.UTF8)
        'instantiate the XML writer
        'write the root element
        objXmlTextWriter.WriteStartDocument()
        objXmlTextWriter.WriteStartElement("rss")
        'write the version attribute
        objXmlTextWriter.WriteAttributeString("version", "2.0")
        'write channel element
        objXmlTextWriter.WriteStartElement("channel")
        'write title element
        objXmlTextWriter.WriteElementString("title", "MyBaconRecipe - Delicious Bacon Recipes!")
        'write link element
        objXmlTextWriter.WriteElementString("link", "RecipeDetail.aspx")
        'write description
        objXmlTextWriter.WriteElementString("description", "This is a community website dedicated to Bacon Recipes")
        'write ttl (time to live) element
        objXmlTextWriter.WriteElementString("ttl", "5")

        Dim myOleDbConnection As New OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        myOleDbConnection.Open()

        ' Every recipe is listed, newest first, assuming REC_ID grows with each insert.
        Dim oleQuery As String = "SELECT * FROM RECIPE ORDER BY REC_ID DESC"
        Dim recipeData As New OleDbCommand(oleQuery, myOleDbConnection)
        Dim dataReader As OleDbDataReader
        dataReader = recipeData.ExecuteReader()

        ' The application path ends in a slash, so recipe 42 links to the host followed by
        ' /RecipeDetail.aspx?ID=42 at the site root, or /app/RecipeDetail.aspx?ID=42 under /app.
        Dim strAppPath As String = Request.Url.GetLeftPart(UriPartial.Authority) & System.Web.VirtualPathUtility.AppendTrailingSlash(Request.ApplicationPath)
        ' Items must be written while the channel element is still open, so this loop has to stay
        ' before the closing WriteEndElement calls.
        While dataReader.Read()
            'write item element
            objXmlTextWriter.WriteStartElement("item")
            'write the item title
            objXmlTextWriter.WriteElementString("title", dataReader.Item("REC_NAME"))
            'write the item link
            objXmlTextWriter.WriteElementString("link", strAppPath & "RecipeDetail.aspx?ID=" & dataReader.Item("REC_ID").ToString())
            'write the item description
            objXmlTextWriter.WriteElementString("description", dataReader.Item("REC_DESC"))
            'close the item element
            objXmlTextWriter.WriteEndElement()
        End While

        dataReader.Close()
        myOleDbConnection.Close()

        'close the channel element
        objXmlTextWriter.WriteEndElement()
        'close the rss element
        objXmlTextWriter.WriteEndElement()
        'close the document
        objXmlTextWriter.WriteEndDocument()
        objXmlTextWriter.Flush()
        objXmlTextWriter.Close()

        ' Ends the request here so the page markup is not appended after the feed.
        Response.End()

    End Sub
End Class
