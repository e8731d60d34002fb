<%@ Control Language="C#" AutoEventWireup="false" Inherits="HICPIT2.OpenAuthProviders" %>
<asp:ObjectDataSource ID="providerNames" runat="server" TypeName="HICPIT2.OpenAuthProviders" SelectMethod="GetProviderNames" />
<asp:ListView ID="providerDetails" runat="server" DataSourceID="providerNames">
    <LayoutTemplate><asp:PlaceHolder ID="itemPlaceholder" runat="server" /></LayoutTemplate>
    <ItemTemplate>
        <button type="submit" name="provider" value="<%# Container.DataItem %>"><%# Container.DataItem %></button>
    </ItemTemplate>
    <EmptyDataTemplate><p>No external sign-in service is set up.</p></EmptyDataTemplate>
</asp:ListView>
