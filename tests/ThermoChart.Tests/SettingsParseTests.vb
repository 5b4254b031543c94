Imports System.Drawing
Imports DorviTor.Modules.ThermoChart
Imports Xunit

Public Class SettingsParseTests

    <Fact>
    Public Sub ColourSettings_ReadsOneTwoAndThreeColoursAndTheAngle()
        Dim oOne As New ColourSettings("Red")
        Assert.Equal(1, oOne.ColourCount)
        Assert.Equal(Color.Red.ToArgb, oOne.Color.ToArgb)

        ' A colon separates the colours, and the part after the comma is read as the angle:
        ' "Red:Yellow, 45" gives two colours with Yellow second and an angle of 45.
        Dim oTwo As New ColourSettings("Red:Yellow, 45")
        Assert.Equal(2, oTwo.ColourCount)
        Assert.Equal(Color.Yellow.ToArgb, oTwo.Color2.ToArgb)
        Assert.Equal(45, oTwo.Angle)

        Dim oThree As New ColourSettings("Red:Yellow:Blue")
        Assert.Equal(3, oThree.ColourCount)
        Assert.Equal(Color.Blue.ToArgb, oThree.Color3.ToArgb)
        ' SettingString is expected to give back the same text the settings were built from.
        Assert.Equal("Red:Yellow:Blue", oThree.SettingString)
    End Sub

    <Fact>
    Public Sub ColourSettings_ReadsHexAndHtmlForms()
        ' Both the "&H" and the "#" forms are read as red, green and blue bytes in that order.
        ' "&HFF8000" gives 255, 128, 0.
        Assert.Equal(Color.FromArgb(255, 128, 0).ToArgb, New ColourSettings("&HFF8000").Color.ToArgb)
        Assert.Equal(Color.FromArgb(0, 255, 0).ToArgb, New ColourSettings("#00FF00").Color.ToArgb)
        ' In a font setting, the third comma-separated part is the colour.
        Assert.Equal(Color.FromArgb(0, 255, 255).ToArgb, New FontSettings("Arial, 8pt, &H00FFFF").Color.ToArgb)
    End Sub

    <Fact>
    Public Sub FontSettings_ReadsNameSizeColourAndBold()
        Dim oFont As New FontSettings("Verdana, 14pt, Blue:Red, bold")
        Assert.Equal("Verdana", oFont.FontName)
        Assert.Equal(14.0, oFont.Size.Value)
        Assert.Equal(Color.Blue.ToArgb, oFont.Color.ToArgb)
        ' FontColorCount counts the colon-separated colours of the font, here Blue and Red.
        Assert.Equal(2, oFont.FontColorCount)
        Assert.True(oFont.Bold)
        Assert.Equal(FontStyle.Bold, oFont.AsFont.Style)
    End Sub

    <Fact>
    Public Sub FontSettings_WithoutSizeOrWithEmptyText_UsesTenPointBlack()
        Dim oNoSize As New FontSettings("Arial")
        Assert.Equal("10pt", oNoSize.FontSize)
        Assert.False(oNoSize.Bold)
        ' An empty size part between commas falls back to 10pt, just as a missing one does.
        Assert.Equal("10pt", New FontSettings("Arial, , Red").FontSize)

        Dim oEmpty As New FontSettings("")
        ' Empty text gives the default font Arial, 10pt, Black.
        Assert.Equal("Arial, 10pt, Black", oEmpty.SettingString)
        Assert.Equal(Color.Black.ToArgb, oEmpty.Color.ToArgb)
    End Sub

End Class
