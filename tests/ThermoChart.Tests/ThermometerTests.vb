Imports System.Drawing
Imports System.IO
Imports DotNetNuke.Entities.Modules
Imports DorviTor.Modules.ThermoChart
Imports Xunit

''' <summary>
''' Renders thermometer charts to temporary PNG files and reads them back as bitmaps to check the
''' output.
''' </summary>
Public Class ThermometerTests

    ' A chart as a module with nothing stored loads it, sized and valued as the settings page would.
    Private Shared Function NewChart(ByVal piModuleId As Integer) As ThermoChartInfo
        Dim oInfo As New ThermoChartInfo(New PortalModuleBase With {.ModuleId = piModuleId, .TabId = 1})
        oInfo.Load()
        oInfo.Width = 240
        oInfo.Height = 400
        oInfo.MaxValue = 100
        oInfo.CurrentValue = 50
        oInfo.MercuryColourSettingsString = "Red"
        oInfo.BackGroundSettingsString = "White"
        oInfo.ShowShadow = False
        ' A new GUID in each file name keeps charts from separate tests or runs from overwriting
        ' one another in the shared temp folder.
        oInfo.Filename = Path.Combine(Path.GetTempPath(), "TC_test_" & Guid.NewGuid.ToString("N") & ".png")
        Return oInfo
    End Function

    Private Shared Function IsRed(ByVal oColour As Color) As Boolean
        ' Accepts any strongly red pixel rather than exact equality with Color.Red, so slightly
        ' shaded mercury still counts.
        Return oColour.R > 200 AndAlso oColour.G < 60 AndAlso oColour.B < 60
    End Function

    <Fact>
    Public Sub ShowThermometer_WritesPngWithMercuryUpToTheValue()
        Dim oInfo As ThermoChartInfo = NewChart(101)
        Try
            Dim oThermometer As New Thermometer
            oThermometer.ShowThermometer(oInfo)
            Using oImage As New Bitmap(oInfo.Filename)
                ' Comparing the RawFormat GUID confirms the file was saved as PNG, not merely as
                ' some image format Bitmap can read.
                Assert.Equal(Imaging.ImageFormat.Png.Guid, oImage.RawFormat.Guid)
                Assert.Equal(240, oImage.Width)
                Assert.Equal(400, oImage.Height)
                ' No title, no margins, a bulb 45 high: the scale runs from y 15 (Max) to y 345
                ' (Min), so 50 of 0..100 stands at y 180 on the centre line x 120.
                Assert.True(IsRed(oImage.GetPixel(120, 190)))
                ' The scale spans 345 - 15 = 330 pixels, so 50/100 of it is 165, putting the top
                ' at 345 - 165 = 180; y 190 and 330 lie inside the column, y 170 and 40 above it.
                Assert.True(IsRed(oImage.GetPixel(120, 330)))
                Assert.False(IsRed(oImage.GetPixel(120, 170)))
                Assert.False(IsRed(oImage.GetPixel(120, 40)))
            End Using
        Finally
            ' The Using block has already disposed the bitmap, releasing its hold on the file so
            ' the delete can succeed even after a failed assertion.
            File.Delete(oInfo.Filename)
        End Try
    End Sub

    ''' <summary>
    ''' These cases only check that rendering completes and yields a loadable 240-wide image, not
    ''' where the scale, bulb or markers are drawn.
    ''' </summary>
    <Theory>
    <InlineData(ThermoChartInfo.ScaleLocationType.None, True, 10)>
    <InlineData(ThermoChartInfo.ScaleLocationType.Left, True, 10)>
    <InlineData(ThermoChartInfo.ScaleLocationType.Right, True, 10)>
    <InlineData(ThermoChartInfo.ScaleLocationType.Left, False, 10)>
    <InlineData(ThermoChartInfo.ScaleLocationType.Left, True, 0)>
    Public Sub ShowThermometer_DrawsEachScaleLocationAndWithoutBulbOrMarkers(ByVal peScale As ThermoChartInfo.ScaleLocationType, ByVal pbBulb As Boolean, ByVal piMajorMarkers As Integer)
        Dim oInfo As ThermoChartInfo = NewChart(102)
        oInfo.ScaleLocation = peScale
        oInfo.ShowBulb = pbBulb
        oInfo.MajorMarkerCount = piMajorMarkers
        ' A title is set here, unlike the pixel test, so the title path is rendered in every case.
        oInfo.Title = "Funds"
        Try
            Dim oThermometer As New Thermometer
            oThermometer.ShowThermometer(oInfo)
            Using oImage As New Bitmap(oInfo.Filename)
                Assert.Equal(240, oImage.Width)
            End Using
        Finally
            File.Delete(oInfo.Filename)
        End Try
    End Sub

End Class
