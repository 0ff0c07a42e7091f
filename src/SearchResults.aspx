<%@ Page Title="Search" Language="vb" MasterPageFile="~/Site.Master" AutoEventWireup="false" Inherits="mybaconrecipe.SearchResults" %>
<asp:Content ID="BodyContent" runat="server" ContentPlaceHolderID="MainContent">
    <h2>Results for: <asp:Label ID="lbl_SearchPhrase" runat="server" /></h2>
    <asp:ListView ID="lst_Recipes" runat="server" DataSourceID="TempRecDataSource">
        <LayoutTemplate><ul><asp:PlaceHolder ID="itemPlaceholder" runat="server" /></ul></LayoutTemplate>
        <ItemTemplate>
            <li><a href='RecipeDetail.aspx?ID=<%# Eval("REC_ID") %>'><%# Eval("REC_NAME") %></a>
                <img src='<%# getBaconStars(Eval("REC_STARS")) %>' alt="rating" /></li>
        </ItemTemplate>
    </asp:ListView>
    <p>Recipes found: <%= countItems() %></p>
    <asp:SqlDataSource ID="TempRecDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
        ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
        SelectCommand="SELECT REC_ID, REC_NAME, REC_STARS FROM RECIPE WHERE REC_NAME LIKE '%' || @Search || '%' OR REC_DESC LIKE '%' || @Search || '%' ORDER BY REC_ID DESC">
        <SelectParameters><asp:QueryStringParameter Name="Search" QueryStringField="Search" DefaultValue="" ConvertEmptyStringToNull="false" /></SelectParameters>
    </asp:SqlDataSource>
    <!--#include file="SideStats.inc" -->
</asp:Content>
