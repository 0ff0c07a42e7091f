<%@ Page Title="Home" Language="vb" MasterPageFile="~/Site.Master" AutoEventWireup="false" Inherits="mybaconrecipe._Default" %>
<asp:Content ID="BodyContent" runat="server" ContentPlaceHolderID="MainContent">
    <div class="banner">
        <asp:HyperLink ID="hypBnrImage1" runat="server"><asp:Image ID="bnrImage1" runat="server" /></asp:HyperLink>
        <asp:HyperLink ID="hypBnrImage2" runat="server"><asp:Image ID="bnrImage2" runat="server" /></asp:HyperLink>
        <asp:HyperLink ID="hypBnrImage3" runat="server"><asp:Image ID="bnrImage3" runat="server" /></asp:HyperLink>
        <asp:HyperLink ID="hypBnrImage4" runat="server"><asp:Image ID="bnrImage4" runat="server" /></asp:HyperLink>
        <asp:HyperLink ID="hypBnrImage5" runat="server"><asp:Image ID="bnrImage5" runat="server" /></asp:HyperLink>
    </div>
    <h2>Highest Rated</h2>
    <asp:ListView ID="lstHighestRated" runat="server" DataSourceID="HighestRatedSqlDataSource">
        <LayoutTemplate><ul><asp:PlaceHolder ID="itemPlaceholder" runat="server" /></ul></LayoutTemplate>
        <ItemTemplate>
            <li><a href='RecipeDetail.aspx?ID=<%# Eval("REC_ID") %>'><%# Eval("REC_NAME") %></a>
                <img src='<%# getBaconStars(Eval("REC_STARS")) %>' alt="rating" /></li>
        </ItemTemplate>
    </asp:ListView>
    <asp:SqlDataSource ID="HighestRatedSqlDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
        ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
        SelectCommand="SELECT REC_ID, REC_NAME, REC_STARS FROM RECIPE ORDER BY REC_STARS DESC, REC_ID DESC" />
    <!--#include file="SideStats.inc" -->
</asp:Content>
