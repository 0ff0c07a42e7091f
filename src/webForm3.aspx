<%@ Page Title="Tag" Language="vb" MasterPageFile="~/Site.Master" AutoEventWireup="false" Inherits="mybaconrecipe.WebForm2" %>
<asp:Content ID="BodyContent" runat="server" ContentPlaceHolderID="MainContent">
    <h2>Recipes tagged <asp:Label ID="lbl_TAG" runat="server" /></h2>
    <asp:ListView ID="lstRecByTag" runat="server" DataSourceID="RecByTagSqlDataSource">
        <LayoutTemplate><ul><asp:PlaceHolder ID="itemPlaceholder" runat="server" /></ul></LayoutTemplate>
        <ItemTemplate>
            <li><a href='RecipeDetail.aspx?ID=<%# Eval("REC_ID") %>'><%# Eval("REC_NAME") %></a>
                <img src='<%# getBaconStars(Eval("REC_STARS")) %>' alt="rating" /></li>
        </ItemTemplate>
    </asp:ListView>
    <asp:SqlDataSource ID="RecByTagSqlDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
        ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
        SelectCommand="SELECT R.REC_ID, R.REC_NAME, R.REC_STARS FROM RECIPE R INNER JOIN RECIPE_TAG_TAGNAME_VIEW T ON T.REC_ID = R.REC_ID WHERE T.TAG = @Tag ORDER BY R.REC_ID DESC">
        <SelectParameters><asp:QueryStringParameter Name="Tag" QueryStringField="Tag" /></SelectParameters>
    </asp:SqlDataSource>
    <!--#include file="SideStats.inc" -->
</asp:Content>
