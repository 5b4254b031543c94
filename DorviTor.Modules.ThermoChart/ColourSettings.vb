Imports System.Drawing

Public Class ColourSettings
    Private sColour As String
    Private sColour2 As String
    Private sColour3 As String
    Private sSettingString As String
    Private iColourCount As Integer
    Private iAngle As Integer
    Private oColour As Drawing.Color
    Private oColour2 As Drawing.Color
    Private oColour3 As Drawing.Color

    Public Sub New()
        Initialize()
    End Sub

    Public Sub New(ByVal psColourSetting As String)
        Initialize()
        Parse(psColourSetting)
    End Sub

    ''' <summary>
    ''' Clears only the colour text and the count, so Angle, SettingString and the converted Color
    ''' values keep whatever they held.
    ''' </summary>
    Public Sub Initialize()
        sColour = String.Empty
        sColour2 = String.Empty
        sColour3 = String.Empty
        iColourCount = 0
    End Sub

    ''' <summary>
    ''' Holds the last input that Parse accepted, and is Nothing until such input arrives.
    ''' </summary>
    Public ReadOnly Property SettingString() As String
        Get
            Return sSettingString
        End Get
    End Property

    Public Property Colour() As String
        Get
            Return sColour
        End Get
        Set(ByVal value As String)
            sColour = value.Trim()
            oColour = ToColorFromString(sColour)
        End Set
    End Property

    Public Property Colour2() As String
        Get
            Return sColour2
        End Get
        Set(ByVal value As String)
            sColour2 = value.Trim()
            oColour2 = ToColorFromString(sColour2)
        End Set
    End Property

    Public Property Colour3() As String
        Get
            Return sColour3
        End Get
        Set(ByVal value As String)
            sColour3 = value.Trim()
            oColour3 = ToColorFromString(sColour3)
        End Set
    End Property

    Public ReadOnly Property Color() As Drawing.Color
        Get
            Return oColour
        End Get
    End Property

    Public ReadOnly Property Color2() As Drawing.Color
        Get
            Return oColour2
        End Get
    End Property

    Public ReadOnly Property Color3() As Drawing.Color
        Get
            Return oColour3
        End Get
    End Property

    Public ReadOnly Property ColourCount() As Integer
        Get
            Return iColourCount
        End Get
    End Property

    Public Property Angle() As Integer
        Get
            Return iAngle
        End Get
        Set(ByVal value As Integer)
            ' Magnitudes above 360 fall back to 0, so 400 becomes 0 while -360 is kept.
            If Math.Abs(value) > 360 Then value = 0
            iAngle = value
        End Set

    End Property

    Public Sub Parse(ByVal psColourSettings As String)

        Dim asParsedSettings() As String
        Dim sColorString = String.Empty
        ' These defaults are written straight to the fields, so the Color values change only when
        ' a colour is later assigned through the properties below.
        sColour = "Black"
        sColour2 = String.Empty
        sColour3 = String.Empty
        iColourCount = 1

        ' Empty input, or input starting with ';', stops here with Black and a count of 1, leaving
        ' SettingString unchanged.
        If psColourSettings.Length = 0 Then Exit Sub
        If psColourSettings.StartsWith(";") Then Exit Sub
        sSettingString = psColourSettings

        'Fields are separated by commas
        asParsedSettings = Split(psColourSettings, ",", -1)

        'The first section is Colour: 1 or 2 or 3 skins are possible*******************
        If asParsedSettings(0).Length > 0 Then
            ' Colours are separated by ':' and only the first three are used. For example
            ' "Red:&H00FF00:#0000FF,45" gives red, green and blue with ColourCount 3 and Angle 45,
            ' and a fourth colour would be ignored.
            sColorString = asParsedSettings(0)
            If sColorString.Contains(":") Then
                Dim asColours() As String = sColorString.Split(":")
                If asColours.Length > 0 Then
                    Colour = asColours(0).Trim
                    iColourCount = 1
                    If asColours.Length > 1 Then
                        Colour2 = asColours(1).Trim
                        iColourCount = 2
                        If asColours.Length > 2 Then
                            Colour3 = asColours(2).Trim
                            iColourCount = 3
                        End If
                    End If
                End If
            Else
                Colour = sColorString
                iColourCount = 1
            End If
        End If
        'The second section is thr angle of the colour
        If asParsedSettings.Length > 1 Then
            ' Val reads the leading number and yields 0 when there is none, so "30deg" gives 30.
            ' The field is set directly, so the Angle setter's 360 limit does not apply here.
            iAngle = Val(asParsedSettings(1))
        End If

    End Sub

    Private Function ToColorFromString(ByVal psColourString As String) As System.Drawing.Color

        Dim iColorInt As Int32
        Dim iRed As Integer
        Dim iGreen As Integer
        Dim iBlue As Integer

        'Null string return white
        If psColourString.Length = 0 Then Return System.Drawing.Color.White

        'If the colour string is a hex value '&HRRGGBB
        If psColourString.StartsWith("&H") Then
            ' The digits after '&H' are read as hex and split into bytes. For example "&HFF8000"
            ' is 16744448, giving red 16744448 \ 65536 = 255, green (16744448 \ 256) Mod 256 = 128
            ' and blue 0. More than six digits push red above 255, which FromArgb rejects with an
            ' exception, and non-hex text makes Convert.ToInt32 throw.
            iColorInt = Convert.ToInt32(psColourString.Substring(2), 16)
            iRed = iColorInt \ 65536
            iGreen = (iColorInt \ 256) Mod 256
            iBlue = (iColorInt) Mod 256
            Return System.Drawing.Color.FromArgb(iRed, iGreen, iBlue)
        End If

        'If the colour string is an html value '#RRGGBB
        If psColourString.StartsWith("#") Then
            Return System.Drawing.ColorTranslator.FromHtml(psColourString)
        End If

        'If the colour string is the name of a colour
        Return System.Drawing.Color.FromName(psColourString.Trim())

    End Function

End Class
