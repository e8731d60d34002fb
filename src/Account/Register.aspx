<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/HIC_PITMaster.master" Inherits="HICPIT2.Register" %>
<asp:Content ContentPlaceHolderID="cp1" runat="server">
    <h2>Register</h2>
    <p><asp:Literal ID="ErrorMessage" runat="server" /></p>
    <p>User name <asp:TextBox ID="UserNameCtrl" runat="server" /></p>
    <p>Password <asp:TextBox ID="Password" runat="server" TextMode="Password" /></p>
    <p>Confirm password <asp:TextBox ID="ConfirmPassword" runat="server" TextMode="Password" />
        <asp:CompareValidator runat="server" ControlToValidate="ConfirmPassword" ControlToCompare="Password" Display="Dynamic" ErrorMessage="The passwords do not match." /></p>
    <asp:Button ID="RegisterButton" runat="server" Text="Register" OnClick="CreateUser_Click" />
</asp:Content>
