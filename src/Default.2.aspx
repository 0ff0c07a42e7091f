<%@ Page Title="Recipes" Language="vb" MasterPageFile="~/Site.Master" AutoEventWireup="false" Inherits="mybaconrecipe.WebForm1" %>
<asp:Content ID="BodyContent" runat="server" ContentPlaceHolderID="MainContent">
    <h2><asp:Label ID="pageTitle" runat="server" Text="Recipes" /></h2>
    <asp:ListView ID="lst_Recipes" runat="server" DataSourceID="lstSqlDataSource">
        <LayoutTemplate><ul><asp:PlaceHolder ID="itemPlaceholder" runat="server" /></ul></LayoutTemplate>
        <ItemTemplate>
            <li><a href='RecipeDetail.aspx?ID=<%# Eval("REC_ID") %>'><%# Eval("REC_NAME") %></a>
                <img src='<%# getBaconStars(Eval("REC_STARS")) %>' alt="rating" /></li>
        </ItemTemplate>
    </asp:ListView>
    <asp:SqlDataSource ID="lstSqlDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
        ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
        SelectCommand="SELECT REC_ID, REC_NAME, REC_STARS FROM RECIPE WHERE TYPE_ID = @Type ORDER BY REC_ID DESC">
        <SelectParameters><asp:QueryStringParameter Name="Type" QueryStringField="Type" /></SelectParameters>
    </asp:SqlDataSource>
    <!--#include file="SideStats.inc" -->
</asp:Content>
