Imports System.Data.OleDb
Imports System.Configuration

Public Class Site
    Inherits System.Web.UI.MasterPage

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'manages what controls are shown based on roles

        Dim UserName As String = System.Web.HttpContext.Current.User.Identity.Name
        ' Anonymous visitors have an empty name, giving a link with an empty User value.
        btn_EditProfile.NavigateUrl = String.Format("~//Profile.aspx?User={0}", UserName)

        If (System.Web.HttpContext.Current.User.IsInRole("administrator")) Then
            btn_SiteManager.Visible = True
        Else
            btn_SiteManager.Visible = False
        End If

        'hides the profile page button when the user is viewing a profile page
        Dim pageUri = New Uri(Me.Request.Url.ToString())
        ' Uses LocalPath so the query string does not affect the file name match.
        Dim FileName = System.IO.Path.GetFileName(pageUri.LocalPath)

        If FileName = "Profile.aspx" Then
            btn_EditProfile.Visible = False
        End If

        ' VB treats Nothing as an empty string here, so an anonymous visitor with no User
        ' parameter also hides the edit profile area.
        If System.Web.HttpContext.Current.User.Identity.Name = Me.Request.Params("User") Then
            plc_EditProfile.Visible = False
        Else
            plc_EditProfile.Visible = True
        End If

        Dim hideEdit As Boolean = False

        'check if this user is blocked
        Dim myOleDbConnection As New OleDbConnection(ConfigurationManager.ConnectionStrings("recipeConnectionString").ConnectionString)
        ' OleDb binds parameters by position, not name, so the order of added parameters must
        ' match the placeholders.
        Dim oleQuery As String = "SELECT * FROM PROFILE WHERE USER_UNAME=@f1"

        Dim oleCommand As New OleDbCommand(oleQuery, myOleDbConnection)
        'set command type as text
        oleCommand.CommandType = CommandType.Text
        'add the parameters
        oleCommand.Parameters.AddWithValue("@f1", System.Web.HttpContext.Current.User.Identity.Name)


        myOleDbConnection.Open()

        Dim dataReader As OleDbDataReader
        dataReader = oleCommand.ExecuteReader()

        ' A user with no profile row, or with a null blocked flag, is treated as not blocked.
        If (dataReader.HasRows) Then
            dataReader.Read()
            If (Not IsDBNull(dataReader.Item("USER_BLCKD"))) Then
                hideEdit = dataReader.Item("USER_BLCKD")
            End If
        End If
        myOleDbConnection.Close()
        myOleDbConnection.Dispose()

        ' Both the role and the blocked flag must pass to keep the add menu item.
        If (System.Web.HttpContext.Current.User.IsInRole("registereduser") And Not hideEdit) Then
            'if the user is logged in, is a register user and is not blocked, leave the logged in control
        Else
            'if the user is NOT logged in, then we remove the add menu item from the menu
            NavigationMenu.Items.Remove(NavigationMenu.Items(6))

            If System.IO.Path.GetFileName(Me.Request.Url.ToString()) = "EditProfile.aspx" Then
                plc_MenuTags.Visible = False
            Else
                plc_MenuTags.Visible = True
            End If


            If System.IO.Path.GetFileName(Me.Request.Url.AbsolutePath) = "Profile.aspx" Then
                plc_MenuTags.Visible = False
            ElseIf System.IO.Path.GetFileName(Me.Request.Url.ToString()) <> "EditProfile.aspx" Then
                plc_MenuTags.Visible = True
            End If
        End If
    End Sub

    Protected Sub btn_MainSearch_Click(sender As Object, e As EventArgs) Handles btn_MainSearch.Click
        Dim searchWords As String = tb_MainSearch.Text
        ' URL-encoding keeps spaces and ampersands in the phrase from breaking the query string
        ' that the search page reads back.
        Response.Redirect("/SearchResults.aspx?Search=" & Server.UrlEncode(searchWords))
    End Sub

End Class
