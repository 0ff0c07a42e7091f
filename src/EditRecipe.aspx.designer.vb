Partial Public Class EditRecipe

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
    '''tb_RecipeDescription control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tb_RecipeDescription As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''tb_CurrentTags control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tb_CurrentTags As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''btn_ChangeTags control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btn_ChangeTags As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''plc_EditTags control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plc_EditTags As Global.System.Web.UI.WebControls.PlaceHolder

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
    '''plc_CurrentIngredients control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plc_CurrentIngredients As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''grd_Ingredients control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_Ingredients As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''CurrIngredientsSqlDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CurrIngredientsSqlDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''plc_IngredientsNew control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plc_IngredientsNew As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''grd_IngredientsNew control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_IngredientsNew As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''btnChangeIngredients control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnChangeIngredients As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''plc_EditIngredientsPt1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plc_EditIngredientsPt1 As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''plc_EditIngredientsPt2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plc_EditIngredientsPt2 As Global.System.Web.UI.WebControls.PlaceHolder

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
    '''plc_CurrentMethods control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plc_CurrentMethods As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''grd_Method control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_Method As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''CurrMethodsSqlDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CurrMethodsSqlDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''plc_NewMethods control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plc_NewMethods As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''grd_MethodNew control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_MethodNew As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''btnChangeMethods control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnChangeMethods As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''plc_EditMethodsPt1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plc_EditMethodsPt1 As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''plc_EditMethodsPt2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plc_EditMethodsPt2 As Global.System.Web.UI.WebControls.PlaceHolder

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
    '''plc_CurrentPhotos control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plc_CurrentPhotos As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''grd_Photos control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_Photos As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''CurrPhotosSqlDataSource control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CurrPhotosSqlDataSource As Global.System.Web.UI.WebControls.SqlDataSource

    '''<summary>
    '''plc_NewPhotos control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plc_NewPhotos As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''grd_NewPhotos control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grd_NewPhotos As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''btnChangePhotos control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnChangePhotos As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''plc_EditPhotosPt1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plc_EditPhotosPt1 As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''plc_EditPhotosPt2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents plc_EditPhotosPt2 As Global.System.Web.UI.WebControls.PlaceHolder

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
    '''btn_CancelRecipe control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btn_CancelRecipe As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btn_EditRecipe control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btn_EditRecipe As Global.System.Web.UI.WebControls.Button
End Class
