' Settings editor for the thermometer chart module. It loads the stored settings into a
' ThermoChartInfo on every request, copies them into text boxes, check boxes and two enum
' drop-downs on first display, and on Update writes the controls back, rejects a minimum above the
' maximum, saves, deletes this module's cached chart images and returns to the page. Cancel
' returns without saving. The controls are filled only on the first request, so that posted edits
' reach SaveFields unchanged.
Option Strict On
Option Explicit On

Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Drawing

Imports DotNetNuke
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.Localization
Imports DotNetNuke.Entities

Partial Class ThermoChartSettings
    Inherits Entities.Modules.PortalModuleBase

    ''' <summary>
    ''' Per-request settings object shared by LoadFields and SaveFields. Both methods assume
    ''' Page_Load has already created and loaded it.
    ''' </summary>
    Private oInfo As ThermoChartInfo = Nothing
    ' How LoadFields shows a Decimal: one decimal place at least and up to the 28 it can hold.
    Private Const sDecimalFormat As String = "0.0###########################"


    Private Sub Page_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try
            ' Built and loaded on postbacks too, because the Click handlers run after Load and
            ' write onto this same loaded instance.
            oInfo = New ThermoChartInfo(Me)

            oInfo.Load()

            ' On a postback the controls already hold the user's posted values, and refilling them
            ' here would overwrite those edits before cmdUpdate_Click reads them.
            If Not (Page.IsPostBack) Then
                Call LoadFields()
            End If

        Catch exc As Exception

            ' Errors from building or loading the settings go to the platform's module exception
            ' handling instead of propagating.
            Exceptions.ProcessModuleLoadException(Me, exc)

        End Try

    End Sub


    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Try
            ' NavigateURL() with no arguments gives the current page's URL, so the user leaves the
            ' settings view without anything being saved.
            Response.Redirect(Common.Globals.NavigateURL(), True)

        Catch exc As Exception

            Exceptions.ProcessModuleLoadException(Me, exc)

        End Try

    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click

        Try

            ' On a failed validation the page stays up with lblMessage showing the reason, and
            ' nothing is saved or purged.
            If Not SaveFields() Then
                Exit Sub
            End If

            ' Runs only after a successful save, so the next view draws images from the new
            ' settings rather than reusing stale files.
            Call PurgeChartImages()

            Response.Redirect(Common.Globals.NavigateURL(), True)

        Catch exc As Exception

            Exceptions.ProcessModuleLoadException(Me, exc)

        End Try

    End Sub

