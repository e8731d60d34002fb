<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/HIC_PITMaster.master" %>
<asp:Content ContentPlaceHolderID="cp1" runat="server">
    <h2>Survey login</h2>
</asp:Content>
