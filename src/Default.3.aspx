<%@ Page Title="Site Manager" Language="vb" MasterPageFile="~/Site.Master" AutoEventWireup="false" Inherits="mybaconrecipe.SiteManager" %>
<asp:Content ID="HeaderContent" runat="server" ContentPlaceHolderID="HeadContent">
    <script type="text/javascript" src="https://www.google.com/jsapi"></script>
</asp:Content>
<asp:Content ID="BodyContent" runat="server" ContentPlaceHolderID="MainContent">
    <h2>Site Manager</h2>
    <ajaxToolkit:TabContainer ID="siteManagerTabContainer" runat="server">
        <ajaxToolkit:TabPanel ID="tab_Stats" runat="server" HeaderText="Statistics">
            <ContentTemplate>
                <h3>Site views by month</h3>
                <asp:Literal ID="ltr_SiteViews" runat="server" />
                <div id="div_siteViews"></div>
                <h3>Registered users by country</h3>
                <asp:Literal ID="ltr_UsersCountry" runat="server" />
                <div id="div_usersCountry"></div>
                <h3>Recipes by course</h3>
                <asp:Literal ID="ltr_Pie_RecCategories" runat="server" />
                <div id="div_recCategories"></div>

                <h3>Most viewed recipes</h3>
                <asp:GridView ID="grd_StatTopRecipesViewed" runat="server" DataSourceID="statRecipeNumViewsSqlDataSource" AutoGenerateColumns="false">
                    <Columns>
                        <asp:HyperLinkField HeaderText="Recipe" DataTextField="REC_NAME" DataNavigateUrlFields="REC_ID" DataNavigateUrlFormatString="~/RecipeDetail.aspx?ID={0}" />
                        <asp:BoundField HeaderText="Views" DataField="NumViews" />
                    </Columns>
                </asp:GridView>
                <asp:SqlDataSource ID="statRecipeNumViewsSqlDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
                    ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
                    SelectCommand="SELECT R.REC_ID, R.REC_NAME, COUNT(*) AS NumViews FROM RECIPEVIEWED V INNER JOIN RECIPE R ON R.REC_ID = V.RECIPE_ID GROUP BY R.REC_ID, R.REC_NAME ORDER BY NumViews DESC LIMIT 10" />

                <h3>Cooks with most recipes</h3>
                <asp:GridView ID="grd_StatTopUsersRecipes" runat="server" DataSourceID="StatUserNumRecipesSqlDataSource" AutoGenerateColumns="false">
                    <Columns>
                        <asp:BoundField HeaderText="Cook" DataField="USER_UNAME" />
                        <asp:BoundField HeaderText="Recipes" DataField="NumRecipes" />
                    </Columns>
                </asp:GridView>
                <asp:SqlDataSource ID="StatUserNumRecipesSqlDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
                    ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
                    SelectCommand="SELECT USER_UNAME, NumRecipes FROM NUM_RECIPE_VIEW ORDER BY NumRecipes DESC LIMIT 10" />

                <h3>Best average rating</h3>
                <asp:GridView ID="grd_StatTopRecipesAvgRated" runat="server" DataSourceID="StatRecipeNumAvgRatingDataSource" AutoGenerateColumns="false">
                    <Columns>
                        <asp:HyperLinkField HeaderText="Recipe" DataTextField="REC_NAME" DataNavigateUrlFields="REC_ID" DataNavigateUrlFormatString="~/RecipeDetail.aspx?ID={0}" />
                        <asp:BoundField HeaderText="Average" DataField="AverageRating" />
                    </Columns>
                </asp:GridView>
                <asp:SqlDataSource ID="StatRecipeNumAvgRatingDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
                    ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
                    SelectCommand="SELECT R.REC_ID, R.REC_NAME, S.AverageRating FROM STAT_TOTAL_AVG_RATING S INNER JOIN RECIPE R ON R.REC_ID = S.RECIPE_ID ORDER BY S.AverageRating DESC LIMIT 10" />

                <h3>Most rated recipes</h3>
                <asp:GridView ID="grd_StatTopRecipesRated" runat="server" DataSourceID="StatRecipeNumRatingDataSource" AutoGenerateColumns="false">
                    <Columns>
                        <asp:HyperLinkField HeaderText="Recipe" DataTextField="REC_NAME" DataNavigateUrlFields="REC_ID" DataNavigateUrlFormatString="~/RecipeDetail.aspx?ID={0}" />
                        <asp:BoundField HeaderText="Ratings" DataField="TotalRatings" />
                    </Columns>
                </asp:GridView>
                <asp:SqlDataSource ID="StatRecipeNumRatingDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
                    ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
                    SelectCommand="SELECT R.REC_ID, R.REC_NAME, S.TotalRatings FROM STAT_TOTAL_AVG_RATING S INNER JOIN RECIPE R ON R.REC_ID = S.RECIPE_ID ORDER BY S.TotalRatings DESC LIMIT 10" />

                <h3>Cooks with most ratings</h3>
                <asp:GridView ID="grd_StatUserRating" runat="server" DataSourceID="StatUserNumRatingSqlDataSource" AutoGenerateColumns="false">
                    <Columns>
                        <asp:BoundField HeaderText="Cook" DataField="USER_UNAME" />
                        <asp:BoundField HeaderText="Ratings" DataField="TtlUserRating" />
                    </Columns>
                </asp:GridView>
                <asp:SqlDataSource ID="StatUserNumRatingSqlDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
                    ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
                    SelectCommand="SELECT USER_UNAME, TtlUserRating FROM STAT_TOTAL_RATING_USER ORDER BY TtlUserRating DESC LIMIT 10" />

                <h3>Cooks with most comments</h3>
                <asp:GridView ID="grd_StatUserComments" runat="server" DataSourceID="StatUserNumCommentsSqlDataSource" AutoGenerateColumns="false">
                    <Columns>
                        <asp:BoundField HeaderText="Cook" DataField="USER_UNAME" />
                        <asp:BoundField HeaderText="Comments" DataField="NumComments" />
                    </Columns>
                </asp:GridView>
                <asp:SqlDataSource ID="StatUserNumCommentsSqlDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
                    ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
                    SelectCommand="SELECT USER_UNAME, NumComments FROM NUM_COMMENTS_VIEW ORDER BY NumComments DESC LIMIT 10" />
            </ContentTemplate>
        </ajaxToolkit:TabPanel>
        <ajaxToolkit:TabPanel ID="tab_Recipes" runat="server" HeaderText="Recipes">
            <ContentTemplate>
                <asp:GridView ID="grd_AllRecipes" runat="server" DataSourceID="AllRecipesSqlDataSource" AutoGenerateColumns="false">
                    <Columns>
                        <asp:HyperLinkField HeaderText="Recipe" DataTextField="REC_NAME" DataNavigateUrlFields="REC_ID" DataNavigateUrlFormatString="~/RecipeDetail.aspx?ID={0}" />
                        <asp:BoundField HeaderText="Cook" DataField="USER_UNAME" />
                        <asp:HyperLinkField Text="Edit" DataNavigateUrlFields="REC_ID" DataNavigateUrlFormatString="~/EditRecipe.aspx?ID={0}" />
                        <asp:HyperLinkField Text="Delete" DataNavigateUrlFields="REC_ID" DataNavigateUrlFormatString="~/DeleteRecipe.aspx?ID={0}" />
                    </Columns>
                </asp:GridView>
                <asp:SqlDataSource ID="AllRecipesSqlDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
                    ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
                    SelectCommand="SELECT R.REC_ID, R.REC_NAME, P.USER_UNAME FROM RECIPE R LEFT JOIN PROFILE P ON P.PROFILE_ID = R.USER_ID ORDER BY R.REC_ID" />
            </ContentTemplate>
        </ajaxToolkit:TabPanel>
        <ajaxToolkit:TabPanel ID="tab_Users" runat="server" HeaderText="Users">
            <ContentTemplate>
                <asp:GridView ID="grd_AllUsers" runat="server" DataSourceID="AllUsersDataSource" AutoGenerateColumns="false">
                    <Columns>
                        <asp:BoundField HeaderText="User" DataField="USER_UNAME" />
                        <asp:BoundField HeaderText="First name" DataField="USER_FNAME" />
                        <asp:BoundField HeaderText="Last name" DataField="USER_LNAME" />
                        <asp:BoundField HeaderText="Blocked" DataField="USER_BLCKD" />
                        <asp:HyperLinkField Text="Block" DataNavigateUrlFields="USER_UNAME" DataNavigateUrlFormatString="~/BlockUser.aspx?USER={0}" />
                        <asp:HyperLinkField Text="Unblock" DataNavigateUrlFields="USER_UNAME" DataNavigateUrlFormatString="~/UnblockUser.aspx?USER={0}" />
                    </Columns>
                </asp:GridView>
                <asp:SqlDataSource ID="AllUsersDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
                    ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
                    SelectCommand="SELECT USER_UNAME, USER_FNAME, USER_LNAME, CASE WHEN USER_BLCKD THEN 'Yes' ELSE 'No' END AS USER_BLCKD FROM PROFILE ORDER BY USER_UNAME" />
            </ContentTemplate>
        </ajaxToolkit:TabPanel>
        <ajaxToolkit:TabPanel ID="tab_Comments" runat="server" HeaderText="Comments">
            <ContentTemplate>
                <asp:GridView ID="grd_AllComments" runat="server" DataSourceID="AllCommentsDataSource" AutoGenerateColumns="false">
                    <Columns>
                        <asp:BoundField HeaderText="User" DataField="USER_UNAME" />
                        <asp:BoundField HeaderText="Comment" DataField="COMM_DESC" />
                        <asp:BoundField HeaderText="Date" DataField="COMM_DATE" />
                        <asp:HyperLinkField Text="Delete" DataNavigateUrlFields="COMM_ID" DataNavigateUrlFormatString="~/DeleteComment.aspx?ID={0}" />
                    </Columns>
                </asp:GridView>
                <asp:SqlDataSource ID="AllCommentsDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
                    ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
                    SelectCommand="SELECT COMM_ID, USER_UNAME, COMM_DESC, COMM_DATE FROM PROFILE_COMMENT_VIEW ORDER BY COMM_ID" />
            </ContentTemplate>
        </ajaxToolkit:TabPanel>
        <ajaxToolkit:TabPanel ID="tab_Ratings" runat="server" HeaderText="Ratings">
            <ContentTemplate>
                <asp:GridView ID="grd_AllRatings" runat="server" DataSourceID="AllRatingsSqlDataSource" AutoGenerateColumns="false">
                    <Columns>
                        <asp:BoundField HeaderText="User" DataField="USER_UNAME" />
                        <asp:BoundField HeaderText="Recipe" DataField="REC_NAME" />
                        <asp:BoundField HeaderText="Bacons" DataField="RATING_VALUE" />
                        <asp:HyperLinkField Text="Delete" DataNavigateUrlFields="RATING_ID" DataNavigateUrlFormatString="~/DeleteRating.aspx?ID={0}" />
                    </Columns>
                </asp:GridView>
                <asp:SqlDataSource ID="AllRatingsSqlDataSource" runat="server" ConnectionString="<%$ ConnectionStrings:recipeConnectionString %>"
                    ProviderName="<%$ ConnectionStrings:recipeConnectionString.ProviderName %>"
                    SelectCommand="SELECT RA.RATING_ID, P.USER_UNAME, R.REC_NAME, RA.RATING_VALUE FROM RATING RA LEFT JOIN PROFILE P ON P.PROFILE_ID = RA.USER_ID LEFT JOIN RECIPE R ON R.REC_ID = RA.RECIPE_ID ORDER BY RA.RATING_ID" />
            </ContentTemplate>
        </ajaxToolkit:TabPanel>
    </ajaxToolkit:TabContainer>
    <ajaxToolkit:ToolkitScriptManager ID="ToolkitScriptManager1" runat="server" />
</asp:Content>
