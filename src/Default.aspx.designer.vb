Option Strict On
Option Explicit On


Partial Public Class _Default

    '''<summary>
    '''hypBnrImage1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hypBnrImage1 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''bnrImage1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents bnrImage1 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''hypBnrImage2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hypBnrImage2 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''bnrImage2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents bnrImage2 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''hypBnrImage3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hypBnrImage3 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''bnrImage3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents bnrImage3 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''hypBnrImage4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hypBnrImage4 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''bnrImage4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents bnrImage4 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''hypBnrImage5 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hypBnrImage5 As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''bnrImage5 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents bnrImage5 As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''lstHighestRated control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lstHighestRated As Global.System.Web.UI.WebControls.ListView

    '''<summary>
    '''HighestRatedSqlDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HighestRatedSqlDataSource As Global.System.Web.UI.WebControls.SqlDataSource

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
