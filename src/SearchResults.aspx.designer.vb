Option Strict On
Option Explicit On


Partial Public Class SearchResults

    '''<summary>
    '''lbl_SearchPhrase control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_SearchPhrase As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lst_Recipes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lst_Recipes As Global.System.Web.UI.WebControls.ListView

    '''<summary>
    '''TempRecDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TempRecDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''grd_sideTopRecipesViewed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_sideTopRecipesViewed As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''statRecipeNumViewsSqlDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents statRecipeNumViewsSqlDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''grd_StatTopUsersRecipes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_StatTopUsersRecipes As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''StatUserNumRecipesSqlDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents StatUserNumRecipesSqlDataSource As Global.System.Web.UI.WebControls.SqlDataSource
End Class
