Imports System.Globalization
Imports DotNetNuke.Entities.Modules
Imports DorviTor.Modules.ThermoChart
Imports Xunit

Public Class ThermoChartInfoTests

    ''' <summary>
    ''' Tests that save use their own module IDs so their stored settings do not meet.
    ''' </summary>
    Private Shared Function NewInfo(ByVal piModuleId As Integer) As ThermoChartInfo
        Return New ThermoChartInfo(New PortalModuleBase With {.ModuleId = piModuleId, .TabId = 1})
    End Function

    Public Sub New()
        ' xUnit makes a new instance for each test, so every test starts in en-US, which fixes the
        ' separators and "$" that the expectations use.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
    End Sub

    <Fact>
    Public Sub SaveThenLoad_GivesTheStoredValuesBack()
        Dim oInfo As ThermoChartInfo = NewInfo(201)
        oInfo.Title = "Building fund"
        oInfo.MinValue = 10
        oInfo.MaxValue = 250.5D
        oInfo.CurrentValue = 42
        oInfo.Width = 300
        oInfo.ScaleLocation = ThermoChartInfo.ScaleLocationType.Right
        oInfo.ValueFormat = ThermoChartInfo.ValueFormatType.Currency
        oInfo.MercuryColourSettingsString = "Red:Yellow"
        oInfo.EnableSQL = True
        oInfo.SQLCommand = "SELECT 1"
        oInfo.IMCParameterName = "Parent_Target"
        oInfo.Save()

        ' The title is stored under the key TC_Title.
        Assert.Equal("Building fund", New ModuleController().GetModuleSettings(201)("TC_Title"))
        Dim oLoaded As ThermoChartInfo = NewInfo(201)
        oLoaded.Load()
        Assert.False(oLoaded.IsNewChart)
        Assert.Equal("Building fund", oLoaded.Title)
        Assert.Equal(10D, oLoaded.MinValue)
        Assert.Equal(250.5D, oLoaded.MaxValue)
        Assert.Equal(42D, oLoaded.CurrentValue)
        Assert.Equal(300, oLoaded.Width)
        Assert.Equal(ThermoChartInfo.ScaleLocationType.Right, oLoaded.ScaleLocation)
        Assert.Equal(ThermoChartInfo.ValueFormatType.Currency, oLoaded.ValueFormat)
        Assert.Equal(2, oLoaded.MercuryColourSettings.ColourCount)
        Assert.True(oLoaded.EnableSQL)
        Assert.Equal("SELECT 1", oLoaded.SQLCommand)
        ' The name comes back wrapped in brackets.
        Assert.Equal("[Parent_Target]", oLoaded.IMCParameterName)
    End Sub

    <Fact>
    Public Sub SaveThenLoad_InACommaCulture_KeepsTheFractions()
        ' de-DE writes a decimal comma, so the stored numbers must read back unchanged in that
        ' culture. Finally restores en-US even if an assert fails.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Try
            Dim oInfo As ThermoChartInfo = NewInfo(209)
            oInfo.MinValue = 0.5D
            oInfo.MaxValue = 250.5D
            oInfo.CurrentValue = 12.25D
            oInfo.Save()
            Dim oLoaded As ThermoChartInfo = NewInfo(209)
            oLoaded.Load()
            Assert.Equal(0.5D, oLoaded.MinValue)
            Assert.Equal(250.5D, oLoaded.MaxValue)
            Assert.Equal(12.25D, oLoaded.CurrentValue)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        End Try
    End Sub

    <Fact>
    Public Sub Load_OfAModuleWithNothingStored_IsNewChartWithTheDefaults()
        Dim oInfo As ThermoChartInfo = NewInfo(202)
        oInfo.Load()
        ' Nothing stored means a new chart with the 240 × 400 defaults and an empty IMC name.
        Assert.True(oInfo.IsNewChart)
        Assert.Equal(String.Empty, oInfo.IMCParameterName)
        Assert.Equal(400, oInfo.Height)
        Assert.Equal(240, oInfo.Width)
        ' The settings page shows the default format, so choosing User Defined keeps it.
        oInfo.ValueFormat = ThermoChartInfo.ValueFormatType.UserDefined
        Assert.Equal("40", oInfo.ValueToText(40))
    End Sub

    <Theory>
    <InlineData(0, 100, -5, 0)>
    <InlineData(0, 100, 25, 0.25)>
    <InlineData(0, 100, 500, 1)>
    <InlineData(100, 100, 100, 0)>
    Public Sub CurrentPercent_ClampsToTheRange(ByVal pdMin As Decimal, ByVal pdMax As Decimal, ByVal pdValue As Decimal, ByVal pdPercent As Decimal)
        Dim oInfo As ThermoChartInfo = NewInfo(203)
        oInfo.MinValue = pdMin
        oInfo.MaxValue = pdMax
        oInfo.CurrentValue = pdValue
        Assert.Equal(pdPercent, oInfo.CurrentPercent)
    End Sub

    <Theory>
    <InlineData(ThermoChartInfo.ValueFormatType.Integer, "", "1234")>
    <InlineData(ThermoChartInfo.ValueFormatType.Decimal, "", "1,234.50")>
    <InlineData(ThermoChartInfo.ValueFormatType.Currency, "", "$1,234.50")>
    <InlineData(ThermoChartInfo.ValueFormatType.UserDefined, "{0:0.0} kg", "1234.5 kg")>
    <InlineData(ThermoChartInfo.ValueFormatType.UserDefined, "", "1235")>
    Public Sub ValueToText_FollowsTheValueFormat(ByVal peFormat As ThermoChartInfo.ValueFormatType, ByVal psUserFormat As String, ByVal psText As String)
        Dim oInfo As ThermoChartInfo = NewInfo(204)
        oInfo.ValueFormat = peFormat
        oInfo.ValueFormatString = psUserFormat
        Assert.Equal(psText, oInfo.ValueToText(1234.5D))
    End Sub

    <Fact>
    Public Sub ValueToText_AsInteger_TakesValuesPastTheInt32Range()
        ' 3,000,000,000 exceeds Int32.MaxValue (2,147,483,647), so Integer formatting must not
        ' pass through an Int32.
        Assert.Equal("3000000000", NewInfo(204).ValueToText(3000000000D))
    End Sub

    <Fact>
    Public Sub ValueToText_WithABadFormat_ReturnsTheErrorText()
        Dim oInfo As ThermoChartInfo = NewInfo(205)
        oInfo.ValueFormat = ThermoChartInfo.ValueFormatType.UserDefined
        ' "{1}" names a second argument that is never supplied, so String.Format throws a
        ' FormatException. The method returns an error text instead, and the overload taking the
        ' format directly returns the same text.
        oInfo.ValueFormatString = "{1}"
        Dim sText As String = oInfo.ValueToText(5)
        Assert.NotEqual("5", sText)
        Assert.NotEmpty(sText)
        Assert.Equal(sText, oInfo.ValueToText(5, "{1}"))
    End Sub

    <Fact>
    Public Sub SubstituteParms_ReplacesValuePercentMinAndMax()
        Dim oInfo As ThermoChartInfo = NewInfo(206)
        oInfo.MinValue = 0
        oInfo.MaxValue = 200
        oInfo.CurrentValue = 50
        Dim sText As String = oInfo.SubstituteParms("[Value] of [MinValue]-[MaxValue] is [Percent]")
        ' 50 on 0–200 is 25%. No "[" may remain, so every token was replaced.
        Assert.StartsWith("50 of 0-200 is 25", sText)
        Assert.DoesNotContain("[", sText)
    End Sub

    <Fact>
    Public Sub SizeStrings_WithFewerFields_KeepTheOthers()
        Dim oInfo As ThermoChartInfo = NewInfo(207)
        oInfo.MarginSizeString = "1,2,3,4"
        oInfo.MarginSizeString = "7,8"
        ' Size strings are comma lists. Fewer fields replace only the leading ones ("7,8" over
        ' "1,2,3,4"), and an empty string changes none.
        Assert.Equal("7,8,3,4", oInfo.MarginSizeString)
        oInfo.MarginSizeString = ""
        Assert.Equal("7,8,3,4", oInfo.MarginSizeString)
        oInfo.MarkerSizeString = "20"
        ' Setting only the first marker field leaves the others at 10 and 2.
        Assert.Equal("20,10,2", oInfo.MarkerSizeString)
    End Sub

    <Theory>
    <InlineData("Region", "[Region]")>
    <InlineData(" [Region] ", "[Region]")>
    <InlineData("[Region", "[[Region]")>
    Public Sub IMCParameterName_IsWrappedInBrackets(ByVal psName As String, ByVal psExpected As String)
        Dim oInfo As ThermoChartInfo = NewInfo(208)
        oInfo.IMCParameterName = psName
        Assert.Equal(psExpected, oInfo.IMCParameterName)
    End Sub

End Class
