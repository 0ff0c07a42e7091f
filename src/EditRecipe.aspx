<%@ Page Title="Edit Recipe" Language="vb" MasterPageFile="~/Site.Master" AutoEventWireup="false" Inherits="mybaconrecipe.EditRecipe" %>
<asp:Content ID="BodyContent" runat="server" ContentPlaceHolderID="MainContent">
    <h2>Edit Recipe</h2>
    <p>Name: <asp:TextBox ID="tb_RecipeName" runat="server" />
        <asp:RequiredFieldValidator ID="vldReq_RecipeName" runat="server" ControlToValidate="tb_RecipeName" ErrorMessage="Enter the recipe's name." /></p>
    <p>Course: <asp:DropDownList ID="ddl_RecipeType" runat="server" DataSourceID="SqlDataSource1" DataTextField="TYPE_DESC" DataValueField="TYPE_ID" /></p>
    <asp:SqlDataSource ID="SqlDataSource1" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
        ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>" SelectCommand="SELECT TYPE_ID, TYPE_DESC FROM RECIPE_TYPE ORDER BY TYPE_ID" />
    <p>Bacons: <asp:RadioButtonList ID="rbl_RecipeStars" runat="server" RepeatDirection="Horizontal">
            <asp:ListItem>1</asp:ListItem><asp:ListItem>2</asp:ListItem><asp:ListItem>3</asp:ListItem><asp:ListItem>4</asp:ListItem><asp:ListItem>5</asp:ListItem>
        </asp:RadioButtonList>
        <asp:RequiredFieldValidator ID="vldReq_Rating" runat="server" ControlToValidate="rbl_RecipeStars" ErrorMessage="Choose a rating." /></p>
    <p>Serves: <asp:TextBox ID="tb_RecipeServes" runat="server" />
        <asp:RequiredFieldValidator ID="vldReq_Serves" runat="server" ControlToValidate="tb_RecipeServes" ErrorMessage="Enter how many it serves." /></p>
    <p>Minutes: <asp:TextBox ID="tb_RecipeTime" runat="server" />
        <asp:RequiredFieldValidator ID="vldReq_Time" runat="server" ControlToValidate="tb_RecipeTime" ErrorMessage="Enter the time." /></p>
    <p>Description: <asp:TextBox ID="tb_RecipeDescription" runat="server" TextMode="MultiLine" /></p>
    <h3>Tags</h3>
    <p><asp:TextBox ID="tb_CurrentTags" runat="server" />
        <asp:Button ID="btn_ChangeTags" runat="server" Text="Change tags" CausesValidation="false" /></p>
    <asp:PlaceHolder ID="plc_EditTags" runat="server">
        <asp:CheckBoxList ID="chk_RecipeTag" runat="server" DataSourceID="tagsDataSource" DataTextField="TAG" DataValueField="TAG_ID" RepeatDirection="Horizontal" />
        <asp:SqlDataSource ID="tagsDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
            ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>" SelectCommand="SELECT TAG_ID, TAG FROM TAG ORDER BY TAG" />
        <p>New tags (comma-separated): <asp:TextBox ID="tb_RecipeNewTags" runat="server" /></p>
    </asp:PlaceHolder>
    <h3>Ingredients</h3>
    <asp:PlaceHolder ID="plc_CurrentIngredients" runat="server">
        <asp:GridView ID="grd_Ingredients" runat="server" DataSourceID="CurrIngredientsSqlDataSource" AutoGenerateColumns="false">
            <Columns>
                <asp:BoundField HeaderText="Quantity" DataField="ING_QTY" />
                <asp:BoundField HeaderText="Ingredient" DataField="ING_DESC" />
            </Columns>
        </asp:GridView>
        <asp:SqlDataSource ID="CurrIngredientsSqlDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
            ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>" SelectCommand="SELECT ING_QTY, ING_DESC FROM INGREDIENT WHERE REC_ID = @ID ORDER BY ING_ID">
            <SelectParameters><asp:QueryStringParameter Name="ID" QueryStringField="ID" /></SelectParameters>
        </asp:SqlDataSource>
    </asp:PlaceHolder>
    <asp:PlaceHolder ID="plc_IngredientsNew" runat="server">
        <asp:GridView ID="grd_IngredientsNew" runat="server" AutoGenerateColumns="false">
            <Columns>
                <asp:BoundField HeaderText="Quantity" DataField="ING_QTY" />
                <asp:BoundField HeaderText="Ingredient" DataField="ING_DESC" />
            </Columns>
        </asp:GridView>
    </asp:PlaceHolder>
    <asp:Button ID="btnChangeIngredients" runat="server" Text="Change ingredients" CausesValidation="false" />
    <asp:PlaceHolder ID="plc_EditIngredientsPt1" runat="server"><p>The old ingredients go when you save: add the new ones.</p></asp:PlaceHolder>
    <asp:PlaceHolder ID="plc_EditIngredientsPt2" runat="server">
        <p>Quantity: <asp:TextBox ID="ing_Qty" runat="server" /> Ingredient: <asp:TextBox ID="ing_Desc" runat="server" />
            <asp:Button ID="btn_AddToIngredients" runat="server" Text="Add ingredient" CausesValidation="false" /></p>
    </asp:PlaceHolder>
    <h3>Method</h3>
    <asp:PlaceHolder ID="plc_CurrentMethods" runat="server">
        <asp:GridView ID="grd_Method" runat="server" DataSourceID="CurrMethodsSqlDataSource" AutoGenerateColumns="false">
            <Columns><asp:BoundField HeaderText="Step" DataField="METHOD_DESC" /></Columns>
        </asp:GridView>
        <asp:SqlDataSource ID="CurrMethodsSqlDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
            ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>" SelectCommand="SELECT METHOD_DESC FROM METHOD WHERE REC_ID = @ID ORDER BY METHOD_ID">
            <SelectParameters><asp:QueryStringParameter Name="ID" QueryStringField="ID" /></SelectParameters>
        </asp:SqlDataSource>
    </asp:PlaceHolder>
    <asp:PlaceHolder ID="plc_NewMethods" runat="server">
        <asp:GridView ID="grd_MethodNew" runat="server" AutoGenerateColumns="false">
            <Columns><asp:BoundField HeaderText="Step" DataField="METHOD_DESC" /></Columns>
        </asp:GridView>
    </asp:PlaceHolder>
    <asp:Button ID="btnChangeMethods" runat="server" Text="Change method" CausesValidation="false" />
    <asp:PlaceHolder ID="plc_EditMethodsPt1" runat="server"><p>The old steps go when you save: add the new ones.</p></asp:PlaceHolder>
    <asp:PlaceHolder ID="plc_EditMethodsPt2" runat="server">
        <p>Step: <asp:TextBox ID="meth_Desc" runat="server" TextMode="MultiLine" />
            <asp:Button ID="btn_AddToMethods" runat="server" Text="Add step" CausesValidation="false" /></p>
    </asp:PlaceHolder>
    <h3>Photos</h3>
    <asp:PlaceHolder ID="plc_CurrentPhotos" runat="server">
        <asp:GridView ID="grd_Photos" runat="server" DataSourceID="CurrPhotosSqlDataSource" AutoGenerateColumns="false">
            <Columns><asp:ImageField HeaderText="Photo" DataImageUrlField="GALLERY_PATH" /></Columns>
        </asp:GridView>
        <asp:SqlDataSource ID="CurrPhotosSqlDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
            ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>" SelectCommand="SELECT GALLERY_ID, GALLERY_PATH FROM GALLERY WHERE RECIPE_ID = @ID ORDER BY GALLERY_ID">
            <SelectParameters><asp:QueryStringParameter Name="ID" QueryStringField="ID" /></SelectParameters>
        </asp:SqlDataSource>
    </asp:PlaceHolder>
    <asp:PlaceHolder ID="plc_NewPhotos" runat="server">
        <asp:GridView ID="grd_NewPhotos" runat="server" AutoGenerateColumns="false">
            <Columns>
                <asp:CommandField ShowSelectButton="true" />
                <asp:BoundField HeaderText="ID" DataField="GALLERY_ID" />
                <asp:ImageField HeaderText="Photo" DataImageUrlField="GALLERY_PATH" />
            </Columns>
        </asp:GridView>
    </asp:PlaceHolder>
    <asp:Button ID="btnChangePhotos" runat="server" Text="Change photos" CausesValidation="false" />
    <asp:PlaceHolder ID="plc_EditPhotosPt1" runat="server"><p>The old photos go when you save: add the new ones and select the main one.</p></asp:PlaceHolder>
    <asp:PlaceHolder ID="plc_EditPhotosPt2" runat="server">
        <p><asp:FileUpload ID="fup_Gallery" runat="server" />
            <asp:Button ID="btn_AddToGallery" runat="server" Text="Add photo" CausesValidation="false" /></p>
    </asp:PlaceHolder>
    <p><asp:Button ID="btn_CancelRecipe" runat="server" Text="Cancel" CausesValidation="false" />
        <asp:Button ID="btn_EditRecipe" runat="server" Text="Save recipe" /></p>
</asp:Content>
