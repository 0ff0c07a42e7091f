Option Strict On
Option Explicit On


Partial Public Class SiteManager

    '''<summary>
    '''siteManagerTabContainer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents siteManagerTabContainer As Global.AjaxControlToolkit.TabContainer

    '''<summary>
    '''tab_Stats control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tab_Stats As Global.AjaxControlToolkit.TabPanel

    '''<summary>
    '''ltr_SiteViews control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ltr_SiteViews As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''ltr_UsersCountry control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ltr_UsersCountry As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''ltr_Pie_RecCategories control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ltr_Pie_RecCategories As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''grd_StatTopRecipesViewed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_StatTopRecipesViewed As Global.System.Web.UI.WebControls.GridView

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

    '''<summary>
    '''grd_StatTopRecipesAvgRated control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_StatTopRecipesAvgRated As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''StatRecipeNumAvgRatingDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents StatRecipeNumAvgRatingDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''grd_StatTopRecipesRated control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_StatTopRecipesRated As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''StatRecipeNumRatingDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents StatRecipeNumRatingDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''grd_StatUserRating control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_StatUserRating As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''StatUserNumRatingSqlDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents StatUserNumRatingSqlDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''grd_StatUserComments control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_StatUserComments As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''StatUserNumCommentsSqlDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents StatUserNumCommentsSqlDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''tab_Recipes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tab_Recipes As Global.AjaxControlToolkit.TabPanel

    '''<summary>
    '''grd_AllRecipes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_AllRecipes As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''AllRecipesSqlDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AllRecipesSqlDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''tab_Users control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tab_Users As Global.AjaxControlToolkit.TabPanel

    '''<summary>
    '''grd_AllUsers control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_AllUsers As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''AllUsersDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AllUsersDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''tab_Comments control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tab_Comments As Global.AjaxControlToolkit.TabPanel

    '''<summary>
    '''grd_AllComments control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_AllComments As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''AllCommentsDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AllCommentsDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''tab_Ratings control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tab_Ratings As Global.AjaxControlToolkit.TabPanel

    '''<summary>
    '''grd_AllRatings control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_AllRatings As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''AllRatingsSqlDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AllRatingsSqlDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''ToolkitScriptManager1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ToolkitScriptManager1 As Global.AjaxControlToolkit.ToolkitScriptManager
End Class
