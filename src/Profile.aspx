<%@ Page Title="Profile" Language="vb" MasterPageFile="~/Site.Master" AutoEventWireup="false" Inherits="mybaconrecipe.Profile" %>
<asp:Content ID="BodyContent" runat="server" ContentPlaceHolderID="MainContent">
    <asp:ListView ID="lst_ProfileHeader" runat="server" DataSourceID="allProfileSqlDataSource">
        <LayoutTemplate><div><asp:PlaceHolder ID="itemPlaceholder" runat="server" /></div></LayoutTemplate>
        <ItemTemplate><h2><%# Eval("USER_UNAME") %></h2></ItemTemplate>
    </asp:ListView>
    <asp:SqlDataSource ID="allProfileSqlDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
        ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
        SelectCommand="SELECT P.*, C.CTRY_NAME FROM PROFILE P LEFT JOIN COUNTRY C ON C.CTRY_ID = P.CTRY_ID WHERE P.USER_UNAME = @User">
        <SelectParameters><asp:QueryStringParameter Name="User" QueryStringField="User" /></SelectParameters>
    </asp:SqlDataSource>
    <asp:ListView ID="ListView1" runat="server" DataSourceID="allProfileSqlDataSource">
        <LayoutTemplate><div><asp:PlaceHolder ID="itemPlaceholder" runat="server" /></div></LayoutTemplate>
        <ItemTemplate><img class="profilePhoto" src='<%# Eval("USER_PHOTO") %>' alt="photo" /></ItemTemplate>
    </asp:ListView>
    <p>Recipes: <asp:Label ID="lbl_ProfileStatsRecipes" runat="server" />
        Comments: <asp:Label ID="lbl_ProfileStatsComments" runat="server" />
        Ratings: <asp:Label ID="lbl_ProfileStatsRating" runat="server" /></p>
    <asp:ListView ID="lst_ProfileDetails" runat="server" DataSourceID="allProfileSqlDataSource">
        <LayoutTemplate><dl class="details"><asp:PlaceHolder ID="itemPlaceholder" runat="server" /></dl></LayoutTemplate>
        <ItemTemplate>
            <dt>Name</dt><dd><%# Eval("USER_FNAME") %> <%# Eval("USER_LNAME") %></dd>
            <dt>Country</dt><dd><%# Eval("CTRY_NAME") %></dd>
            <dt>Born</dt><dd><%# Eval("USER_DOB") %></dd>
            <dt>E-mail</dt><dd><%# Eval("USER_EMAIL") %></dd>
            <dt>About</dt><dd><%# Eval("USER_BIO") %></dd>
        </ItemTemplate>
    </asp:ListView>
    <ajaxToolkit:ToolkitScriptManager ID="ToolkitScriptManager1" runat="server" />
    <ajaxToolkit:TabContainer ID="profileTabs" runat="server">
        <ajaxToolkit:TabPanel ID="TabPanel1" runat="server" HeaderText="Recipes">
            <ContentTemplate>
                <asp:GridView ID="grd_ActivityRecipes" runat="server" DataSourceID="ProfileRecipeSqlDataSource" AutoGenerateColumns="false">
                    <Columns>
                        <asp:HyperLinkField HeaderText="Recipe" DataTextField="REC_NAME" DataNavigateUrlFields="REC_ID" DataNavigateUrlFormatString="~/RecipeDetail.aspx?ID={0}" />
                        <asp:BoundField HeaderText="Added" DataField="REC_DATE" />
                        <asp:HyperLinkField Text="Edit" DataNavigateUrlFields="REC_ID" DataNavigateUrlFormatString="~/EditRecipe.aspx?ID={0}" />
                        <asp:HyperLinkField Text="Delete" DataNavigateUrlFields="REC_ID" DataNavigateUrlFormatString="~/DeleteRecipe.aspx?ID={0}" />
                    </Columns>
                </asp:GridView>
                <asp:SqlDataSource ID="ProfileRecipeSqlDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
                    ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
                    SelectCommand="SELECT R.REC_ID, R.REC_NAME, R.REC_DATE FROM RECIPE R INNER JOIN PROFILE P ON P.PROFILE_ID = R.USER_ID WHERE P.USER_UNAME = @User ORDER BY R.REC_ID">
                    <SelectParameters><asp:QueryStringParameter Name="User" QueryStringField="User" /></SelectParameters>
                </asp:SqlDataSource>
            </ContentTemplate>
        </ajaxToolkit:TabPanel>
        <ajaxToolkit:TabPanel ID="TabPanel2" runat="server" HeaderText="Comments">
            <ContentTemplate>
                <asp:GridView ID="grd_ActivityComments" runat="server" DataSourceID="ProfileCommentsSqlDataSource" AutoGenerateColumns="false">
                    <Columns>
                        <asp:HyperLinkField HeaderText="Recipe" DataTextField="REC_NAME" DataNavigateUrlFields="REC_ID" DataNavigateUrlFormatString="~/RecipeDetail.aspx?ID={0}" />
                        <asp:BoundField HeaderText="Comment" DataField="COMM_DESC" />
                        <asp:HyperLinkField Text="Delete" DataNavigateUrlFields="COMM_ID" DataNavigateUrlFormatString="~/DeleteComment.aspx?ID={0}" />
                    </Columns>
                </asp:GridView>
                <asp:SqlDataSource ID="ProfileCommentsSqlDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
                    ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
                    SelectCommand="SELECT C.COMM_ID, C.COMM_DESC, C.REC_ID, R.REC_NAME FROM PROFILE_COMMENT_VIEW C LEFT JOIN RECIPE R ON R.REC_ID = C.REC_ID WHERE C.USER_UNAME = @User ORDER BY C.COMM_ID">
                    <SelectParameters><asp:QueryStringParameter Name="User" QueryStringField="User" /></SelectParameters>
                </asp:SqlDataSource>
            </ContentTemplate>
        </ajaxToolkit:TabPanel>
        <ajaxToolkit:TabPanel ID="TabPanel4" runat="server" HeaderText="Ratings">
            <ContentTemplate>
                <asp:GridView ID="grd_ActivityRatings" runat="server" DataSourceID="ProfileActivitySqlDataSource" AutoGenerateColumns="false">
                    <Columns>
                        <asp:HyperLinkField HeaderText="Recipe" DataTextField="REC_NAME" DataNavigateUrlFields="RECIPE_ID" DataNavigateUrlFormatString="~/RecipeDetail.aspx?ID={0}" />
                        <asp:BoundField HeaderText="Bacons" DataField="RATING_VALUE" />
                        <asp:HyperLinkField Text="Delete" DataNavigateUrlFields="RATING_ID" DataNavigateUrlFormatString="~/DeleteRating.aspx?ID={0}" />
                    </Columns>
                </asp:GridView>
                <asp:SqlDataSource ID="ProfileActivitySqlDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
                    ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
                    SelectCommand="SELECT RA.RATING_ID, RA.RATING_VALUE, RA.RECIPE_ID, R.REC_NAME FROM RATING RA INNER JOIN PROFILE P ON P.PROFILE_ID = RA.USER_ID LEFT JOIN RECIPE R ON R.REC_ID = RA.RECIPE_ID WHERE P.USER_UNAME = @User ORDER BY RA.RATING_ID">
                    <SelectParameters><asp:QueryStringParameter Name="User" QueryStringField="User" /></SelectParameters>
                </asp:SqlDataSource>
            </ContentTemplate>
        </ajaxToolkit:TabPanel>
        <ajaxToolkit:TabPanel ID="TabPanel3" runat="server" HeaderText="Edit profile">
            <ContentTemplate>
                <!--#include file="ProfileForm.inc" -->
            </ContentTemplate>
        </ajaxToolkit:TabPanel>
    </ajaxToolkit:TabContainer>
</asp:Content>
