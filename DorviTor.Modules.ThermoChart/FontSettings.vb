' Turns a comma-separated font setting of the form name, size, colours, bold into values for
' drawing text. Parse first restores defaults through the property setters and then overwrites
' them field by field. The FontSize and FontColor setters trim the text and keep a parsed Unit and
' a Drawing.Color matching it. AsFont builds a System.Drawing.Font from the name, size and bold
' flag, so Parse or FontSize must be set before it is called so that Size holds a value.
Imports System.Drawing
Imports System.Web.UI.WebControls

Public Class FontSettings
    Private sSettingString As String
    Private sFontName As String
    Private sFontSize As String
    Private sFontColor As String
    Private sFontColor2 As String
    Private sFontColor3 As String
    Private iFontColorCount As Integer
    Private bVisible As Boolean
    Private bBold As Boolean
    Private _Color As Drawing.Color
    Private _Color2 As Drawing.Color
    Private _Color3 As Drawing.Color
    Private _Size As Web.UI.WebControls.Unit

    Public Sub New()
        Initialize()
    End Sub

    Public Sub New(ByVal psFontSetting As String)
        Initialize()
        Parse(psFontSetting)
    End Sub

    ''' <summary>
    ''' Sets only the text fields, leaving Size and the colours to be filled in by Parse or the
    ''' property setters.
    ''' </summary>
    Private Sub Initialize()
        ' SettingString reports this default until Parse accepts input that is not empty and does
        ' not start with ';'.
        sSettingString = "Arial, 10pt, Black"
        sFontName = String.Empty
        sFontSize = String.Empty
        sFontColor = String.Empty
        sFontColor2 = String.Empty
        sFontColor3 = String.Empty
        bBold = False
        bVisible = True
    End Sub

    Public ReadOnly Property SettingString() As String
        Get
            Return sSettingString
        End Get
    End Property

    Public Property FontName() As String
        Get
            Return sFontName
        End Get
        Set(ByVal value As String)
            sFontName = value
        End Set
    End Property

    Public Property FontSize() As String
        Get
            Return sFontSize
        End Get
        Set(ByVal value As String)
            sFontSize = value.Trim
            ' Unit.Parse reads a number with an optional unit, so "12pt" is 12 points and a bare
            ' "12" is taken as pixels. Text that is not a valid unit throws.
            _Size = Web.UI.WebControls.Unit.Parse(sFontSize)
        End Set
    End Property

    Public Property FontColor() As String
        Get
            Return sFontColor
        End Get
        Set(ByVal value As String)
            sFontColor = value.Trim
            _Color = ToColorFromString(sFontColor)
        End Set
    End Property

    Public Property FontColor2() As String
        Get
            Return sFontColor2
        End Get
        Set(ByVal value As String)
            sFontColor2 = value.Trim
            _Color2 = ToColorFromString(sFontColor2)
        End Set
    End Property

    Public Property FontColor3() As String
        Get
            Return sFontColor3
        End Get
        Set(ByVal value As String)
            sFontColor3 = value.Trim
            _Color3 = ToColorFromString(sFontColor3)
        End Set
    End Property

    ''' <summary>
    ''' Set only by Parse, as the number of ':'-separated colours taken from the third field, from 1
    ''' to 3.
    ''' </summary>
    Public ReadOnly Property FontColorCount() As Integer
        Get
            Return iFontColorCount
        End Get

    End Property

    Public Property Bold() As Boolean
        Get
            Return bBold
        End Get
        Set(ByVal value As Boolean)
            bBold = value
        End Set
    End Property

    Public Property Visible() As Boolean
        Get
            Return bVisible
        End Get
        Set(ByVal value As Boolean)
            bVisible = value
        End Set
    End Property

    Public ReadOnly Property Color() As Drawing.Color
        Get
            Return _Color
        End Get
    End Property

    Public ReadOnly Property Size() As Web.UI.WebControls.Unit
        Get
            Return _Size
        End Get
    End Property

    Public Sub Parse(ByVal psFontSettings As String)

        Dim asParsedSettings() As String

        ' Defaults go through the setters, so Size and Color match them even when the input is
        ' rejected below.
        FontName = "Arial"
        FontColor = "Black"
        FontColor2 = String.Empty
        FontColor3 = String.Empty
        iFontColorCount = 1
        FontSize = "10pt"
        Bold = False
        ' Visible is not read from the setting string, so every Parse turns it back on.
        Visible = True
        If psFontSettings.Length = 0 Then Exit Sub
        If psFontSettings.StartsWith(";") Then Exit Sub
        sSettingString = psFontSettings

        'Fields are separated by commas
        asParsedSettings = Split(psFontSettings, ",", -1)

        'The first section is the Font Name
        FontName = asParsedSettings(0)

        'The second section is the Font Size
        If asParsedSettings.Length > 1 Then
            FontSize = asParsedSettings(1)
            ' A blank size field, as in "Arial,,Red", falls back to 10pt.
            If FontSize.Length = 0 Then FontSize = "10pt"
        Else
            FontSize = "10pt"
        End If

        'The third section is the Font Color
        If asParsedSettings.Length > 2 Then
            ' For "Verdana, 12pt, Red:Blue, bold" this field gives Red and Blue with
            ' FontColorCount 2. Only the first three ':' parts are used, and an empty field keeps
            ' Black.
            If asParsedSettings(2).Length > 0 Then
                If asParsedSettings(2).Contains(":") Then
                    Dim asColors() As String = asParsedSettings(2).Split(":")
                    If asColors.Length > 0 Then
                        FontColor = asColors(0).Trim
                        iFontColorCount = 1
                        If asColors.Length > 1 Then
                            FontColor2 = asColors(1).Trim
                            iFontColorCount = 2
                            If asColors.Length > 2 Then
                                FontColor3 = asColors(2).Trim
                                iFontColorCount = 3
                            End If
                        End If
                    End If
                Else
                    FontColor = asParsedSettings(2)
                    iFontColorCount = 1
                End If
            End If
        End If

        'The fourth section is Bold
        If asParsedSettings.Length > 3 Then
            ' Only the word Bold, in any letter case and with surrounding spaces, sets the flag,
            ' and any other fourth field leaves it False.
            If asParsedSettings(3).ToUpper.Trim() = "BOLD" Then bBold = True
        End If

    End Sub

    Public Function AsFont() As Drawing.Font

        'Set the initial font style
        Dim eFontStyle As FontStyle = FontStyle.Regular
        If bBold = True Then eFontStyle = FontStyle.Bold

        ' Size.Value is passed as points whatever unit Size holds, so "16px" yields a 16-point
        ' font. A zero Size, as before any Parse, makes the Font constructor throw.
        Dim oFont As New Drawing.Font(FontName, Size.Value, eFontStyle, GraphicsUnit.Point)

        Return oFont

    End Function

    ''' <summary>
    ''' Uses the same rules as the colour conversion for chart colours: '&amp;H' hex is split into
    ''' red, green and blue bytes, '#' goes through ColorTranslator.FromHtml, anything else is a
    ''' colour name, and an empty string gives White.
    ''' </summary>
    Private Function ToColorFromString(ByVal psColorString As String) As System.Drawing.Color

        Dim iColorInt As Int32
        Dim iRed As Integer
        Dim iGreen As Integer
        Dim iBlue As Integer

        'Null string return white
        If psColorString.Length = 0 Then Return System.Drawing.Color.White

        'If the colour string is a hex value
        If psColorString.StartsWith("&H") Then
            iColorInt = Convert.ToInt32(psColorString.Substring(2), 16)
            iRed = iColorInt \ 65536
            iGreen = (iColorInt \ 256) Mod 256
            iBlue = (iColorInt) Mod 256
            Return System.Drawing.Color.FromArgb(iRed, iGreen, iBlue)
        End If

        'If the colour string is an html value '#RRGGBB
        If psColorString.StartsWith("#") Then
            Return System.Drawing.ColorTranslator.FromHtml(psColorString)
        End If

        'If the colour string is the name of a colour
        Return System.Drawing.Color.FromName(psColorString.Trim())

    End Function


End Class
