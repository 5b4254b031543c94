Option Compare Text

Imports System
Imports Microsoft.VisualBasic
Imports DotNetNuke

''' <summary>
''' Holds every setting of one thermometer chart module, keyed by the container's ModuleId, and
''' turns values into display text.
''' </summary>
Public Class ThermoChartInfo

	Enum ScaleLocationType
		None
		Left
		Right
	End Enum

	Enum ValueFormatType
		UserDefined
		Currency
		[Decimal]
		[Integer]
	End Enum

	' Primary Variables
	Private bShowBulb As Boolean
	Private bShowValue As Boolean
    Private bShowValueAsPercent As Boolean
	Private bShowRoundedTip As Boolean
	Private bShowShadow As Boolean
	Private bShowMain As Boolean
	Private bShowLines As Boolean
	Private bShowSQLCommand As Boolean
	Private bShowGradientOverRange As Boolean

	Private sFilename As String
	Private sTitle As String
	Private oTitleFontSettings As FontSettings
	Private oScaleFontSettings As FontSettings
	Private oValueFontSettings As FontSettings
	Private oMercuryColourSettings As ColourSettings
	Private oMercuryShadowSettings As ColourSettings
	Private oBackGroundSettings As ColourSettings

	Private iWidth As Integer
	Private iHeight As Integer
	Private iBarWidth As Integer
	Private iBarHeight As Integer
    Private iMajorMarkerCount As Integer            ' Number of major markers to place on the left hand side of the bar
    Private iMinorMarkerCount As Integer            ' Number of minor markers between each major markers
    Private dMinValue As Decimal                    ' The value at the bottom of the thermometer
    Private dMaxValue As Decimal                    ' The value at the top of the thermometer

	Private dCurrentValue As Decimal
    Private iMajorMarkerWidth As Integer            ' Number of pixels width for the major markers
    Private iMinorMarkerWidth As Integer            ' Number of pixels width for the minor markers
    Private iMarkerMargin As Integer                ' Margin between the markers and the bar

    Private iMarginLeft As Integer                  ' Margin space to the left of the entire chart
    Private iMarginRight As Integer                 ' Margin space to the right of the entire chart
    Private iMarginTop As Integer                   ' Margin space on the top of the entire chart
    Private iMarginBottom As Integer                ' Margin space on the bottom of the entire chart

    Private iCenterLineAdjust As Integer

	Private eScaleLocation As ScaleLocationType
	Private eValueFormat As ValueFormatType

	Private sValueFormatString As String
	Private sScaleFormatString As String
	Private sHeader As String
    Private sFooter As String

	Private sIMCParameterName As String

	' SQL Related variables
	Private bEnableSQL As Boolean
	Private bEnableMatrix As Boolean
	Private iMatrixRows As Integer
	Private iMatrixColumns As Integer
	Private sSQLCommand As String
	Private sConnectionString As String

	' DNN Properties
	Private iModuleID As Integer
	Private oContainer As Entities.Modules.PortalModuleBase
	Private oModuleInfo As Entities.Modules.ModuleInfo
	Private oModuleController As Entities.Modules.ModuleController
    Private oModuleSettings As Hashtable

	' Standard Constructor
	Public Sub New(ByVal poContainer As Entities.Modules.PortalModuleBase)

		' initialize variables
		Initialize(poContainer)

	End Sub

	' Constructor
	Public Sub New(ByVal poContainer As Entities.Modules.PortalModuleBase, _
		ByVal psfilename As String, ByVal psTitle As String, _
		ByVal pdMinValue As Decimal, ByVal pdMaxValue As Decimal, _
		ByVal pdCurrentValue As Decimal, ByVal peType As ValueFormatType)

		' initialize variables
		Initialize(poContainer)
		' These assignments must follow Initialize, which resets every field.
		sFilename = psfilename
		sTitle = psTitle
		dMinValue = pdMinValue
		dMaxValue = pdMaxValue
		dCurrentValue = pdCurrentValue
		eValueFormat = peType

	End Sub


	''' <summary>
	''' Sets defaults and binds the module. poContainer is dereferenced below, so it must not be
	''' Nothing.
	''' </summary>
	Private Sub Initialize(ByVal poContainer As Entities.Modules.PortalModuleBase)

		' Other Default Values
		bShowBulb = True
		bShowValue = True
		bShowShadow = True
		bShowMain = True
		bShowLines = False
		bShowSQLCommand = False
        bShowValueAsPercent = False
        bShowGradientOverRange = False

		sFilename = String.Empty
		sTitle = String.Empty
		dMinValue = 0
		dMaxValue = 0
		' -12345 marks a chart whose current value has never been stored. IsNewChart tests for it.
		' Load passes the field's value as the default for CurrentValue, so the mark survives a
		' Load on a module with no saved value.
		dCurrentValue = -12345

		' Sizing defaults
		iWidth = 240
		iHeight = 400
		iBarWidth = -1
		iBarHeight = -1
        iMajorMarkerCount = 10
        iMinorMarkerCount = 3
        iMajorMarkerWidth = 15
        iMinorMarkerWidth = 10
        iMarkerMargin = 2

        iMarginLeft = 0
        iMarginRight = 0
        iMarginTop = 0
        iMarginBottom = 0

		iCenterLineAdjust = 0

		eValueFormat = ValueFormatType.Integer
		sValueFormatString = String.Empty
		sScaleFormatString = String.Empty
		eScaleLocation = ScaleLocationType.Left

		' Font settings defaults
		oTitleFontSettings = New FontSettings
		oScaleFontSettings = New FontSettings
		oValueFontSettings = New FontSettings

		' Color settings defaults
		oMercuryColourSettings = New ColourSettings("Red")
		oMercuryShadowSettings = New ColourSettings("Sliver")
        oBackGroundSettings = New ColourSettings("White")

		sHeader = String.Empty
        sFooter = String.Empty

		' Initialize IMC parameter replacement name property
		sIMCParameterName = String.Empty

		' Initialize SQL query settings
		bEnableSQL = False
		bEnableMatrix = False
		iMatrixColumns = 0
		iMatrixRows = 0
		sSQLCommand = String.Empty
		sConnectionString = String.Empty

		' DNN Related Variables
		oContainer = poContainer
		iModuleID = oContainer.ModuleId
		oModuleController = New Entities.Modules.ModuleController
		oModuleInfo = oModuleController.GetModule(oContainer.ModuleId, oContainer.TabId, False)
		oModuleSettings = oModuleController.GetModuleSettings(oContainer.ModuleId)

	End Sub

