<%@ Page Title="Edit Profile" Language="vb" MasterPageFile="~/Site.Master" AutoEventWireup="false" Inherits="mybaconrecipe.EditProfile" %>
<asp:Content ID="BodyContent" runat="server" ContentPlaceHolderID="MainContent">
    <h2>My Profile</h2>
    <asp:Image ID="profile_Image" runat="server" />
    <dl class="details">
        <dt>First name</dt><dd><asp:Label ID="profile_FirstName" runat="server" /></dd>
        <dt>Last name</dt><dd><asp:Label ID="profile_LastName" runat="server" /></dd>
        <dt>Country</dt><dd><asp:Label ID="profile_Country" runat="server" /></dd>
        <dt>Born</dt><dd><asp:Label ID="profile_DOB" runat="server" /></dd>
        <dt>E-mail</dt><dd><asp:Label ID="profile_Email" runat="server" /></dd>
        <dt>About</dt><dd><asp:Label ID="profile_Biography" runat="server" /></dd>
    </dl>
    <ajaxToolkit:TabContainer ID="TabContainer1" runat="server">
        <ajaxToolkit:TabPanel ID="TabPanel1" runat="server" HeaderText="About">
            <ContentTemplate><p>Change your details in the next tab.</p></ContentTemplate>
        </ajaxToolkit:TabPanel>
        <ajaxToolkit:TabPanel ID="TabPanel2" runat="server" HeaderText="Edit profile">
            <ContentTemplate>
                <ajaxToolkit:ToolkitScriptManager ID="ToolkitScriptManager1" runat="server" />
                <!--#include file="ProfileForm.inc" -->
            </ContentTemplate>
        </ajaxToolkit:TabPanel>
    </ajaxToolkit:TabContainer>
</asp:Content>
