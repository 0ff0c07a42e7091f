Partial Public Class RecipeDetail

    '''<summary>
    '''ToolkitScriptManager1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ToolkitScriptManager1 As Global.AjaxControlToolkit.ToolkitScriptManager

    '''<summary>
    '''lst_RecipeFullDetail control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lst_RecipeFullDetail As Global.System.Web.UI.WebControls.ListView

    '''<summary>
    '''lst_Tags control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lst_Tags As Global.System.Web.UI.WebControls.ListView

    '''<summary>
    '''RecDetailTagsSqlDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RecDetailTagsSqlDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''btn_ClickToRate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btn_ClickToRate As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblNotAllowedToRate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblNotAllowedToRate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblSuccessRating control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSuccessRating As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''plc_RateRecipe control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plc_RateRecipe As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''rtg_RateRecipe control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rtg_RateRecipe As Global.AjaxControlToolkit.Rating

    '''<summary>
    '''btn_SubmitRating control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btn_SubmitRating As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''ListView1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ListView1 As Global.System.Web.UI.WebControls.ListView

    '''<summary>
    '''RecFullDetailSqlDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RecFullDetailSqlDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''lst_Ingredients control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lst_Ingredients As Global.System.Web.UI.WebControls.ListView

    '''<summary>
    '''IngDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents IngDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''lst_Method control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lst_Method As Global.System.Web.UI.WebControls.ListView

    '''<summary>
    '''MethodDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MethodDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''lst_Gallery control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lst_Gallery As Global.System.Web.UI.WebControls.ListView

    '''<summary>
    '''Literal1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Literal1 As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''galleryDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents galleryDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''lst_Comments control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lst_Comments As Global.System.Web.UI.WebControls.ListView

    '''<summary>
    '''ProfileCommentsDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ProfileCommentsDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''ph_CommentLogin control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ph_CommentLogin As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''lbl_NotAllowedToComment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_NotAllowedToComment As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ph_CommentForm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ph_CommentForm As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''commentFormPhoto control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents commentFormPhoto As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''tb_CommComment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tb_CommComment As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''btn_AddComment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btn_AddComment As Global.System.Web.UI.WebControls.Button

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