#Region " Properties "

	' Bulb properties
	Public Property ShowBulb() As Boolean
		Get
			Return bShowBulb
		End Get
		Set(ByVal Value As Boolean)
			bShowBulb = Value
		End Set
	End Property

	' Value properties
	Public Property ShowValue() As Boolean
		Get
			Return bShowValue
		End Get
		Set(ByVal Value As Boolean)
			bShowValue = Value
		End Set
	End Property


    ' ShowValueAsPercent properties
    Public Property ShowValueAsPercent() As Boolean
        Get
            Return bShowValueAsPercent
        End Get
        Set(ByVal Value As Boolean)
            bShowValueAsPercent = Value
        End Set
    End Property

	Public Property ShowShadow() As Boolean
		Get
			Return bShowShadow
		End Get
		Set(ByVal Value As Boolean)
			bShowShadow = Value
		End Set
	End Property

	Public Property ShowMain() As Boolean
		Get
			Return bShowMain
		End Get
		Set(ByVal Value As Boolean)
			bShowMain = Value
		End Set
	End Property

	Public Property ShowLines() As Boolean
		Get
			Return bShowLines
		End Get
		Set(ByVal Value As Boolean)
			bShowLines = Value
		End Set
	End Property

	Public Property ShowRoundedTip() As Boolean
		Get
			Return bShowRoundedTip
		End Get
		Set(ByVal Value As Boolean)
			bShowRoundedTip = Value
		End Set
	End Property

	Public Property ShowGradientOverRange() As Boolean
		Get
			Return bShowGradientOverRange
		End Get
		Set(ByVal Value As Boolean)
			bShowGradientOverRange = Value
		End Set
	End Property

	Public Property Filename() As String
		Get
			Return sFilename
		End Get
		Set(ByVal Value As String)
			sFilename = Value
		End Set
	End Property

	Public Property Title() As String
		Get
			Return sTitle
		End Get
		Set(ByVal Value As String)
			sTitle = Value
		End Set
	End Property


	Public Property TitleFontSettingsString() As String
		Get
			Return oTitleFontSettings.SettingString
		End Get
		Set(ByVal Value As String)
			oTitleFontSettings.Parse(Value)
		End Set
	End Property

	Public Property TitleFontSettings() As FontSettings
		Get
			Return oTitleFontSettings
		End Get
		Set(ByVal Value As FontSettings)
			oTitleFontSettings = Value
		End Set
	End Property

	Public Property MinValue() As Decimal
		Get
			Return dMinValue
		End Get
		Set(ByVal Value As Decimal)
			dMinValue = Value
		End Set
	End Property

	Public Property MaxValue() As Decimal
		Get
			Return dMaxValue
		End Get
		Set(ByVal Value As Decimal)
			dMaxValue = Value
		End Set
	End Property

	Public Property MajorMarkerCount() As Integer
		Get
			Return iMajorMarkerCount
		End Get
		Set(ByVal Value As Integer)
			iMajorMarkerCount = Value
		End Set
	End Property

	Public Property MinorMarkerCount() As Integer
		Get
			Return iMinorMarkerCount
		End Get
		Set(ByVal Value As Integer)
			iMinorMarkerCount = Value
		End Set
	End Property

	Public Property ScaleFontSettingsString() As String
		Get
			Return oScaleFontSettings.SettingString
		End Get
		Set(ByVal Value As String)
			oScaleFontSettings.Parse(Value)
		End Set
	End Property

	Public Property ScaleFontSettings() As FontSettings
		Get
			Return oScaleFontSettings
		End Get
		Set(ByVal Value As FontSettings)
			oScaleFontSettings = Value
		End Set
	End Property

	Public Property ScaleFormatString() As String
		Get
			Return sScaleFormatString
		End Get
		Set(ByVal Value As String)
			sScaleFormatString = Value
		End Set
	End Property

	Public Property CurrentValue() As Decimal
		Get
			Return dCurrentValue
		End Get
		Set(ByVal Value As Decimal)
			dCurrentValue = Value
		End Set
	End Property

	Public Property ValueFontSettingsString() As String
		Get
			Return oValueFontSettings.SettingString
		End Get
		Set(ByVal Value As String)
			oValueFontSettings.Parse(Value)
		End Set
	End Property

	Public Property ValueFontSettings() As FontSettings
		Get
			Return oValueFontSettings
		End Get
		Set(ByVal Value As FontSettings)
			oValueFontSettings = Value
		End Set
	End Property

	Public Property ValueFormatString() As String
		Get
			Return sValueFormatString
		End Get
		Set(ByVal Value As String)
			sValueFormatString = Value
		End Set
	End Property

	Public Property Width() As Integer
		Get
			Return iWidth
		End Get
		Set(ByVal Value As Integer)
			iWidth = Value
		End Set
	End Property

	Public Property Height() As Integer
		Get
			Return iHeight
		End Get
		Set(ByVal Value As Integer)
			iHeight = Value
		End Set
	End Property

	Public Property BarWidth() As Integer
		Get
			Return iBarWidth
		End Get
		Set(ByVal Value As Integer)
			iBarWidth = Value
		End Set
	End Property

	Public Property BarHeight() As Integer
		Get
			Return iBarHeight
		End Get
		Set(ByVal Value As Integer)
			iBarHeight = Value
		End Set
	End Property


	Public Property ScaleLocation() As ScaleLocationType
		Get
			Return eScaleLocation
		End Get
		Set(ByVal Value As ScaleLocationType)
			eScaleLocation = Value
		End Set
	End Property

	Public Property ValueFormat() As ValueFormatType
		Get
			Return eValueFormat
		End Get
		Set(ByVal Value As ValueFormatType)
			eValueFormat = Value
		End Set
	End Property

	Public Property MarginLeft() As Integer
		Get
			Return iMarginLeft
		End Get
		Set(ByVal Value As Integer)
			iMarginLeft = Value
		End Set
	End Property

	Public Property MarginRight() As Integer
		Get
			Return iMarginRight
		End Get
		Set(ByVal Value As Integer)
			iMarginRight = Value
		End Set
	End Property

	Public Property MarginTop() As Integer
		Get
			Return iMarginTop
		End Get
		Set(ByVal Value As Integer)
			iMarginTop = Value
		End Set
	End Property

	Public Property MarginBottom() As Integer
		Get
			Return iMarginBottom
		End Get
		Set(ByVal Value As Integer)
			iMarginBottom = Value
		End Set
	End Property

	Public Property MarginSizeString() As String
		' The return string is a comma delimited list of spacing 
		' sizes.  The format for this is as follows:
		'     "Top,Right,Bottom,Left"
		Get
			Dim sRetVal As String = String.Empty

			sRetVal &= MarginTop.ToString & ","
			sRetVal &= MarginRight.ToString & ","
			sRetVal &= MarginBottom.ToString & ","
			sRetVal &= MarginLeft.ToString

			Return sRetVal
		End Get

		' When setting the property, you are passing in a comma delimited 
		' list of numbers.  The format is as follows:
		'     "Top,Right,Bottom,Left"
		' If any numbers are missing, their current values are kept
		Set(ByVal Value As String)
			' An empty string leaves all four margins unchanged.
			If Value.Length = 0 Then Exit Property

			' Each number is read with Val and stored as Integer. "4,8" sets Top to 4 and Right to
			' 8 and keeps Bottom and Left. An empty field, as in "4,,8", sets that margin to 0,
			' and anything after a fourth comma is ignored.
			Dim aValues() As String = Split(Value, ",", -1, CompareMethod.Binary)
			If aValues.Length > 0 Then
				iMarginTop = Val(aValues(0))
				If aValues.Length > 1 Then
					iMarginRight = Val(aValues(1))
					If aValues.Length > 2 Then
						iMarginBottom = Val(aValues(2))
						If aValues.Length > 3 Then
							iMarginLeft = Val(aValues(3))
						End If
					End If
				End If
			End If
		End Set
	End Property

	Public Property CenterLineAdjust() As Integer
		Get
			Return iCenterLineAdjust
		End Get
		Set(ByVal Value As Integer)
			iCenterLineAdjust = Value
		End Set
	End Property

	Public Property MercuryColourSettingsString() As String
		Get
			Return oMercuryColourSettings.SettingString
		End Get
		Set(ByVal Value As String)
			oMercuryColourSettings.Parse(Value)
		End Set
	End Property

	Public Property MercuryColourSettings() As ColourSettings
		Get
			Return oMercuryColourSettings
		End Get
		Set(ByVal Value As ColourSettings)
			oMercuryColourSettings = Value
		End Set
	End Property

	Public Property MercuryShadowSettingsString() As String
		Get
			Return oMercuryShadowSettings.SettingString
		End Get
		Set(ByVal Value As String)
			oMercuryShadowSettings.Parse(Value)
		End Set
	End Property

	Public Property MercuryShadowSettings() As ColourSettings
		Get
			Return oMercuryShadowSettings
		End Get
		Set(ByVal Value As ColourSettings)
			oMercuryShadowSettings = Value
		End Set
	End Property

	Public Property BackGroundSettingsString() As String
		Get
			Return oBackGroundSettings.SettingString
		End Get
		Set(ByVal Value As String)
			oBackGroundSettings.Parse(Value)
		End Set
	End Property

	Public Property BackGroundSettings() As ColourSettings
		Get
			Return oBackGroundSettings
		End Get
		Set(ByVal Value As ColourSettings)
			oBackGroundSettings = Value
		End Set
	End Property

	Public Property Header() As String
		Get
			Return sHeader
		End Get
		Set(ByVal Value As String)
			sHeader = Value
		End Set
	End Property

	Public Property Footer() As String
		Get
			Return sFooter
		End Get
		Set(ByVal Value As String)
			sFooter = Value
		End Set
	End Property

	Public Property IMCParameterName() As String
		Get
			Return sIMCParameterName
		End Get
		Set(ByVal Value As String)
			' The IMC Parameter name should start and end with [ ]
			sIMCParameterName = Value.Trim
			' Wraps only when the name is not already enclosed at both ends. "Region" and "
			' [Region] " both give "[Region]", while "[Region" gives "[[Region]" and an empty
			' value gives "[]".
			If Not (sIMCParameterName.StartsWith("[") And sIMCParameterName.EndsWith("]")) Then
				sIMCParameterName = "[" & sIMCParameterName & "]"
			End If
		End Set
	End Property

	Public Property SQLCommand() As String
		Get
			Return sSQLCommand
		End Get
		Set(ByVal Value As String)
			sSQLCommand = Value
		End Set
	End Property

	Public Property ConnectionString() As String
		Get
			Return sConnectionString
		End Get
		Set(ByVal Value As String)
			sConnectionString = Value
		End Set
	End Property

	Public Property EnableSQL() As Boolean
		Get
			Return bEnableSQL
		End Get
		Set(ByVal Value As Boolean)
			bEnableSQL = Value
		End Set
	End Property

	Public Property EnableMatrix() As Boolean
		Get
			Return bEnableMatrix
		End Get
		Set(ByVal Value As Boolean)
			bEnableMatrix = Value
		End Set
	End Property

	Public Property MatrixRows() As Integer
		Get
			Return iMatrixRows
		End Get
		Set(ByVal Value As Integer)
			iMatrixRows = Value
		End Set
	End Property

	Public Property MatrixColumns() As Integer
		Get
			Return iMatrixColumns
		End Get
		Set(ByVal Value As Integer)
			iMatrixColumns = Value
		End Set
	End Property

	Public Property ShowSQLCommand() As Boolean
		Get
			Return bShowSQLCommand
		End Get
		Set(ByVal Value As Boolean)
			bShowSQLCommand = Value
		End Set
	End Property

    Public Property MajorMarkerWidth() As Integer
        Get
            Return iMajorMarkerWidth
        End Get
        Set(ByVal Value As Integer)
            iMajorMarkerWidth = Value
        End Set
    End Property

    Public Property MinorMarkerWidth() As Integer
        Get
            Return iMinorMarkerWidth
        End Get
        Set(ByVal Value As Integer)
            iMinorMarkerWidth = Value
        End Set
    End Property

    Public Property MarkerMargin() As Integer
        Get
            Return iMarkerMargin
        End Get
        Set(ByVal Value As Integer)
            iMarkerMargin = Value
        End Set
    End Property

    Public Property MarkerSizeString() As String
        ' The return string is a comma delimited list of marker 
        ' sized.  The format for this is as follows:
        '     "iMajorMarkerWidth,iMinorMarkerWidth,iMarkerMargin"
        Get
            Dim sRetVal As String = String.Empty

            sRetVal &= MajorMarkerWidth.ToString & ","
            sRetVal &= MinorMarkerWidth.ToString & ","
            sRetVal &= MarkerMargin.ToString

            Return sRetVal
        End Get

        ' When setting the property, you are passing in a comma delimited 
        ' list of numbers.  The format is as follows:
        '     "iMajorMarkerWidth,iMinorMarkerWidth,iMarkerMargin"
        ' If any numbers are missing, their current values are kept
        Set(ByVal Value As String)
            If Value.Length = 0 Then Exit Property

            ' Same rules as MarginSizeString. "20,12" sets the major and minor widths and keeps
            ' MarkerMargin, while an empty field sets its value to 0.
            Dim aValues() As String = Split(Value, ",", -1, CompareMethod.Binary)
            If aValues.Length > 0 Then
                iMajorMarkerWidth = Val(aValues(0))
                If aValues.Length > 1 Then
                    iMinorMarkerWidth = Val(aValues(1))
                    If aValues.Length > 2 Then
                        iMarkerMargin = Val(aValues(2))
                    End If
                End If
            End If
        End Set
    End Property
