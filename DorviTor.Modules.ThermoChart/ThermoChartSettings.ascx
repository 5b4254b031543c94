<%@ Control Language="C#" AutoEventWireup="false" Inherits="DorviTor.Modules.ThermoChart.ThermoChartSettings" %>
<%@ Register TagPrefix="tc" Namespace="DorviTor.Modules.ThermoChart" Assembly="DorviTor.Modules.ThermoChart" %>
<asp:Panel ID="pnlSettings" runat="server">
<table class="ThermoChartSettings">
  <tr><td><tc:LabelHelpControl ID="lblTitle" runat="server" /></td><td>
    <asp:TextBox ID="txtTitle" runat="server" Columns="40" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblTitleFontSettings" runat="server" /></td><td>
    <asp:TextBox ID="txtTitleFontSettings" runat="server" Columns="40" />
    <asp:Label ID="lblFontSettingsHint" runat="server" Text="Font, size, colour[, bold] - e.g. Arial, 10pt, Black" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblCurrentValue" runat="server" /></td><td>
    <asp:TextBox ID="txtCurrentValue" runat="server" Columns="40" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblIMCParameterName" runat="server" /></td><td>
    <asp:TextBox ID="txtIMCParameterName" runat="server" Columns="40" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblShowValue" runat="server" /></td><td>
    <asp:CheckBox ID="chkShowValue" runat="server" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblShowValueAsPercent" runat="server" /></td><td>
    <asp:CheckBox ID="chkShowValueAsPercent" runat="server" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblValueType" runat="server" /></td><td>
    <asp:DropDownList ID="ddlValueType" runat="server" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblValueFontSettings" runat="server" /></td><td>
    <asp:TextBox ID="txtValueFontSettings" runat="server" Columns="40" />
    <asp:Label ID="lblValueFontSettingsHint" runat="server" Text="Font, size, colour[, bold] - e.g. Arial, 10pt, Black" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblValueFormat" runat="server" /></td><td>
    <asp:TextBox ID="txtValueFormat" runat="server" Columns="40" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblScaleLocation" runat="server" /></td><td>
    <asp:DropDownList ID="ddlScaleLocation" runat="server" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblScaleFormat" runat="server" /></td><td>
    <asp:TextBox ID="txtScaleFormat" runat="server" Columns="40" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblMinValue" runat="server" /></td><td>
    <asp:TextBox ID="txtMinValue" runat="server" Columns="40" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblMaxValue" runat="server" /></td><td>
    <asp:TextBox ID="txtMaxValue" runat="server" Columns="40" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblMajorMarkerCount" runat="server" /></td><td>
    <asp:TextBox ID="txtMajorMarkerCount" runat="server" Columns="40" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblMinorMarkerCount" runat="server" /></td><td>
    <asp:TextBox ID="txtMinorMarkerCount" runat="server" Columns="40" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblScaleFontSettings" runat="server" /></td><td>
    <asp:TextBox ID="txtScaleFontSettings" runat="server" Columns="40" />
    <asp:Label ID="lblScaleFontSettingsHint" runat="server" Text="Font, size, colour[, bold] - e.g. Arial, 10pt, Black" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblEnableSQL" runat="server" /></td><td>
    <asp:CheckBox ID="chkEnableSQL" runat="server" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblShowSQLCommand" runat="server" /></td><td>
    <asp:CheckBox ID="chkShowSQLCommand" runat="server" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblMatrixRows" runat="server" /></td><td>
    <asp:TextBox ID="txtMatrixRows" runat="server" Columns="40" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblMatrixColumns" runat="server" /></td><td>
    <asp:TextBox ID="txtMatrixColumns" runat="server" Columns="40" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblSQLCommand" runat="server" /></td><td>
    <asp:TextBox ID="txtSQLCommand" runat="server" TextMode="MultiLine" Rows="5" Columns="60" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblConnectionString" runat="server" /></td><td>
    <asp:TextBox ID="txtConnectionString" runat="server" Columns="40" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblHeight" runat="server" /></td><td>
    <asp:TextBox ID="txtHeight" runat="server" Columns="40" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblWidth" runat="server" /></td><td>
    <asp:TextBox ID="txtWidth" runat="server" Columns="40" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblMarginSizes" runat="server" /></td><td>
    <asp:TextBox ID="txtMarginSizes" runat="server" Columns="40" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblMarkerSizes" runat="server" /></td><td>
    <asp:TextBox ID="txtMarkerSizes" runat="server" Columns="40" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblShaftWidth" runat="server" /></td><td>
    <asp:TextBox ID="txtShaftWidth" runat="server" Columns="40" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblCenterLineAdjust" runat="server" /></td><td>
    <asp:TextBox ID="txtCenterLineAdjust" runat="server" Columns="40" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblShowBulb" runat="server" /></td><td>
    <asp:CheckBox ID="chkShowBulb" runat="server" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblRoundedTip" runat="server" /></td><td>
    <asp:CheckBox ID="chkShowRoundedTip" runat="server" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblShowShadow" runat="server" /></td><td>
    <asp:CheckBox ID="chkShowShadow" runat="server" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblShowGradientOverRange" runat="server" /></td><td>
    <asp:CheckBox ID="chkShowGradientOverRange" runat="server" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblMercuryColourSettings" runat="server" /></td><td>
    <asp:TextBox ID="txtMercuryColourSettings" runat="server" Columns="40" />
    <asp:Label ID="lblMercuryColourSettingsHint" runat="server" Text="Colour[:Colour2[:Colour3]] - e.g. Red:Yellow" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblBackgroundColorSettings" runat="server" /></td><td>
    <asp:TextBox ID="txtBackgroundColorSettings" runat="server" Columns="40" />
    <asp:Label ID="lblBackGroundColorSettingsHint" runat="server" Text="Colour[:Colour2[:Colour3]] - e.g. Red:Yellow" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblShadowColorSettings" runat="server" /></td><td>
    <asp:TextBox ID="txtShadowColorSettings" runat="server" Columns="40" />
    <asp:Label ID="lblShadowColorSettingsHint" runat="server" Text="Colour[:Colour2[:Colour3]] - e.g. Red:Yellow" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblHeader" runat="server" /></td><td>
    <asp:TextBox ID="txtHeader" runat="server" TextMode="MultiLine" Rows="5" Columns="60" />
  </td></tr>
  <tr><td><tc:LabelHelpControl ID="lblFooter" runat="server" /></td><td>
    <asp:TextBox ID="txtFooter" runat="server" TextMode="MultiLine" Rows="5" Columns="60" />
  </td></tr>
</table>
</asp:Panel>
<asp:Label ID="lblMessage" runat="server" CssClass="NormalRed" Visible="false" />
<p>
  <asp:LinkButton ID="cmdUpdate" runat="server" Text="Update" />
  <asp:LinkButton ID="cmdCancel" runat="server" Text="Cancel" CausesValidation="false" />
</p>
