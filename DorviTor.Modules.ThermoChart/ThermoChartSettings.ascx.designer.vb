Option Strict On
Option Explicit On


Partial Public Class ThermoChartSettings

    '''<summary>
    '''pnlSettings control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlSettings As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''lblTitle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTitle As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtTitle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtTitle As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblTitleFontSettings control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTitleFontSettings As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtTitleFontSettings control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtTitleFontSettings As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblFontSettingsHint control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFontSettingsHint As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblCurrentValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCurrentValue As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtCurrentValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCurrentValue As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblIMCParameterName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblIMCParameterName As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtIMCParameterName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtIMCParameterName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblShowValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowValue As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''chkShowValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowValue As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowValueAsPercent control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowValueAsPercent As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''chkShowValueAsPercent control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowValueAsPercent As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblValueType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblValueType As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''ddlValueType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlValueType As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblValueFontSettings control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblValueFontSettings As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtValueFontSettings control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtValueFontSettings As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblValueFontSettingsHint control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblValueFontSettingsHint As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblValueFormat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblValueFormat As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtValueFormat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtValueFormat As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblScaleLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblScaleLocation As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''ddlScaleLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlScaleLocation As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblScaleFormat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblScaleFormat As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtScaleFormat control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtScaleFormat As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblMinValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMinValue As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtMinValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMinValue As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblMaxValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMaxValue As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtMaxValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMaxValue As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblMajorMarkerCount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMajorMarkerCount As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtMajorMarkerCount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMajorMarkerCount As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblMinorMarkerCount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMinorMarkerCount As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtMinorMarkerCount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMinorMarkerCount As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblScaleFontSettings control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblScaleFontSettings As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtScaleFontSettings control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtScaleFontSettings As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblScaleFontSettingsHint control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblScaleFontSettingsHint As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblEnableSQL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblEnableSQL As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''chkEnableSQL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkEnableSQL As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowSQLCommand control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowSQLCommand As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''chkShowSQLCommand control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowSQLCommand As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblMatrixRows control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMatrixRows As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtMatrixRows control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMatrixRows As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblMatrixColumns control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMatrixColumns As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtMatrixColumns control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMatrixColumns As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblSQLCommand control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSQLCommand As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtSQLCommand control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSQLCommand As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblConnectionString control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblConnectionString As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtConnectionString control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtConnectionString As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblHeight control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblHeight As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtHeight control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtHeight As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblWidth control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblWidth As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtWidth control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtWidth As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblMarginSizes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMarginSizes As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtMarginSizes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMarginSizes As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblMarkerSizes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMarkerSizes As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtMarkerSizes control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMarkerSizes As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblShaftWidth control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShaftWidth As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtShaftWidth control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtShaftWidth As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblCenterLineAdjust control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCenterLineAdjust As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtCenterLineAdjust control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCenterLineAdjust As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblShowBulb control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowBulb As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''chkShowBulb control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowBulb As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblRoundedTip control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblRoundedTip As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''chkShowRoundedTip control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowRoundedTip As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowShadow control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowShadow As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''chkShowShadow control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowShadow As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblShowGradientOverRange control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShowGradientOverRange As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''chkShowGradientOverRange control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowGradientOverRange As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblMercuryColourSettings control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMercuryColourSettings As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtMercuryColourSettings control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMercuryColourSettings As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblMercuryColourSettingsHint control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMercuryColourSettingsHint As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblBackgroundColorSettings control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBackgroundColorSettings As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtBackgroundColorSettings control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtBackgroundColorSettings As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblBackGroundColorSettingsHint control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblBackGroundColorSettingsHint As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblShadowColorSettings control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShadowColorSettings As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtShadowColorSettings control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtShadowColorSettings As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblShadowColorSettingsHint control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblShadowColorSettingsHint As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblHeader control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblHeader As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtHeader control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtHeader As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblFooter control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFooter As Global.DorviTor.Modules.ThermoChart.LabelHelpControl

    '''<summary>
    '''txtFooter control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtFooter As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lblMessage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblMessage As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''cmdUpdate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmdUpdate As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''cmdCancel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmdCancel As Global.System.Web.UI.WebControls.LinkButton
End Class
