' Renders one 3D pie chart of recipe counts per type when the page loads. DrawPieChart queries
' STAT_RECIPE_BY_TYPE_VIEW over OleDb and appends one escaped ['description', count] row per
' record. It then trims the trailing comma and writes the finished script into Literal1.
Imports System.Data.OleDb

Public Class TestPage
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        DrawPieChart()
    End Sub

    Private Sub DrawPieChart()
        Dim htmlScript As String = "<script>"
        htmlScript &= "google.load('visualization', '1.1', { 'packages': ['corechart'] });"
        htmlScript &= "google.setOnLoadCallback(drawChart);"
        htmlScript &= "function drawChart() {"
        htmlScript &= "var data = new google.visualization.DataTable();"
        htmlScript &= "data.addColumn('string', 'Type_ID');"
        htmlScript &= "data.addColumn('number', 'NumTypes');"
        htmlScript &= "data.addRows(["

        ' The connection string is read from the recipeConnectionString entry of the application
        ' configuration, the same entry the other pages use.
        Dim conn As New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        Dim sqlStr As String = "SELECT * from STAT_RECIPE_BY_TYPE_VIEW"
        Dim cmd As OleDbCommand = New OleDbCommand(sqlStr, conn)
        cmd.CommandType = CommandType.Text

        conn.Open()

        Dim results As OleDbDataReader = cmd.ExecuteReader()
        ' When the view returns no rows, addRows gets an empty array.
        If (results.HasRows) Then
            While (results.Read())
                htmlScript += "['" + System.Web.HttpUtility.JavaScriptStringEncode(results("TYPE_DESC").ToString()) + "', " + results("NUMTypes").ToString() + "],"
            End While
        End If
        results.Close()
        conn.Close()

        ' Removes the final row's comma, when a row was read.
        htmlScript = htmlScript.TrimEnd(","c)

        htmlScript &= "]);"
        ' Drawn at 600 by 350 into chart_div, so the page markup needs an element with that id for
        ' the chart to appear.
        htmlScript &= "var options = { 'title': '', 'width': 600, 'height': 350, is3D: true };"
        htmlScript &= "var chart = new google.visualization.PieChart(document.getElementById('chart_div'));"
        htmlScript &= "chart.draw(data, options);"
        htmlScript &= "}"
        htmlScript &= "</script>"
        Literal1.Text = htmlScript
    End Sub

End Class
