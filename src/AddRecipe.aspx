<%@ Page Title="Add Recipe" Language="vb" MasterPageFile="~/Site.Master" AutoEventWireup="false" Inherits="mybaconrecipe.AddRecipe" %>
<asp:Content ID="BodyContent" runat="server" ContentPlaceHolderID="MainContent">
    <h2><asp:Label ID="AddRecTitle" runat="server" /></h2>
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
        <asp:RequiredFieldValidator ID="vldReq_Serves" runat="server" ControlToValidate="tb_RecipeServes" ErrorMessage="Enter how many it serves." />
        <asp:RegularExpressionValidator ID="vldNum_Serves" runat="server" ControlToValidate="tb_RecipeServes" ValidationExpression="\d+" ErrorMessage="Serves must be a whole number." /></p>
    <p>Minutes: <asp:TextBox ID="tb_RecipeTime" runat="server" />
        <asp:RequiredFieldValidator ID="vldReq_Time" runat="server" ControlToValidate="tb_RecipeTime" ErrorMessage="Enter the time." />
        <asp:RegularExpressionValidator ID="vldNum_Minutes" runat="server" ControlToValidate="tb_RecipeTime" ValidationExpression="\d+" ErrorMessage="Minutes must be a whole number." /></p>
    <p>Description: <asp:TextBox ID="tb_RecipeDescription" runat="server" TextMode="MultiLine" /></p>
    <p>Tags: <asp:CheckBoxList ID="chk_RecipeTag" runat="server" DataSourceID="tagsDataSource" DataTextField="TAG" DataValueField="TAG_ID" RepeatDirection="Horizontal" /></p>
    <asp:SqlDataSource ID="tagsDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
        ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>" SelectCommand="SELECT TAG_ID, TAG FROM TAG ORDER BY TAG" />
    <p>New tags (comma-separated): <asp:TextBox ID="tb_RecipeNewTags" runat="server" /></p>
    <h3>Ingredients</h3>
    <asp:GridView ID="grd_Ingredients" runat="server" AutoGenerateColumns="false">
        <Columns>
            <asp:BoundField HeaderText="Quantity" DataField="ING_QTY" />
            <asp:BoundField HeaderText="Ingredient" DataField="ING_DESC" />
        </Columns>
    </asp:GridView>
    <asp:SqlDataSource ID="IngDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
        ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>" SelectCommand="SELECT * FROM INGREDIENT WHERE ING_TEMP <> 0" />
    <p>Quantity: <asp:TextBox ID="ing_Qty" runat="server" /> Ingredient: <asp:TextBox ID="ing_Desc" runat="server" />
        <asp:Button ID="btn_AddToIngredients" runat="server" Text="Add ingredient" CausesValidation="false" /></p>
    <h3>Method</h3>
    <asp:GridView ID="grd_Method" runat="server" AutoGenerateColumns="false">
        <Columns><asp:BoundField HeaderText="Step" DataField="METHOD_DESC" /></Columns>
    </asp:GridView>
    <asp:SqlDataSource ID="SqlDataSource2" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
        ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>" SelectCommand="SELECT * FROM METHOD WHERE METHOD_TEMP <> 0" />
    <p>Step: <asp:TextBox ID="meth_Desc" runat="server" TextMode="MultiLine" />
        <asp:Button ID="btn_AddToMethods" runat="server" Text="Add step" CausesValidation="false" /></p>
    <h3>Photos (select the main one)</h3>
    <asp:GridView ID="grd_Gallery" runat="server" AutoGenerateColumns="false" OnSelectedIndexChanged="grd_Gallery_SelectedIndexChanged">
        <Columns>
            <asp:CommandField ShowSelectButton="true" />
            <asp:BoundField HeaderText="ID" DataField="GALLERY_ID" />
            <asp:ImageField HeaderText="Photo" DataImageUrlField="GALLERY_PATH" />
        </Columns>
    </asp:GridView>
    <asp:SqlDataSource ID="galleryDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
        ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>" SelectCommand="SELECT * FROM GALLERY WHERE GALLERY_TEMP <> 0" />
    <p><asp:FileUpload ID="fup_Gallery" runat="server" />
        <asp:Button ID="btn_AddToGallery" runat="server" Text="Add photo" CausesValidation="false" /></p>
    <p><asp:Button ID="btn_AddRecipe" runat="server" Text="Save recipe" /></p>
</asp:Content>
