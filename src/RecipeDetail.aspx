<%@ Page Title="Recipe" Language="vb" MasterPageFile="~/Site.Master" AutoEventWireup="false" Inherits="mybaconrecipe.RecipeDetail" %>
<asp:Content ID="BodyContent" runat="server" ContentPlaceHolderID="MainContent">
    <ajaxToolkit:ToolkitScriptManager ID="ToolkitScriptManager1" runat="server" />
    <asp:ListView ID="lst_RecipeFullDetail" runat="server" DataSourceID="RecFullDetailSqlDataSource">
        <LayoutTemplate><div class="recipe"><asp:PlaceHolder ID="itemPlaceholder" runat="server" /></div></LayoutTemplate>
        <ItemTemplate>
            <h2><%# Eval("REC_NAME") %></h2>
            <img src='<%# getBigBaconStars(Eval("REC_STARS")) %>' alt="rating" />
            <p>Serves: <%# Eval("REC_SERVES") %>. Time: <%# Eval("REC_TIME") %> minutes.</p>
            <p><%# Eval("REC_DESC") %></p>
            <p>By <a href='Profile.aspx?User=<%# Eval("USER_UNAME") %>'><%# Eval("USER_UNAME") %></a> on <%# Eval("REC_DATE") %></p>
        </ItemTemplate>
    </asp:ListView>
    <h3>Tags</h3>
    <asp:ListView ID="lst_Tags" runat="server" DataSourceID="RecDetailTagsSqlDataSource">
        <LayoutTemplate><div><asp:PlaceHolder ID="itemPlaceholder" runat="server" /></div></LayoutTemplate>
        <ItemTemplate><a href='webForm3.aspx?Tag=<%# Server.UrlEncode(Eval("TAG")) %>'><%# Eval("TAG") %></a> </ItemTemplate>
    </asp:ListView>
    <asp:SqlDataSource ID="RecDetailTagsSqlDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
        ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
        SelectCommand="SELECT TAG FROM RECIPE_TAG_TAGNAME_VIEW WHERE REC_ID = @ID ORDER BY TAG">
        <SelectParameters><asp:QueryStringParameter Name="ID" QueryStringField="ID" /></SelectParameters>
    </asp:SqlDataSource>
    <div class="rating">
        <asp:Button ID="btn_ClickToRate" runat="server" Text="Rate this recipe" CausesValidation="false" />
        <asp:Label ID="lblNotAllowedToRate" runat="server" Text="Your account is blocked: you cannot rate recipes." />
        <asp:Label ID="lblSuccessRating" runat="server" Text="Thank you for rating this recipe." />
        <asp:PlaceHolder ID="plc_RateRecipe" runat="server">
            <ajaxToolkit:Rating ID="rtg_RateRecipe" runat="server" MaxRating="5" CurrentRating="3" />
            <asp:Button ID="btn_SubmitRating" runat="server" Text="Submit rating" CausesValidation="false" />
        </asp:PlaceHolder>
    </div>
    <asp:ListView ID="ListView1" runat="server" DataSourceID="RecFullDetailSqlDataSource">
        <LayoutTemplate><div><asp:PlaceHolder ID="itemPlaceholder" runat="server" /></div></LayoutTemplate>
        <ItemTemplate><img class="mainImage" src='<%# Eval("REC_IMAGE") %>' alt='<%# Eval("REC_NAME") %>' /></ItemTemplate>
    </asp:ListView>
    <asp:SqlDataSource ID="RecFullDetailSqlDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
        ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
        SelectCommand="SELECT R.*, P.USER_UNAME FROM RECIPE R LEFT JOIN PROFILE P ON P.PROFILE_ID = R.USER_ID WHERE R.REC_ID = @ID">
        <SelectParameters><asp:QueryStringParameter Name="ID" QueryStringField="ID" /></SelectParameters>
    </asp:SqlDataSource>
    <h3>Ingredients</h3>
    <asp:ListView ID="lst_Ingredients" runat="server" DataSourceID="IngDataSource">
        <LayoutTemplate><ul class="ingredients"><asp:PlaceHolder ID="itemPlaceholder" runat="server" /></ul></LayoutTemplate>
        <ItemTemplate><li><%# Eval("ING_QTY") %> <%# Eval("ING_DESC") %></li></ItemTemplate>
    </asp:ListView>
    <asp:SqlDataSource ID="IngDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
        ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
        SelectCommand="SELECT ING_QTY, ING_DESC FROM INGREDIENT WHERE REC_ID = @ID ORDER BY ING_ID">
        <SelectParameters><asp:QueryStringParameter Name="ID" QueryStringField="ID" /></SelectParameters>
    </asp:SqlDataSource>
    <h3>Method</h3>
    <asp:ListView ID="lst_Method" runat="server" DataSourceID="MethodDataSource">
        <LayoutTemplate><ol class="method"><asp:PlaceHolder ID="itemPlaceholder" runat="server" /></ol></LayoutTemplate>
        <ItemTemplate><li><%# Eval("METHOD_DESC") %></li></ItemTemplate>
    </asp:ListView>
    <asp:SqlDataSource ID="MethodDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
        ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
        SelectCommand="SELECT METHOD_DESC FROM METHOD WHERE REC_ID = @ID ORDER BY METHOD_ID">
        <SelectParameters><asp:QueryStringParameter Name="ID" QueryStringField="ID" /></SelectParameters>
    </asp:SqlDataSource>
    <h3>Photos</h3>
    <asp:ListView ID="lst_Gallery" runat="server" DataSourceID="galleryDataSource">
        <LayoutTemplate><div><asp:PlaceHolder ID="itemPlaceholder" runat="server" /></div></LayoutTemplate>
        <ItemTemplate><img class="gallery" src='<%# Eval("GALLERY_PATH") %>' alt="photo" /></ItemTemplate>
    </asp:ListView>
    <asp:Literal ID="Literal1" runat="server" />
    <asp:SqlDataSource ID="galleryDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
        ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
        SelectCommand="SELECT GALLERY_ID, GALLERY_PATH FROM GALLERY WHERE RECIPE_ID = @ID ORDER BY GALLERY_ID">
        <SelectParameters><asp:QueryStringParameter Name="ID" QueryStringField="ID" /></SelectParameters>
    </asp:SqlDataSource>
    <h3>Comments</h3>
    <asp:ListView ID="lst_Comments" runat="server">
        <LayoutTemplate><ul class="comments"><asp:PlaceHolder ID="itemPlaceholder" runat="server" /></ul></LayoutTemplate>
        <ItemTemplate><li><b><%# Eval("USER_UNAME") %></b> (<%# Eval("COMM_DATE") %>): <%# Eval("COMM_DESC") %></li></ItemTemplate>
    </asp:ListView>
    <asp:SqlDataSource ID="ProfileCommentsDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
        ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
        SelectCommand="SELECT * FROM PROFILE_COMMENT_VIEW WHERE REC_ID = @ID">
        <SelectParameters><asp:QueryStringParameter Name="ID" QueryStringField="ID" /></SelectParameters>
    </asp:SqlDataSource>
    <asp:PlaceHolder ID="ph_CommentLogin" runat="server"><a href="Login.aspx">Log in to comment</a></asp:PlaceHolder>
    <asp:Label ID="lbl_NotAllowedToComment" runat="server" Text="Your account is blocked: you cannot comment." />
    <asp:PlaceHolder ID="ph_CommentForm" runat="server">
        <asp:Image ID="commentFormPhoto" runat="server" ImageUrl="~/ui/noImage.jpg" />
        <asp:TextBox ID="tb_CommComment" runat="server" TextMode="MultiLine" />
        <asp:Button ID="btn_AddComment" runat="server" Text="Add comment" CausesValidation="false" />
    </asp:PlaceHolder>
    <!--#include file="SideStats.inc" -->
</asp:Content>
