Option Strict On
Option Explicit On

Partial Public Class AddRecipe

    '''<summary>
    '''AddRecTitle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AddRecTitle As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''tb_RecipeName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tb_RecipeName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''vldReq_RecipeName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents vldReq_RecipeName As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''ddl_RecipeType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddl_RecipeType As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''SqlDataSource1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SqlDataSource1 As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''rbl_RecipeStars control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rbl_RecipeStars As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''vldReq_Rating control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents vldReq_Rating As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''tb_RecipeServes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tb_RecipeServes As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''vldReq_Serves control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents vldReq_Serves As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''vldNum_Serves control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents vldNum_Serves As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''tb_RecipeTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tb_RecipeTime As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''vldReq_Time control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents vldReq_Time As Global.System.Web.UI.WebControls.RequiredFieldValidator

    '''<summary>
    '''vldNum_Minutes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents vldNum_Minutes As Global.System.Web.UI.WebControls.RegularExpressionValidator

    '''<summary>
    '''tb_RecipeDescription control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tb_RecipeDescription As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''chk_RecipeTag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chk_RecipeTag As Global.System.Web.UI.WebControls.CheckBoxList

    '''<summary>
    '''tagsDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tagsDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''tb_RecipeNewTags control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tb_RecipeNewTags As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''grd_Ingredients control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_Ingredients As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''IngDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents IngDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''ing_Qty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ing_Qty As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ing_Desc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ing_Desc As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''btn_AddToIngredients control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btn_AddToIngredients As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''grd_Method control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_Method As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''SqlDataSource2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SqlDataSource2 As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''meth_Desc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents meth_Desc As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''btn_AddToMethods control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btn_AddToMethods As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''grd_Gallery control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_Gallery As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''galleryDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents galleryDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''fup_Gallery control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents fup_Gallery As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btn_AddToGallery control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btn_AddToGallery As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btn_AddRecipe control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btn_AddRecipe As Global.System.Web.UI.WebControls.Button
End Class
