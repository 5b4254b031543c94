<%@ Page Language="C#" AutoEventWireup="false" Inherits="DotNetNuke.Framework.DefaultPage" ValidateRequest="false" %>
<%-- Stand-in for DotNetNuke (DNN): the page that loads the module. --%>
<!DOCTYPE html>
<html>
<head runat="server"><title>ThermoChart</title></head>
<body>
  <form id="Form" runat="server">
    <div class="ModuleActions"><asp:PlaceHolder ID="phActions" runat="server" /></div>
    <asp:PlaceHolder ID="phModule" runat="server" />
    <asp:Panel ID="pnlImport" runat="server" Visible="false">
      <asp:TextBox ID="txtImport" runat="server" TextMode="MultiLine" Rows="20" Columns="100" />
      <asp:Button ID="cmdImport" runat="server" Text="Import" />
      <asp:Label ID="lblResult" runat="server" />
    </asp:Panel>
  </form>
</body>
</html>