#End Region

	' This calculates what percent of the thermometer is filled based on
	' the Current, Min and Max values
	Public ReadOnly Property CurrentPercent() As Decimal
		Get
			' Check for problems with the data and correct them
			Dim dValue As Decimal = dCurrentValue
			Dim dPercent As Decimal = 0

			' A value below Min counts as an empty bar and a value above Max as a full one.
			If dCurrentValue < dMinValue Then
				dValue = 0
			ElseIf dCurrentValue > dMaxValue Then
				dValue = dMaxValue - dMinValue
			Else
				dValue = dCurrentValue - dMinValue
			End If

			' Calculate the percent. An empty range, Min equal to Max, leaves it at 0.
			If dMaxValue <> dMinValue Then dPercent = (dValue) / (dMaxValue - dMinValue)

			' Check for problems of Range (which should never happen)
			If dPercent < 0 Then dPercent = 0
			If dPercent > 1 Then dPercent = 1

			Return dPercent
		End Get
	End Property

	' Return true if the user has never modified this particular ThermoChart.
	Public Function IsNewChart() As Boolean
		' A chart whose value was set to -12345 on purpose also counts as new.
		If dCurrentValue = -12345 Then Return True
		Return False
	End Function

	' Return a text string of the current value for the thermometer
	Public Function CurrentValueToText() As String
		Return ValueToText(dCurrentValue)
	End Function

	Public Function ValueToText(ByVal dValue As Decimal, Optional ByVal psFormat As String = "") As String
		Dim sValue As String = ""
        Dim sFormatted As String

        ' A format passed in takes precedence over eValueFormat. A bad format does not throw. The
        ' exception message is returned as the text, here and also for a bad user-defined format
        ' below.
        If psFormat.Length > 0 Then
            ' If a format was passed in, use that
            Try
                sFormatted = String.Format(psFormat, dValue)
            Catch ex As Exception
                sFormatted = ex.Message
            End Try
        Else
            ' Otherwise, use the one inside this class, as defined
            ' via the value type on this object.

            Select Case eValueFormat
                ' A value that is no member of ValueFormatType matches no Case and returns an
                ' empty string.
                Case ValueFormatType.UserDefined
                    If sValueFormatString.Length > 0 Then
                        Try
                            sValue = String.Format(sValueFormatString, dValue)
                        Catch ex As Exception
                            sValue = ex.Message
                        End Try
                    Else
                        ' A whole number: "d" would throw, as it takes integer types only.
                        sValue = String.Format("{0:0}", dValue)
                    End If
                Case ValueFormatType.Currency
                    ' Two decimals, a leading zero, parentheses for negatives and digit grouping,
                    ' with the current culture's symbol. Under en-US, -1234.5 becomes
                    ' "($1,234.50)".
                    sValue = FormatCurrency(dValue, 2, TriState.True, TriState.True, TriState.True)
                Case ValueFormatType.Decimal
                    sValue = FormatNumber(dValue, 2, TriState.True, TriState.True, TriState.True)
                Case ValueFormatType.Integer
                    ' Math.Round rounds halves to the nearest even number, so 2.5 shows as "2"
                    ' and 3.5 as "4", and takes values past the Int32 range too.
                    sValue = CStr(Math.Round(dValue))
            End Select
            Return sValue
        End If
        Return sFormatted
    End Function

	''' <summary>
	''' Replaces the [Value], [Percent], [MinValue] and [MaxValue] placeholders in header, footer or
	''' title text.
	''' </summary>
	Public Function SubstituteParms(ByVal psText As Object) As String
		' Substitute any potential values in any place where title text
		' is allowed to display, such as the banner at the top of the chart
		' or the footer.

		psText = Replace(psText, "[Value]", CurrentValueToText)
		' CurrentPercent is a fraction from 0 to 1, and {0:p} multiplies it by 100. So 0.25 shows
		' as about "25.00 %", with the exact form set by the current culture.
		psText = Replace(psText, "[Percent]", String.Format("{0:p}", CurrentPercent))
		' ValueToText already returns a string, and {0:p} has no effect on a string. MinValue
		' therefore appears in the chart's own value format rather than as a percent, and MaxValue
		' below does the same.
		psText = Replace(psText, "[MinValue]", String.Format("{0:p}", ValueToText(dMinValue)))
		psText = Replace(psText, "[MaxValue]", String.Format("{0:p}", ValueToText(dMaxValue)))
		Return psText

	End Function

