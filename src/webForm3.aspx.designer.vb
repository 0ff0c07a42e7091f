Option Strict On
Option Explicit On

Partial Public Class WebForm2

    '''<summary>
    '''lbl_TAG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_TAG As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lstRecByTag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lstRecByTag As Global.System.Web.UI.WebControls.ListView

    '''<summary>
    '''RecByTagSqlDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RecByTagSqlDataSource As Global.System.Web.UI.WebControls.SqlDataSource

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
