<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/HIC_PITMaster.master" %>
<%@ Register Src="~/Account/OpenAuthProviders.ascx" TagPrefix="uc" TagName="OpenAuthProviders" %>
<asp:Content ContentPlaceHolderID="cp1" runat="server">
    <h2>Log in</h2>
    <uc:OpenAuthProviders ID="OpenAuthLogin" runat="server" />
    <p><asp:HyperLink runat="server" NavigateUrl="~/Account/Register">Register</asp:HyperLink> a local account.</p>
</asp:Content>