#Region " DNN Framework routines "
	''' <summary>
	''' Reads every TC_ setting for the module and overwrites the values set by the constructors,
	''' including MinValue, MaxValue and CurrentValue. Stored settings take effect only once this is
	''' called.
	''' </summary>
	Public Sub Load()
		' Reads all settings from this modules settings table 
		' and populates the internal variables

		' Read Strings
		' ------------
		bShowBulb = GetSettings("ShowBulb", "True")
		bShowValue = GetSettings("ShowValue", "True")
        bShowValueAsPercent = GetSettings("ShowValueAsPercent", "False")
		bShowRoundedTip = GetSettings("ShowRoundedTip", "True")
		bShowShadow = GetSettings("ShowShadow", "True")
		bShowMain = GetSettings("ShowMain", "True")
		bShowLines = GetSettings("ShowLines", "False")
		bShowSQLCommand = GetSettings("ShowSQLCommand", "False")
        bShowGradientOverRange = GetSettings("ShowGradientOverRange", "False")

		' Load does not read Filename and Save does not write it, so it keeps whatever the
		' constructor or property set.
		sTitle = GetSettings("Title")
		oTitleFontSettings.Parse(GetSettings("TitleFontSettings"))
		oScaleFontSettings.Parse(GetSettings("ScaleFontSettings"))
		oValueFontSettings.Parse(GetSettings("ValueFontSettings"))

		oMercuryColourSettings.Parse(GetSettings("MercuryColourSettings"))
		oMercuryShadowSettings.Parse(GetSettings("MercuryShadowSettings"))
		oBackGroundSettings.Parse(GetSettings("BackGroundSettings"))

		iMinorMarkerCount = Val(GetSettings("MinorMarkerCount", "3"))
		iMajorMarkerCount = Val(GetSettings("MajorMarkerCount", "10"))
        iMajorMarkerWidth = Val(GetSettings("MajorMarkerWidth", "15"))
        iMinorMarkerWidth = Val(GetSettings("MinorMarkerWidth", "10"))
        iMarkerMargin = Val(GetSettings("MarkerMargin", "2"))

		' Val reads only the leading number in the text, with a period as decimal point, and gives
		' 0 when there is none. "12.5abc" reads as 12.5.
		dMinValue = Val(GetSettings("MinValue", "0"))
		dMaxValue = Val(GetSettings("MaxValue", "100"))
		dCurrentValue = Val(GetSettings("CurrentValue", dCurrentValue.ToString))

		' Read Integers
		' -------------
		iHeight = Val(GetSettings("Height", "400"))
		iWidth = Val(GetSettings("Width", "240"))
		iBarHeight = Val(GetSettings("BarHeight"))
		iBarWidth = Val(GetSettings("BarWidth"))

		iMarginLeft = Val(GetSettings("MarginLeft"))
		iMarginRight = Val(GetSettings("MarginRight"))
		iMarginTop = Val(GetSettings("MarginTop"))
		iMarginBottom = Val(GetSettings("MarginBottom"))
		iCenterLineAdjust = Val(GetSettings("CenterLineAdjust"))

		' Read Enumerations
		' -----------------
		eScaleLocation = System.Enum.Parse(GetType(ScaleLocationType), GetSettings("ScaleLocation", "Left"))
		eValueFormat = System.Enum.Parse(GetType(ValueFormatType), GetSettings("ValueFormatType", "Integer"))

		sValueFormatString = GetSettings("ValueFormat", "{0:0}")
		sScaleFormatString = GetSettings("ScaleFormat")

		sHeader = GetSettings("Header")
        sFooter = GetSettings("Footer")

		bEnableSQL = GetSettings("EnableSQL", "False")
		bEnableMatrix = GetSettings("EnableMatrix", "False")
		iMatrixColumns = Val(GetSettings("MatrixColumns", "0"))
		iMatrixRows = Val(GetSettings("MatrixRows", "0"))
		sSQLCommand = GetSettings("SQLCommand")
		sConnectionString = GetSettings("ConnectionString")

		' This sets the field directly and skips the bracket wrapping in IMCParameterName, so an
		' absent setting stays empty instead of becoming "[]".
		sIMCParameterName = GetSettings("IMCParameterName")

	End Sub

	''' <summary>
	''' Writes every setting on each call, with one UpdateModuleSetting per key, under the same
	''' names Load reads.
	''' </summary>
	Public Sub Save()
		SaveSetting("ShowBulb", bShowBulb.ToString)
		SaveSetting("ShowValue", bShowValue.ToString)
        SaveSetting("ShowValueAsPercent", bShowValueAsPercent.ToString)
		SaveSetting("ShowRoundedTip", bShowRoundedTip.ToString)
		SaveSetting("ShowShadow", bShowShadow.ToString)
		SaveSetting("ShowMain", bShowMain.ToString)
		SaveSetting("ShowLines", bShowLines.ToString)
		SaveSetting("ShowSQLCommand", bShowSQLCommand.ToString)
        SaveSetting("ShowGradientOverRange", bShowGradientOverRange.ToString)

		SaveSetting("Title", sTitle)
		SaveSetting("TitleFontSettings", oTitleFontSettings.SettingString)
		SaveSetting("ScaleFontSettings", oScaleFontSettings.SettingString)
		SaveSetting("ValueFontSettings", oValueFontSettings.SettingString)

		SaveSetting("MercuryColourSettings", oMercuryColourSettings.SettingString)
		SaveSetting("MercuryShadowSettings", oMercuryShadowSettings.SettingString)
		SaveSetting("BackGroundSettings", oBackGroundSettings.SettingString)

		SaveSetting("MinorMarkerCount", iMinorMarkerCount.ToString)
		SaveSetting("MajorMarkerCount", iMajorMarkerCount.ToString)
        SaveSetting("MajorMarkerWidth", iMajorMarkerWidth.ToString)
        SaveSetting("MinorMarkerWidth", iMinorMarkerWidth.ToString)
        SaveSetting("MarkerMargin", iMarkerMargin.ToString)

		' With a period for the decimal point, as Val reads them in Load, whatever the culture.
		SaveSetting("MinValue", dMinValue.ToString(Globalization.CultureInfo.InvariantCulture))
		SaveSetting("MaxValue", dMaxValue.ToString(Globalization.CultureInfo.InvariantCulture))
		SaveSetting("CurrentValue", dCurrentValue.ToString(Globalization.CultureInfo.InvariantCulture))

		SaveSetting("Height", iHeight.ToString)
		SaveSetting("Width", iWidth.ToString)
		SaveSetting("BarHeight", iBarHeight.ToString)
		SaveSetting("BarWidth", iBarWidth.ToString)

		SaveSetting("MarginLeft", iMarginLeft.ToString)
		SaveSetting("MarginRight", iMarginRight.ToString)
		SaveSetting("MarginTop", iMarginTop.ToString)
		SaveSetting("MarginBottom", iMarginBottom.ToString)
		SaveSetting("CenterLineAdjust", iCenterLineAdjust.ToString)

		SaveSetting("ScaleLocation", System.Enum.GetName(GetType(ScaleLocationType), eScaleLocation))
		SaveSetting("ValueFormatType", System.Enum.GetName(GetType(ValueFormatType), eValueFormat))

		SaveSetting("ValueFormat", sValueFormatString)
		SaveSetting("ScaleFormat", sScaleFormatString)
		SaveSetting("Header", sHeader)
		SaveSetting("Footer", sFooter)

		SaveSetting("EnableSQL", bEnableSQL.ToString)
		SaveSetting("EnableMatrix", bEnableMatrix.ToString)
		SaveSetting("MatrixColumns", iMatrixColumns.ToString)
		SaveSetting("MatrixRows", iMatrixRows.ToString)
		SaveSetting("SQLCommand", sSQLCommand)
		SaveSetting("ConnectionString", sConnectionString)

		SaveSetting("IMCParameterName", sIMCParameterName)
	End Sub

	' Returns string if exists, or default value (String.Empty).
	Private Function GetSettings(ByVal psSettingName As String, _
		Optional ByVal psDefault As String = "") As String

		' name all settings with a 'TC_' prefix to prevent 
		' name conflicts with database values
		psSettingName = "TC_" & psSettingName

		Try
			' If settings have not been pre-loaded use the lightweight
			' DNN ModuleController class to load them
			If oModuleSettings Is Nothing Then
				oModuleSettings = oModuleController.GetModuleSettings(iModuleID)
			End If

			' If the settings contains our required setting return it
			' the sString value, otherwise return the default value.
			If oModuleSettings.ContainsKey(psSettingName) Then
                ' A non-string entry makes DirectCast throw, and the Catch below turns that into
                ' the default.
                Dim sValue As String = DirectCast(oModuleSettings(psSettingName), String)
				If Not sValue Is Nothing Then
					Return sValue
				End If
			End If

			' If any problems were encountered while reading from the 
			' settings table, return the default value
			Return psDefault
		Catch ex As Exception
			' If any problems were encountered while reading from the 
			' settings table, return the default value
			Return psDefault
		End Try
	End Function


	' Save a setting into the DNN settings table
	Private Sub SaveSetting(ByVal psSettingName As String, ByVal ParamArray psOptions() As String)

		' Set the value with a delimiter if previous entry 
		' found, otherwise just set the value.
		Dim sValue As String = String.Empty
		Dim i As Integer

		' Joins the options with "|", so ("A", "B") stores "A|B". The separator is added only once
		' text exists, so leading empty options leave no mark: ("", "B") stores "B". Every caller
		' in this class passes one value, which is stored unchanged.
		For i = 0 To psOptions.Length - 1
			If sValue.Length > 0 Then
				sValue &= "|"
			End If
			sValue &= psOptions(i)
		Next

		' name all settings with a 'TC_' prefix to prevent 
		' name conflicts with database values
		psSettingName = "TC_" & psSettingName
		oModuleController.UpdateModuleSetting(oContainer.ModuleId, psSettingName, sValue)
	End Sub
#End Region


End Class
