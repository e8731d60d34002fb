<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/HIC_PITMaster.master" Inherits="HICPIT2.SurveyInfo" %>
<asp:Content ContentPlaceHolderID="cp1" runat="server">
    <table id="tbl_Main" runat="server">
        <tr><td><img id="img_ALBEDEXLogo" runat="server" src="~/Images/ALBEDEXLogo.png" alt="ALBEDEX" /></td></tr>
        <tr><td>
            <asp:Panel ID="pnl_SurveyInfo" runat="server">
                <h2><asp:Label ID="lbl_SurveyInfoTitle" runat="server" Text="Survey Information" /></h2>
                <p><asp:Label ID="lbl_SurveyInfoText" runat="server" Text="Survey information is not available." /></p>
                <asp:Label ID="lbl_AgencyLabel" runat="server" Text="Agency:" />
                <asp:Label ID="lbl_AgencyName" runat="server" />
                <asp:Label ID="lbl_ProgNameHeaderLabel" runat="server" Text="Program:" />
                <asp:Label ID="lbl_ProgramName" runat="server" />
            </asp:Panel>
        </td></tr>
    </table>
</asp:Content>
