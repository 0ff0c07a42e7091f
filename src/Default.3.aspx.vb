' Builds three Google Charts scripts from database statistics on every page load and writes each
' into its own literal control: a 3D pie of recipe counts per type, a line chart of views per
' month, and a geo chart of registered users per country. Each drawing method follows the same
' path: it starts a script that loads the chart package and registers a callback, reads a
' statistics view over an OleDb connection, appends one JavaScript array row per record, then
' appends the options and a draw call aimed at a fixed div id. The methods share no state, so
' their call order only sets which literal is filled first.
Imports System.Data.OleDb

Public Class SiteManager
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request, including postbacks, so each load opens three separate connections
    ''' and runs three queries.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        DrawPieChart_RecCategories()
        DrawLineChart_SiteViews()
        DrawMap_UsersByCountry()


    End Sub

    ''' <summary>
    ''' The DataTable declares its two columns (string then number) before addRows, so the row data
    ''' carries no header row; the chart is drawn into the element div_recCategories.
    ''' </summary>
    Private Sub DrawPieChart_RecCategories()
        Dim htmlScript As String = "<script>"
        htmlScript &= "google.load('visualization', '1.1', { 'packages': ['corechart'] });"
        htmlScript &= "google.setOnLoadCallback(drawChart);"
        htmlScript &= "function drawChart() {"
        htmlScript &= "var data = new google.visualization.DataTable();"
        htmlScript &= "data.addColumn('string', 'Type_ID');"
        htmlScript &= "data.addColumn('number', 'NumTypes');"
        htmlScript &= "data.addRows(["

        Dim conn As New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        Dim sqlStr As String = "SELECT * from STAT_RECIPE_BY_TYPE_VIEW"
        Dim cmd As OleDbCommand = New OleDbCommand(sqlStr, conn)
        cmd.CommandType = CommandType.Text

        conn.Open()

        Dim results As OleDbDataReader = cmd.ExecuteReader()
        ' With no rows the loop is skipped, so addRows receives an empty array.
        If (results.HasRows) Then
            While (results.Read())
                ' A row with TYPE_DESC Breakfast and NUMTypes 12 becomes ['Breakfast', 12], with
                ' the description quoted (and escaped for JavaScript) and the count left as a number.
                htmlScript += "['" + System.Web.HttpUtility.JavaScriptStringEncode(results("TYPE_DESC").ToString()) + "', " + results("NUMTypes").ToString() + "],"
            End While
        End If
        results.Close()
        conn.Close()

        ' Drops the comma after the last row, when a row was appended.
        htmlScript = htmlScript.TrimEnd(","c)

        htmlScript &= "]);"
        htmlScript &= "var options = { 'title': '', 'width': 800, 'height': 400, is3D: true };"
        htmlScript &= "var chart = new google.visualization.PieChart(document.getElementById('div_recCategories'));"
        htmlScript &= "chart.draw(data, options);"
        htmlScript &= "}"
        htmlScript &= "</script>"
        ltr_Pie_RecCategories.Text = htmlScript
    End Sub

    ''' <summary>
    ''' Uses arrayToDataTable, where the first array row supplies the column labels and every later
    ''' row is one month's data point.
    ''' </summary>
    Private Sub DrawLineChart_SiteViews()
        Dim htmlScript As String = "<script>"
        htmlScript &= "google.load('visualization', '1', { 'packages': ['corechart'] });"
        htmlScript &= "google.setOnLoadCallback(drawChart);"
        htmlScript &= "function drawChart() {"
        htmlScript &= "var data = google.visualization.arrayToDataTable(["
        htmlScript &= "['Month', 'Views'],"


        Dim conn As New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        Dim sqlStr As String = "SELECT * from STAT_RECIPEVIEWED_MONTH"
        Dim cmd As OleDbCommand = New OleDbCommand(sqlStr, conn)
        cmd.CommandType = CommandType.Text

        conn.Open()

        Dim results As OleDbDataReader = cmd.ExecuteReader()
        If (results.HasRows) Then
            While (results.Read())
                ' A row with RECVIEW_MTHYR X and RecV 40 becomes ['X', 40], with the label quoted
                ' and the count left as a number.
                htmlScript += "['" + results("RECVIEW_MTHYR").ToString() + "', " + results("RecV").ToString() + "],"
            End While
        End If
        results.Close()
        conn.Close()

        htmlScript &= "]);"
        ' Labels on the horizontal axis are slanted 45 degrees so that month labels fit the
        ' 960-pixel width, and vAxis minValue 0 keeps the vertical axis from starting above zero.
        htmlScript &= "var options = { 'title': '', 'width': 960, 'height': 400, 'fontSize': 12, hAxis: {slantedText:true, slantedTextAngle:45}, vAxis: {minValue: 0},};"
        htmlScript &= "var chart = new google.visualization.LineChart(document.getElementById('div_siteViews'));"
        htmlScript &= "chart.draw(data, options);"
        htmlScript &= "}"
        htmlScript &= "</script>"
        ltr_SiteViews.Text = htmlScript
    End Sub

    ''' <summary>
    ''' Same query-and-append pattern as the other two charts, but the data feeds a GeoChart, which
    ''' places each row by the country name in its first column.
    ''' </summary>
    Private Sub DrawMap_UsersByCountry()
        Dim htmlScript As String = "<script>"
        htmlScript &= "google.load('visualization', '1', { 'packages': ['geochart'] });"
        htmlScript &= "google.setOnLoadCallback(drawRegionsMap);"
        htmlScript &= "function drawRegionsMap() {"
        htmlScript &= "var data = google.visualization.arrayToDataTable(["

        ' Header row for arrayToDataTable; the second label names the value that colours each
        ' country.
        htmlScript &= "['Country', 'Registered Users'],"

        Dim conn As New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        Dim sqlStr As String = "SELECT * from STAT_USERS_BY_COUNTRY"
        Dim cmd As OleDbCommand = New OleDbCommand(sqlStr, conn)
        cmd.CommandType = CommandType.Text

        conn.Open()

        Dim results As OleDbDataReader = cmd.ExecuteReader()
        If (results.HasRows) Then
            While (results.Read())
                ' A row with CTRY_NAME France and TotalPerCountry 7 becomes ['France', 7], with
                ' the name escaped for a JavaScript string.
                htmlScript += "['" + System.Web.HttpUtility.JavaScriptStringEncode(results("CTRY_NAME").ToString()) + "', " + results("TotalPerCountry").ToString() + "],"
            End While
        End If
        results.Close()
        conn.Close()

        htmlScript &= "]);"
        ' Empty options leave size, colours and legend at the GeoChart defaults.
        htmlScript &= "var options = {};"
        htmlScript &= "var chart = new google.visualization.GeoChart(document.getElementById('div_usersCountry'));"
        htmlScript &= "chart.draw(data, options);"
        htmlScript &= "};"
        htmlScript &= "</script>"
        ltr_UsersCountry.Text = htmlScript
    End Sub

End Class
