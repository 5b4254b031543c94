Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class ThermoChartSettings_ascx
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ThermoChartSettings.ascx", GetType(ThermoChartSettings_ascx).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify if the background color should be filled with a color gradient..
        '''</summary>
        Friend Shared ReadOnly Property lblBackgroundColorSettings_Help() As String
            Get
                Return ResourceManager.GetString("lblBackgroundColorSettings.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Background Color Settings:.
        '''</summary>
        Friend Shared ReadOnly Property lblBackgroundColorSettings_Text() As String
            Get
                Return ResourceManager.GetString("lblBackgroundColorSettings.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Set the adjustable distance from the top to the centerline of the scale (negative moves it up, positive moves it down)..
        '''</summary>
        Friend Shared ReadOnly Property lblCenterLineAdjust_Help() As String
            Get
                Return ResourceManager.GetString("lblCenterLineAdjust.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to    Adjust Centerline:.
        '''</summary>
        Friend Shared ReadOnly Property lblCenterLineAdjust_Text() As String
            Get
                Return ResourceManager.GetString("lblCenterLineAdjust.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Enter the connection string..
        '''</summary>
        Friend Shared ReadOnly Property lblConnectionString_Help() As String
            Get
                Return ResourceManager.GetString("lblConnectionString.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Connection String:.
        '''</summary>
        Friend Shared ReadOnly Property lblConnectionString_Text() As String
            Get
                Return ResourceManager.GetString("lblConnectionString.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the location for the current value..
        '''</summary>
        Friend Shared ReadOnly Property lblCurrentValue_Help() As String
            Get
                Return ResourceManager.GetString("lblCurrentValue.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Current Value:.
        '''</summary>
        Friend Shared ReadOnly Property lblCurrentValue_Text() As String
            Get
                Return ResourceManager.GetString("lblCurrentValue.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Allow SQL to drive the thermometer scales.
        '''
        '''A Connection String, SQL Command and &quot;SQL Metric&quot; must be defined for each SQL Command..
        '''</summary>
        Friend Shared ReadOnly Property lblEnableSQL_Help() As String
            Get
                Return ResourceManager.GetString("lblEnableSQL.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Enable SQL:.
        '''</summary>
        Friend Shared ReadOnly Property lblEnableSQL_Text() As String
            Get
                Return ResourceManager.GetString("lblEnableSQL.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Enter the footer text here..
        '''</summary>
        Friend Shared ReadOnly Property lblFooter_Help() As String
            Get
                Return ResourceManager.GetString("lblFooter.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Footer:.
        '''</summary>
        Friend Shared ReadOnly Property lblFooter_Text() As String
            Get
                Return ResourceManager.GetString("lblFooter.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Enter the header text here..
        '''</summary>
        Friend Shared ReadOnly Property lblHeader_Help() As String
            Get
                Return ResourceManager.GetString("lblHeader.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Header:.
        '''</summary>
        Friend Shared ReadOnly Property lblHeader_Text() As String
            Get
                Return ResourceManager.GetString("lblHeader.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Enter the overall height of this control. This should be a value suffixed with a unit sign, for example: &quot;100px&quot;..
        '''</summary>
        Friend Shared ReadOnly Property lblHeight_Help() As String
            Get
                Return ResourceManager.GetString("lblHeight.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Height:.
        '''</summary>
        Friend Shared ReadOnly Property lblHeight_Text() As String
            Get
                Return ResourceManager.GetString("lblHeight.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the name of the IMC Parameter Name..
        '''</summary>
        Friend Shared ReadOnly Property lblIMCParameterName_Help() As String
            Get
                Return ResourceManager.GetString("lblIMCParameterName.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to IMC Parameter Name:.
        '''</summary>
        Friend Shared ReadOnly Property lblIMCParameterName_Text() As String
            Get
                Return ResourceManager.GetString("lblIMCParameterName.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the Number of Long Markers..
        '''</summary>
        Friend Shared ReadOnly Property lblMajorMarkerCount_Help() As String
            Get
                Return ResourceManager.GetString("lblMajorMarkerCount.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Long Marker Count:.
        '''</summary>
        Friend Shared ReadOnly Property lblMajorMarkerCount_Text() As String
            Get
                Return ResourceManager.GetString("lblMajorMarkerCount.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the sizes of the White, Red and Shadow margins..
        '''</summary>
        Friend Shared ReadOnly Property lblMarginSizes_Help() As String
            Get
                Return ResourceManager.GetString("lblMarginSizes.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Margin Sizes:.
        '''</summary>
        Friend Shared ReadOnly Property lblMarginSizes_Text() As String
            Get
                Return ResourceManager.GetString("lblMarginSizes.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the large and small Tic Mark widths and heigths (in pixels)..
        '''</summary>
        Friend Shared ReadOnly Property lblMarkerSizes_Help() As String
            Get
                Return ResourceManager.GetString("lblMarkerSizes.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Marker Sizes:.
        '''</summary>
        Friend Shared ReadOnly Property lblMarkerSizes_Text() As String
            Get
                Return ResourceManager.GetString("lblMarkerSizes.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the number of columns in the layout matrix (usually 1)..
        '''</summary>
        Friend Shared ReadOnly Property lblMatrixColumns_Help() As String
            Get
                Return ResourceManager.GetString("lblMatrixColumns.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Matrix Columns:.
        '''</summary>
        Friend Shared ReadOnly Property lblMatrixColumns_Text() As String
            Get
                Return ResourceManager.GetString("lblMatrixColumns.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the number of rows in the layout matrix (usually 1)..
        '''</summary>
        Friend Shared ReadOnly Property lblMatrixRows_Help() As String
            Get
                Return ResourceManager.GetString("lblMatrixRows.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Matrix Rows:.
        '''</summary>
        Friend Shared ReadOnly Property lblMatrixRows_Text() As String
            Get
                Return ResourceManager.GetString("lblMatrixRows.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the Maximum possible scale value..
        '''</summary>
        Friend Shared ReadOnly Property lblMaxValue_Help() As String
            Get
                Return ResourceManager.GetString("lblMaxValue.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to    Maximum Value Scale:.
        '''</summary>
        Friend Shared ReadOnly Property lblMaxValue_Text() As String
            Get
                Return ResourceManager.GetString("lblMaxValue.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the color of the item or fluid inside the Thermometer Fill Shaft..
        '''</summary>
        Friend Shared ReadOnly Property lblMercuryColourSettings_Help() As String
            Get
                Return ResourceManager.GetString("lblMercuryColourSettings.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fill Shaft Settings:.
        '''</summary>
        Friend Shared ReadOnly Property lblMercuryColourSettings_Text() As String
            Get
                Return ResourceManager.GetString("lblMercuryColourSettings.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the Number of Minor Markers..
        '''</summary>
        Friend Shared ReadOnly Property lblMinorMarkerCount_Help() As String
            Get
                Return ResourceManager.GetString("lblMinorMarkerCount.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Short Marker Count:.
        '''</summary>
        Friend Shared ReadOnly Property lblMinorMarkerCount_Text() As String
            Get
                Return ResourceManager.GetString("lblMinorMarkerCount.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the Minimum possible scale value..
        '''</summary>
        Friend Shared ReadOnly Property lblMinValue_Help() As String
            Get
                Return ResourceManager.GetString("lblMinValue.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to    Minimum Value Scale:.
        '''</summary>
        Friend Shared ReadOnly Property lblMinValue_Text() As String
            Get
                Return ResourceManager.GetString("lblMinValue.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Rounded Tip: Enter the radius of the theraometer tip (half is the minimum being a circle).
        '''
        '''Elliptical Tip: Enter 2 radii for top and bottom as separate values ie &quot;2,8&quot; would be 2 at the top, 8 at the bottom.
        '''
        '''Flat Tip: Enter flat to create a flat tipped theraometer..
        '''</summary>
        Friend Shared ReadOnly Property lblRoundedTip_Help() As String
            Get
                Return ResourceManager.GetString("lblRoundedTip.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Rounded Tip:.
        '''</summary>
        Friend Shared ReadOnly Property lblRoundedTip_Text() As String
            Get
                Return ResourceManager.GetString("lblRoundedTip.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the font settings for the scale numbers..
        '''</summary>
        Friend Shared ReadOnly Property lblScaleFontSettings_Help() As String
            Get
                Return ResourceManager.GetString("lblScaleFontSettings.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Scale Value Font Settings:.
        '''</summary>
        Friend Shared ReadOnly Property lblScaleFontSettings_Text() As String
            Get
                Return ResourceManager.GetString("lblScaleFontSettings.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the format of the scale numbers..
        '''</summary>
        Friend Shared ReadOnly Property lblScaleFormat_Help() As String
            Get
                Return ResourceManager.GetString("lblScaleFormat.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Scale Value Format:.
        '''</summary>
        Friend Shared ReadOnly Property lblScaleFormat_Text() As String
            Get
                Return ResourceManager.GetString("lblScaleFormat.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the offset of the graph scale from the left edge of the control..
        '''</summary>
        Friend Shared ReadOnly Property lblScaleLocation_Help() As String
            Get
                Return ResourceManager.GetString("lblScaleLocation.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Scale Location:.
        '''</summary>
        Friend Shared ReadOnly Property lblScaleLocation_Text() As String
            Get
                Return ResourceManager.GetString("lblScaleLocation.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the shadow edge color..
        '''</summary>
        Friend Shared ReadOnly Property lblShadowColorSettings_Help() As String
            Get
                Return ResourceManager.GetString("lblShadowColorSettings.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Shadow Color Settings:.
        '''</summary>
        Friend Shared ReadOnly Property lblShadowColorSettings_Text() As String
            Get
                Return ResourceManager.GetString("lblShadowColorSettings.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Shaft Width: Enter the radius of the theraometer shaft (half is the minimum being a circle)..
        '''</summary>
        Friend Shared ReadOnly Property lblShaftWidth_Help() As String
            Get
                Return ResourceManager.GetString("lblShaftWidth.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Shaft Width:.
        '''</summary>
        Friend Shared ReadOnly Property lblShaftWidth_text() As String
            Get
                Return ResourceManager.GetString("lblShaftWidth.text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Include a Bulb image for the Thermometer Fill..
        '''</summary>
        Friend Shared ReadOnly Property lblShowBulb_Help() As String
            Get
                Return ResourceManager.GetString("lblShowBulb.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Include Bulb:.
        '''</summary>
        Friend Shared ReadOnly Property lblShowBulb_Text() As String
            Get
                Return ResourceManager.GetString("lblShowBulb.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Displays the overlaping color gradient effect over the whole value range..
        '''</summary>
        Friend Shared ReadOnly Property lblShowGradientOverRange_Help() As String
            Get
                Return ResourceManager.GetString("lblShowGradientOverRange.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show gradient over entire range:.
        '''</summary>
        Friend Shared ReadOnly Property lblShowGradientOverRange_Text() As String
            Get
                Return ResourceManager.GetString("lblShowGradientOverRange.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify if shadow edges will be used..
        '''</summary>
        Friend Shared ReadOnly Property lblShowShadow_Help() As String
            Get
                Return ResourceManager.GetString("lblShowShadow.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Include Highlight Shadow:.
        '''</summary>
        Friend Shared ReadOnly Property lblShowShadow_Text() As String
            Get
                Return ResourceManager.GetString("lblShowShadow.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to If checked the SQL Command will be shown for maintenance purposes. Only shown to users with edit rights..
        '''</summary>
        Friend Shared ReadOnly Property lblShowSQLCommand_Help() As String
            Get
                Return ResourceManager.GetString("lblShowSQLCommand.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show SQL Command:.
        '''</summary>
        Friend Shared ReadOnly Property lblShowSQLCommand_Text() As String
            Get
                Return ResourceManager.GetString("lblShowSQLCommand.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify if to show a current value..
        '''</summary>
        Friend Shared ReadOnly Property lblShowValue_Help() As String
            Get
                Return ResourceManager.GetString("lblShowValue.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show Current Value:.
        '''</summary>
        Friend Shared ReadOnly Property lblShowValue_Text() As String
            Get
                Return ResourceManager.GetString("lblShowValue.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify weither the current value if shown should be shown as a percent (like 73% instead of 0.73).
        '''
        '''Use this if you are using 0 to 1 for the Min, Max and Current values..
        '''</summary>
        Friend Shared ReadOnly Property lblShowValueAsPercent_Help() As String
            Get
                Return ResourceManager.GetString("lblShowValueAsPercent.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show Value as Percent:.
        '''</summary>
        Friend Shared ReadOnly Property lblShowValueAsPercent_Text() As String
            Get
                Return ResourceManager.GetString("lblShowValueAsPercent.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Enter the SQL Command here. SQL Command must deliver a single value that is then placed in the appropriate slot.
        '''
        '''If &quot;SQL Metric&quot; is empty, type &quot;Value&quot;, &quot;Max&quot; or &quot;Min&quot; to write the first three columns of the SQL Command to that location.
        '''
        '''SQL Command must return a value that can be converted as a floating point number (double).
        '''
        '''Usually a Stored Procedure of the form: &quot;EXECUTE MyProc &apos;SomeArgument&apos;&quot; would be supplied..
        '''</summary>
        Friend Shared ReadOnly Property lblSQLCommand_Help() As String
            Get
                Return ResourceManager.GetString("lblSQLCommand.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to SQL Command:.
        '''</summary>
        Friend Shared ReadOnly Property lblSQLCommand_Text() As String
            Get
                Return ResourceManager.GetString("lblSQLCommand.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Enter a title or the name of a property to display..
        '''</summary>
        Friend Shared ReadOnly Property lblTitle_Help() As String
            Get
                Return ResourceManager.GetString("lblTitle.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Title:.
        '''</summary>
        Friend Shared ReadOnly Property lblTitle_Text() As String
            Get
                Return ResourceManager.GetString("lblTitle.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the font settings for the scale numbers (like &quot;Arial, 8pt, Blue&quot;)..
        '''</summary>
        Friend Shared ReadOnly Property lblTitleFontSettings_Help() As String
            Get
                Return ResourceManager.GetString("lblTitleFontSettings.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Title Font Settings:.
        '''</summary>
        Friend Shared ReadOnly Property lblTitleFontSettings_Text() As String
            Get
                Return ResourceManager.GetString("lblTitleFontSettings.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the font settings for the current value (like &quot;Arial_18pt_&H00FFFF retaining the quotes and underscores&quot;)..
        '''</summary>
        Friend Shared ReadOnly Property lblValueFontSettings_Help() As String
            Get
                Return ResourceManager.GetString("lblValueFontSettings.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Value Font Settings:.
        '''</summary>
        Friend Shared ReadOnly Property lblValueFontSettings_Text() As String
            Get
                Return ResourceManager.GetString("lblValueFontSettings.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the format of the value if shown..
        '''</summary>
        Friend Shared ReadOnly Property lblValueFormat_Help() As String
            Get
                Return ResourceManager.GetString("lblValueFormat.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Value Format:.
        '''</summary>
        Friend Shared ReadOnly Property lblValueFormat_Text() As String
            Get
                Return ResourceManager.GetString("lblValueFormat.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specify the type of value being measured (C=Celsius, F=Fahrenheight, K=Kelvin. Note this is only used as a continuing reference..
        '''</summary>
        Friend Shared ReadOnly Property lblValueType_Help() As String
            Get
                Return ResourceManager.GetString("lblValueType.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Value Type:.
        '''</summary>
        Friend Shared ReadOnly Property lblValueType_Text() As String
            Get
                Return ResourceManager.GetString("lblValueType.Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Enter the overall width of this control. This should be a value suffixed with a unit sign, for example: &quot;100px&quot;..
        '''</summary>
        Friend Shared ReadOnly Property lblWidth_Help() As String
            Get
                Return ResourceManager.GetString("lblWidth.Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Width:.
        '''</summary>
        Friend Shared ReadOnly Property lblWidth_Text() As String
            Get
                Return ResourceManager.GetString("lblWidth.Text", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