#Region " User defined methods "


    Private Sub LoadFields()

        ' These defaults only change oInfo in memory; they reach storage only if the user presses
        ' Update.
        If oInfo.IsNewChart Then
            ' set defaults for a new chart
            oInfo.ShowBulb = True
            oInfo.ShowValue = True
            oInfo.ShowRoundedTip = True
            oInfo.ShowLines = False
            oInfo.ShowShadow = True
            oInfo.TitleFontSettingsString = "Arial, 14pt, Gray, Bold"
            oInfo.CurrentValue = 0D
            oInfo.ValueFontSettingsString = "Arial, 14pt, blue"
            oInfo.MinValue = 0D
            oInfo.MaxValue = 100D
            oInfo.MajorMarkerCount = 10
            oInfo.MinorMarkerCount = 1
            oInfo.ScaleFontSettingsString = "Arial, 11pt, Gray, Bold"
            oInfo.MercuryColourSettingsString = "Red"
            oInfo.MercuryShadowSettingsString = "Silver"
            oInfo.BackGroundSettingsString = "White"
            oInfo.Height = 400
            oInfo.Width = 240
            oInfo.MarginLeft = 20
            oInfo.MarginRight = 20
            oInfo.MarginTop = 20
            oInfo.MarginBottom = 20
            oInfo.CenterLineAdjust = 0
        End If

        ' anything in the database gets overwritten for a new chart as well

        ' new general stuff for existing modules
        ' things that may not yet exist in the database will come from oinfo if they exist, or defaults otherwise
        ' set the defaults in the schema if so
        txtTitle.Text = oInfo.Title
        txtTitleFontSettings.Text = oInfo.TitleFontSettingsString
        ' Shown in full and with a period as Val reads it on save, so 12.34 is saved as 12.34
        ' unless edited.
        txtMinValue.Text = oInfo.MinValue.ToString(sDecimalFormat, Globalization.CultureInfo.InvariantCulture)
        txtMaxValue.Text = oInfo.MaxValue.ToString(sDecimalFormat, Globalization.CultureInfo.InvariantCulture)
        txtMajorMarkerCount.Text = oInfo.MajorMarkerCount.ToString
        txtMinorMarkerCount.Text = oInfo.MinorMarkerCount.ToString
        txtMarkerSizes.Text = oInfo.MarkerSizeString
        txtScaleFontSettings.Text = oInfo.ScaleFontSettingsString
        txtScaleFormat.Text = oInfo.ScaleFormatString
        chkShowValue.Checked = oInfo.ShowValue
        chkShowValueAsPercent.Checked = oInfo.ShowValueAsPercent
        txtCurrentValue.Text = oInfo.CurrentValue.ToString(sDecimalFormat, Globalization.CultureInfo.InvariantCulture)
        txtValueFontSettings.Text = oInfo.ValueFontSettingsString
        txtValueFormat.Text = oInfo.ValueFormatString
        txtHeight.Text = oInfo.Height.ToString
        txtWidth.Text = oInfo.Width.ToString
        txtMarginSizes.Text = oInfo.MarginSizeString
        txtShaftWidth.Text = oInfo.BarWidth.ToString
        txtCenterLineAdjust.Text = oInfo.CenterLineAdjust.ToString
        chkShowRoundedTip.Checked = oInfo.ShowRoundedTip
        chkShowBulb.Checked = oInfo.ShowBulb
        chkShowShadow.Checked = oInfo.ShowShadow
        chkShowGradientOverRange.Checked = oInfo.ShowGradientOverRange
        txtMercuryColourSettings.Text = oInfo.MercuryColourSettingsString
        txtShadowColorSettings.Text = oInfo.MercuryShadowSettingsString
        txtBackgroundColorSettings.Text = oInfo.BackGroundSettingsString
        txtHeader.Text = oInfo.Header
        txtFooter.Text = oInfo.Footer
        txtIMCParameterName.Text = oInfo.IMCParameterName
        chkShowSQLCommand.Checked = oInfo.ShowSQLCommand
        chkEnableSQL.Checked = oInfo.EnableSQL
        txtMatrixColumns.Text = oInfo.MatrixColumns.ToString
        txtMatrixRows.Text = oInfo.MatrixRows.ToString
        txtSQLCommand.Text = oInfo.SQLCommand
        txtConnectionString.Text = oInfo.ConnectionString
        ' The drop-downs are filled from the same oInfo after the text fields, whether or not
        ' defaults were applied above.
        Call LoadDropDownLists(oInfo)
    End Sub

    Private Function SaveFields() As Boolean


        ' things that may not yet exist in the database will come from oinfo if they exist, or defaults otherwise
        ' set the defaults in the schema if so
        oInfo.Title = txtTitle.Text
        oInfo.TitleFontSettingsString = txtTitleFontSettings.Text
        ' max min validation.  if min exceeds max, that's an input problem.  revert
        Dim dNewMax As Decimal
        Dim dNewMin As Decimal
        ' Val reads the leading number with a period as the decimal point, whatever the culture.
        ' "12.5kg" gives 12.5, "abc" or an empty box gives 0, and "1,5" gives 1. CDec then
        ' converts that Double.
        dNewMin = CDec(Val(txtMinValue.Text))
        dNewMax = CDec(Val(txtMaxValue.Text))
        ' Equal values pass, so a minimum and maximum of 50 and 50 are accepted.
        If dNewMin > dNewMax Then 'error message time
            lblMessage.Text = "Minimun Value exceeds Maximum Value"
            lblMessage.Visible = True
            ' Title and its font are already set on oInfo, but Save at the end is never reached,
            ' so nothing is stored.
            Return False
        ElseIf dNewMax < dNewMin Then 'error message time
            lblMessage.Text = "Maximum value less than Minimum Value"
            lblMessage.Visible = True
            Return False
        Else 'value assign
            oInfo.MinValue = dNewMin
            oInfo.MaxValue = dNewMax
        End If
        ' CInt rounds half to even, so "2.5" gives 2 and "3.5" gives 4. A value too large for an
        ' Integer throws, and cmdUpdate_Click catches that before anything is saved.
        oInfo.MajorMarkerCount = CInt(Val(txtMajorMarkerCount.Text))
        oInfo.MinorMarkerCount = CInt(Val(txtMinorMarkerCount.Text))
        oInfo.MarkerSizeString = txtMarkerSizes.Text
        oInfo.ScaleFontSettingsString = txtScaleFontSettings.Text
        oInfo.ShowValue = chkShowValue.Checked
        oInfo.ShowValueAsPercent = chkShowValueAsPercent.Checked
        oInfo.CurrentValue = CDec(Val(txtCurrentValue.Text))
        oInfo.ValueFontSettingsString = txtValueFontSettings.Text
        oInfo.Height = CInt(Val(txtHeight.Text))
        oInfo.Width = CInt(Val(txtWidth.Text))
        oInfo.MarginSizeString = txtMarginSizes.Text
        oInfo.BarWidth = CInt(Val(txtShaftWidth.Text))
        oInfo.CenterLineAdjust = CInt(Val(txtCenterLineAdjust.Text))

        ' The selected text is always one of the enum names that LoadScaleLocationDropDown bound,
        ' so the parse finds a match.
        oInfo.ScaleLocation = CType([Enum].Parse(GetType(ThermoChartInfo.ScaleLocationType), ddlScaleLocation.SelectedValue), ThermoChartInfo.ScaleLocationType)
        oInfo.ValueFormat = CType([Enum].Parse(GetType(ThermoChartInfo.ValueFormatType), ddlValueType.SelectedValue), ThermoChartInfo.ValueFormatType)
        oInfo.ValueFormatString = txtValueFormat.Text
        oInfo.ScaleFormatString = txtScaleFormat.Text
        oInfo.ShowBulb = chkShowBulb.Checked
        oInfo.ShowShadow = chkShowShadow.Checked
        oInfo.ShowRoundedTip = chkShowRoundedTip.Checked
        oInfo.ShowGradientOverRange = chkShowGradientOverRange.Checked
        oInfo.MercuryColourSettingsString = txtMercuryColourSettings.Text
        oInfo.MercuryShadowSettingsString = txtShadowColorSettings.Text
        oInfo.BackGroundSettingsString = txtBackgroundColorSettings.Text
        oInfo.Header = txtHeader.Text
        oInfo.Footer = txtFooter.Text
        oInfo.IMCParameterName = txtIMCParameterName.Text
        oInfo.MatrixColumns = CInt(Val(txtMatrixColumns.Text))
        oInfo.MatrixRows = CInt(Val(txtMatrixRows.Text))
        ' EnableMatrix has no control of its own and is derived here. For example, 3 columns and 0
        ' rows sum to 3, giving True. With both at 0, or with -1 and 1, the sum is 0, giving
        ' False.
        If (oInfo.MatrixColumns + oInfo.MatrixRows) > 0 Then
            oInfo.EnableMatrix = True
        Else
            oInfo.EnableMatrix = False
        End If
        oInfo.ShowSQLCommand = chkShowSQLCommand.Checked
        oInfo.EnableSQL = chkEnableSQL.Checked
        oInfo.SQLCommand = txtSQLCommand.Text
        oInfo.ConnectionString = txtConnectionString.Text
        ' Reached only after the min/max check, so a stored minimum never exceeds the stored
        ' maximum through this page.
        oInfo.Save()
        Return True

    End Function

    Private Sub LoadDropDownLists(ByVal poInfo As ThermoChartInfo)

        LoadValueFormatDropDown(poInfo)
        LoadScaleLocationDropDown(poInfo)

    End Sub

    Private Sub LoadValueFormatDropDown(ByVal poInfo As ThermoChartInfo)
        ' Both the selection and the items are cleared so that rebinding does not append a second
        ' set of names.
        ddlValueType.ClearSelection()
        ddlValueType.Items.Clear()
        Dim oItem As ListItem
        Dim sSelectedText As String
        Dim arList As Array = [Enum].GetNames(GetType(ThermoChartInfo.ValueFormatType))
        ' The names are sorted alphabetically, so the list order follows the name and not the
        ' enum's numeric value.
        Array.Sort(arList)
        ddlValueType.DataSource = arList
        ddlValueType.DataBind()
        ' "Integer" is selected first as the fallback in case the stored value's name is not found
        ' in the list.
        oItem = ddlValueType.Items.FindByText("Integer")
        oItem.Selected = True
        ' When the stored value's name is found, it replaces the fallback. ClearSelection is
        ' called first because a DropDownList allows only one selected item.
        sSelectedText = [Enum].GetName(GetType(ThermoChartInfo.ValueFormatType), poInfo.ValueFormat)
        If sSelectedText.Length > 0 Then
            oItem = ddlValueType.Items.FindByText(sSelectedText)
            If Not oItem Is Nothing Then
                ddlValueType.ClearSelection()
                oItem.Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as LoadValueFormatDropDown, applied to the scale location enum with "Left" as
    ''' the fallback.
    ''' </summary>
    Private Sub LoadScaleLocationDropDown(ByVal poInfo As ThermoChartInfo)
        ddlScaleLocation.ClearSelection()
        ddlScaleLocation.Items.Clear()
        Dim oItem As ListItem
        Dim sSelectedText As String
        Dim arList As Array = [Enum].GetNames(GetType(ThermoChartInfo.ScaleLocationType))
        Array.Sort(arList)
        ddlScaleLocation.DataSource = arList
        ddlScaleLocation.DataBind()
        oItem = ddlScaleLocation.Items.FindByText("Left")
        oItem.Selected = True
        sSelectedText = [Enum].GetName(GetType(ThermoChartInfo.ScaleLocationType), poInfo.ScaleLocation)
        If sSelectedText.Length > 0 Then
            oItem = ddlScaleLocation.Items.FindByText(sSelectedText)
            If Not oItem Is Nothing Then
                ddlScaleLocation.ClearSelection()
                oItem.Selected = True
            End If
        End If
    End Sub


    Private Sub PurgeChartImages()

        ' Deletes every chart of this module in the view's Charts folder, named
        ' TC_t<TabModuleId>m<ModuleId>c..., so the view draws anew.
        Dim sChartsDir As String = Server.MapPath(TemplateSourceDirectory & "/Charts")
        ' With TabModuleId 57 and ModuleId 412 the pattern is "TC_t57m412c*.png". The "m" and "c"
        ' separators stop one module's files matching another's, such as those of tab module 5 and
        ' module 7412. If the Charts folder is missing, GetFiles throws into cmdUpdate_Click's
        ' handler after the settings are already saved.
        For Each sFileName As String In System.IO.Directory.GetFiles(sChartsDir, "TC_t" & TabModuleId.ToString & "m" & ModuleId.ToString & "c*.png")
            System.IO.File.Delete(sFileName)
        Next

    End Sub

#End Region
End Class
