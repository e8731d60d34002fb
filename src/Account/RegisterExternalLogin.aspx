<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/HIC_PITMaster.master" Inherits="HICPIT2.RegisterExternalLogin" %>
<asp:Content ContentPlaceHolderID="cp1" runat="server">
    <h2>Register your external login</h2>
    <asp:ValidationSummary runat="server" />
    <p>User name <asp:TextBox ID="userName" runat="server" />
        <asp:RequiredFieldValidator runat="server" ControlToValidate="userName" Display="None" ErrorMessage="User name is required." /></p>
    <asp:Button ID="LogIn" runat="server" Text="Log in" OnClick="LogIn_Click" />
</asp:Content>
