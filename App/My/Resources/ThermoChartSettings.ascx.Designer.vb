Option Strict On
Option Explicit On


Namespace My.Resources
    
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
        
        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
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
        
        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property lblBackgroundColorSettings_Help() As String
            Get
                Return ResourceManager.GetString("lblBackgroundColorSettings.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblBackgroundColorSettings_Text() As String
            Get
                Return ResourceManager.GetString("lblBackgroundColorSettings.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblCenterLineAdjust_Help() As String
            Get
                Return ResourceManager.GetString("lblCenterLineAdjust.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblCenterLineAdjust_Text() As String
            Get
                Return ResourceManager.GetString("lblCenterLineAdjust.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblConnectionString_Help() As String
            Get
                Return ResourceManager.GetString("lblConnectionString.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblConnectionString_Text() As String
            Get
                Return ResourceManager.GetString("lblConnectionString.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblCurrentValue_Help() As String
            Get
                Return ResourceManager.GetString("lblCurrentValue.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblCurrentValue_Text() As String
            Get
                Return ResourceManager.GetString("lblCurrentValue.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblEnableSQL_Help() As String
            Get
                Return ResourceManager.GetString("lblEnableSQL.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblEnableSQL_Text() As String
            Get
                Return ResourceManager.GetString("lblEnableSQL.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblFooter_Help() As String
            Get
                Return ResourceManager.GetString("lblFooter.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblFooter_Text() As String
            Get
                Return ResourceManager.GetString("lblFooter.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblHeader_Help() As String
            Get
                Return ResourceManager.GetString("lblHeader.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblHeader_Text() As String
            Get
                Return ResourceManager.GetString("lblHeader.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblHeight_Help() As String
            Get
                Return ResourceManager.GetString("lblHeight.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblHeight_Text() As String
            Get
                Return ResourceManager.GetString("lblHeight.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblIMCParameterName_Help() As String
            Get
                Return ResourceManager.GetString("lblIMCParameterName.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblIMCParameterName_Text() As String
            Get
                Return ResourceManager.GetString("lblIMCParameterName.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblMajorMarkerCount_Help() As String
            Get
                Return ResourceManager.GetString("lblMajorMarkerCount.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblMajorMarkerCount_Text() As String
            Get
                Return ResourceManager.GetString("lblMajorMarkerCount.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblMarginSizes_Help() As String
            Get
                Return ResourceManager.GetString("lblMarginSizes.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblMarginSizes_Text() As String
            Get
                Return ResourceManager.GetString("lblMarginSizes.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblMarkerSizes_Help() As String
            Get
                Return ResourceManager.GetString("lblMarkerSizes.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblMarkerSizes_Text() As String
            Get
                Return ResourceManager.GetString("lblMarkerSizes.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblMatrixColumns_Help() As String
            Get
                Return ResourceManager.GetString("lblMatrixColumns.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblMatrixColumns_Text() As String
            Get
                Return ResourceManager.GetString("lblMatrixColumns.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblMatrixRows_Help() As String
            Get
                Return ResourceManager.GetString("lblMatrixRows.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblMatrixRows_Text() As String
            Get
                Return ResourceManager.GetString("lblMatrixRows.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblMaxValue_Help() As String
            Get
                Return ResourceManager.GetString("lblMaxValue.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblMaxValue_Text() As String
            Get
                Return ResourceManager.GetString("lblMaxValue.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblMercuryColourSettings_Help() As String
            Get
                Return ResourceManager.GetString("lblMercuryColourSettings.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblMercuryColourSettings_Text() As String
            Get
                Return ResourceManager.GetString("lblMercuryColourSettings.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblMinorMarkerCount_Help() As String
            Get
                Return ResourceManager.GetString("lblMinorMarkerCount.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblMinorMarkerCount_Text() As String
            Get
                Return ResourceManager.GetString("lblMinorMarkerCount.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblMinValue_Help() As String
            Get
                Return ResourceManager.GetString("lblMinValue.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblMinValue_Text() As String
            Get
                Return ResourceManager.GetString("lblMinValue.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblRoundedTip_Help() As String
            Get
                Return ResourceManager.GetString("lblRoundedTip.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblRoundedTip_Text() As String
            Get
                Return ResourceManager.GetString("lblRoundedTip.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblScaleFontSettings_Help() As String
            Get
                Return ResourceManager.GetString("lblScaleFontSettings.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblScaleFontSettings_Text() As String
            Get
                Return ResourceManager.GetString("lblScaleFontSettings.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblScaleFormat_Help() As String
            Get
                Return ResourceManager.GetString("lblScaleFormat.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblScaleFormat_Text() As String
            Get
                Return ResourceManager.GetString("lblScaleFormat.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblScaleLocation_Help() As String
            Get
                Return ResourceManager.GetString("lblScaleLocation.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblScaleLocation_Text() As String
            Get
                Return ResourceManager.GetString("lblScaleLocation.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblShadowColorSettings_Help() As String
            Get
                Return ResourceManager.GetString("lblShadowColorSettings.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblShadowColorSettings_Text() As String
            Get
                Return ResourceManager.GetString("lblShadowColorSettings.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblShaftWidth_Help() As String
            Get
                Return ResourceManager.GetString("lblShaftWidth.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblShaftWidth_text() As String
            Get
                Return ResourceManager.GetString("lblShaftWidth.text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblShowBulb_Help() As String
            Get
                Return ResourceManager.GetString("lblShowBulb.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblShowBulb_Text() As String
            Get
                Return ResourceManager.GetString("lblShowBulb.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblShowGradientOverRange_Help() As String
            Get
                Return ResourceManager.GetString("lblShowGradientOverRange.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblShowGradientOverRange_Text() As String
            Get
                Return ResourceManager.GetString("lblShowGradientOverRange.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblShowShadow_Help() As String
            Get
                Return ResourceManager.GetString("lblShowShadow.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblShowShadow_Text() As String
            Get
                Return ResourceManager.GetString("lblShowShadow.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblShowSQLCommand_Help() As String
            Get
                Return ResourceManager.GetString("lblShowSQLCommand.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblShowSQLCommand_Text() As String
            Get
                Return ResourceManager.GetString("lblShowSQLCommand.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblShowValue_Help() As String
            Get
                Return ResourceManager.GetString("lblShowValue.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblShowValue_Text() As String
            Get
                Return ResourceManager.GetString("lblShowValue.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblShowValueAsPercent_Help() As String
            Get
                Return ResourceManager.GetString("lblShowValueAsPercent.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblShowValueAsPercent_Text() As String
            Get
                Return ResourceManager.GetString("lblShowValueAsPercent.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblSQLCommand_Help() As String
            Get
                Return ResourceManager.GetString("lblSQLCommand.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblSQLCommand_Text() As String
            Get
                Return ResourceManager.GetString("lblSQLCommand.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblTitle_Help() As String
            Get
                Return ResourceManager.GetString("lblTitle.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblTitle_Text() As String
            Get
                Return ResourceManager.GetString("lblTitle.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblTitleFontSettings_Help() As String
            Get
                Return ResourceManager.GetString("lblTitleFontSettings.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblTitleFontSettings_Text() As String
            Get
                Return ResourceManager.GetString("lblTitleFontSettings.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblValueFontSettings_Help() As String
            Get
                Return ResourceManager.GetString("lblValueFontSettings.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblValueFontSettings_Text() As String
            Get
                Return ResourceManager.GetString("lblValueFontSettings.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblValueFormat_Help() As String
            Get
                Return ResourceManager.GetString("lblValueFormat.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblValueFormat_Text() As String
            Get
                Return ResourceManager.GetString("lblValueFormat.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblValueType_Help() As String
            Get
                Return ResourceManager.GetString("lblValueType.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblValueType_Text() As String
            Get
                Return ResourceManager.GetString("lblValueType.Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblWidth_Help() As String
            Get
                Return ResourceManager.GetString("lblWidth.Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property lblWidth_Text() As String
            Get
                Return ResourceManager.GetString("lblWidth.Text", resourceCulture)
            End Get
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "9.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.My.MySettings
            Get
                Return Global.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
