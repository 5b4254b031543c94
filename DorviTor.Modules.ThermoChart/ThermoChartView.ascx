<%@ Control Language="C#" AutoEventWireup="false" Inherits="DorviTor.Modules.ThermoChart.ThermoChartView" %>
<asp:Panel ID="pnlHeader" runat="server" Visible="false" />
<asp:Panel ID="pnlChart" runat="server">
  <asp:Image ID="imgThermometer" runat="server" AlternateText="ThermoChart" />
</asp:Panel>
<asp:Panel ID="pnlMatrix" runat="server" Visible="false" />
<asp:Panel ID="pnlMessage" runat="server" Visible="false">
  <asp:Label ID="lblMessage" runat="server" />
</asp:Panel>
<asp:Panel ID="pnlCommand" runat="server" Visible="false">
  <asp:TextBox ID="txtCommand" runat="server" TextMode="MultiLine" Rows="10" Columns="80" ReadOnly="true" />
</asp:Panel>
<asp:Panel ID="pnlFooter" runat="server" Visible="false" />
