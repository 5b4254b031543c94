Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>The module's jobs in the browser, through the DNN stand-in's page.</summary>
<Collection("Site")>
Public Class SiteTests
    ''' <summary>
    ''' The shared site, passed in by xUnit through the constructor.
    ''' </summary>
    Private ReadOnly oSite As SiteFixture

    Public Sub New(ByVal poSite As SiteFixture)
        oSite = poSite
    End Sub

    ' The page's chart, fetched before the next view of the module purges it.
    Private Function Chart(ByVal psPage As String) As Bitmap
        Return oSite.GetImage(SiteFixture.ChartUrl(psPage))
    End Function

    ' The first row, from the top, where the centre line of a red chart 240 wide is red.
    Private Shared Function MercuryTop(ByVal poImage As Bitmap) As Integer
        ' Scans the middle column, x = 120, from the top and counts a pixel as red when R > 200, G
        ' < 60 and B < 60. It returns -1 if no row is red. A smaller result means the mercury
        ' reaches higher, i.e. a larger share of the range.
        For y As Integer = 0 To poImage.Height - 1
            Dim oPixel As Color = poImage.GetPixel(120, y)
            If oPixel.R > 200 AndAlso oPixel.G < 60 AndAlso oPixel.B < 60 Then Return y
        Next
        Return -1
    End Function

    <Fact>
    Public Sub NewModule_ShowsTheIncompleteMessageAndNoChart()
        ' Module 11 has never been configured.
        Dim sPage As String = oSite.View(11)
        Assert.Contains("Selection criteria incomplete - Please edit ThermoChart Setting to complete", sPage)
        Assert.DoesNotContain("imgThermometer", sPage)
    End Sub

    <Fact>
    Public Sub Actions_LinkToTheSettingsPage()
        ' The href is HTML-encoded in the page, so it is decoded before it is followed.
        Dim oLink As Match = Regex.Match(oSite.View(12), "<a href=""([^""]+)"">Add the ThermoChart to your page.</a>")
        Assert.True(oLink.Success)
        ' The settings page is recognised by its title text box.
        Assert.Contains("ModuleContent_txtTitle", oSite.GetPage(WebUtility.HtmlDecode(oLink.Groups(1).Value)))
    End Sub

    <Fact>
    Public Sub SettingsPage_ShowsTheResourceLabelsTheDefaultsAndTheLists()
        Dim sPage As String = oSite.GetPage("/Default.aspx?tabid=1&mid=13&ctl=Edit")
        Assert.Contains("title=""Enter a title or the name of a property to display."">Title:</span>", sPage)
        Assert.Contains(">Shaft Width:</span>", sPage)
        ' In the rendered tag the value attribute comes before the name, and the "$" in the
        ' control name is escaped for the regex. The default maximum is 100.0.
        Assert.Matches("value=""100.0""[^>]*name=""ModuleContent\$txtMaxValue""", sPage)
        Assert.Matches("value=""Arial, 14pt, Gray, Bold""[^>]*name=""ModuleContent\$txtTitleFontSettings""", sPage)
        Assert.Contains("<option selected=""selected"" value=""Integer"">Integer</option>", sPage)
        Assert.Contains("<option value=""Currency"">Currency</option>", sPage)
        Assert.Contains("<option selected=""selected"" value=""Left"">Left</option>", sPage)
        Assert.Contains("<option value=""Right"">Right</option>", sPage)
    End Sub

    <Fact>
    Public Sub Update_WithMinAboveMax_ShowsTheMessageAndStoresNothing()
        ' The minimum of 200 is set above the default maximum of 100. A failed Update redisplays
        ' the page with 200 OK, while a stored one redirects with 302 (see 235).
        Dim oResponse As Http.HttpResponseMessage = oSite.Configure(14, "txtMinValue", "200")
        Assert.Equal(HttpStatusCode.OK, oResponse.StatusCode)
        Assert.Contains("Minimun Value exceeds Maximum Value", oResponse.Content.ReadAsStringAsync.Result)
        ' The view still reports incomplete settings, so nothing was saved.
        Assert.Contains("Selection criteria incomplete", oSite.View(14))
    End Sub

    <Fact>
    Public Sub UpdateStoresAndReturns_CancelReturnsAndStoresNothing()
        Dim sUrl As String = "/Default.aspx?tabid=1&mid=15&ctl=Edit"
        ' A chart of this module drawn for another address.
        Dim sOtherChart As String = Path.Combine(oSite.ChartsDir, "TC_t15m15c0a99x1_Chart.png")
        File.WriteAllBytes(sOtherChart, New Byte() {0})
        ' Cancel is posted with a changed title, which must not be stored.
        Dim oCancel As Http.HttpResponseMessage = oSite.PostBack(sUrl, oSite.GetPage(sUrl), "ModuleContent$cmdCancel", New Dictionary(Of String, String) From {{"ModuleContent$txtTitle", "Cancelled"}})
        Assert.Equal(HttpStatusCode.Found, oCancel.StatusCode)
        Assert.Equal("/Default.aspx?tabid=1&mid=15", oCancel.Headers.Location.OriginalString)
        Assert.Contains("Selection criteria incomplete", oSite.View(15))
        Assert.True(File.Exists(sOtherChart))

        Dim oUpdate As Http.HttpResponseMessage = oSite.Configure(15, "txtTitle", "Stored")
        Assert.Equal(HttpStatusCode.Found, oUpdate.StatusCode)
        Assert.Equal("/Default.aspx?tabid=1&mid=15", oUpdate.Headers.Location.OriginalString)
        Assert.False(File.Exists(sOtherChart))
        Assert.Contains("value=""Stored""", oSite.GetPage(sUrl))
        ' After Update the view draws a chart, so ChartUrl is no longer empty.
        Assert.NotEmpty(SiteFixture.ChartUrl(oSite.View(15)))
    End Sub

    <Fact>
    Public Sub View_DrawsTheChartWithHeaderAndFooter_AndDropsItsOlderImages()
        ' The header mixes HTML with tokens that the view replaces. The value is 40 on the default
        ' 0–100 range, so the percent is 40. Red mercury lets MercuryTop find it.
        oSite.Configure(17, "txtCurrentValue", "40", "txtMercuryColourSettings", "Red", "txtHeader", "<b>[Value] of [MinValue]-[MaxValue]</b> is [Percent]", "txtFooter", "Footer [Value]")
        Dim sPage As String = oSite.View(17)
        Dim sUrl As String = SiteFixture.ChartUrl(sPage)
        ' The URL mixes a slash with backslashes. c0 is a lone chart, the a-part is decimal digits
        ' and the x-part is hexadecimal.
        Assert.Matches("^/DesktopModules/ThermoChart\\Charts\\TC_t17m17c0a\d+x[0-9A-F]+_Chart\.png$", sUrl)
        ' The file name is everything after the last backslash of the URL.
        Dim sFile As String = Path.Combine(oSite.ChartsDir, sUrl.Substring(sUrl.LastIndexOf("\") + 1))
        Assert.True(File.Exists(sFile))
        Using oImage As Bitmap = oSite.GetImage(sUrl)
            ' 240 × 400 matches the default width and height checked in ThermoChartInfoTests.
            Assert.Equal(New Size(240, 400), oImage.Size)
            ' A 40% fill on a 400-row image, once margins are allowed for, puts the top within
            ' this loose band.
            Assert.InRange(MercuryTop(oImage), 100, 300)
        End Using
        ' Only the start is fixed, leaving the text that follows the percent open.
        Assert.StartsWith("<b>40 of 0-100</b> is 40", SiteFixture.Panel(sPage, "pnlHeader"))
        Assert.Equal("Footer 40", SiteFixture.Panel(sPage, "pnlFooter"))

        ' A second view draws under a new name and deletes the file from the first view.
        Dim sNextUrl As String = SiteFixture.ChartUrl(oSite.View(17))
        Assert.NotEqual(sUrl, sNextUrl)
        Assert.False(File.Exists(sFile))
        Assert.True(File.Exists(Path.Combine(oSite.ChartsDir, sNextUrl.Substring(sNextUrl.LastIndexOf("\") + 1))))
    End Sub

    <Fact>
    Public Sub QueryString_ChangesWhatIsDrawn()
        ' With the configured range, the value 50 of 0–100 fills 50%.
        oSite.Configure(18, "txtCurrentValue", "50", "txtMercuryColourSettings", "Red", "txtHeader", "[Value] [MinValue]-[MaxValue]")
        Dim sPlain As String = oSite.View(18)
        Dim iPlainTop As Integer = MercuryTop(Chart(sPlain))
        Dim sQuery As String = oSite.View(18, "&MIN=10&MAX=200&CV=150&VT=2")
        Assert.Equal("50 0-100", SiteFixture.Panel(sPlain, "pnlHeader"))
        Assert.Equal("150.00 10.00-200.00", SiteFixture.Panel(sQuery, "pnlHeader"))
        Assert.True(MercuryTop(Chart(sQuery)) < iPlainTop)
        ' The page runs in the portal's culture, en-US.
        Assert.Equal("$150.00 $10.00-$200.00", SiteFixture.Panel(oSite.View(18, "&MIN=10&MAX=200&CV=150&VT=1"), "pnlHeader"))
        ' A title takes room at the top, so the same value stands lower.
        Assert.True(MercuryTop(Chart(oSite.View(18, "&T=Hello"))) > iPlainTop)
    End Sub

    <Fact>
    Public Sub ExportThenImport_GivesTheOtherModuleTheSameChart()
        ' The "&" in the title and the HTML in the header check escaping through the XML.
        ' "Red:Yellow" names two mercury colours.
        oSite.Configure(19, "txtCurrentValue", "64", "txtTitle", "Funds & more", "txtHeader", "<i>[Value]</i>", "txtMercuryColourSettings", "Red:Yellow")
        ' The export page shows the XML HTML-encoded inside a pre element, so it is decoded before
        ' being posted back.
        Dim sXml As String = WebUtility.HtmlDecode(Regex.Match(oSite.GetPage("/Default.aspx?tabid=1&mid=19&ctl=Export"), "<pre id=""Export"">(.*?)</pre>", RegexOptions.Singleline).Groups(1).Value)
        Assert.StartsWith("<ThermoChart>", sXml)
        Dim sImportUrl As String = "/Default.aspx?tabid=1&mid=20&ctl=Import"
        ' The import page's controls carry plain names, and its button is a true submit button,
        ' hence pbSubmitButton = True.
        Dim oImport As Http.HttpResponseMessage = oSite.PostBack(sImportUrl, oSite.GetPage(sImportUrl), "cmdImport", New Dictionary(Of String, String) From {{"txtImport", sXml}}, True)
        Assert.Contains("Imported into module 20", oImport.Content.ReadAsStringAsync.Result)

        Dim sFirst As String = oSite.View(19), sSecond As String = oSite.View(20)
        Assert.Equal("<i>64</i>", SiteFixture.Panel(sSecond, "pnlHeader"))
        ' Compares every third pixel in each direction. Identical settings must give identical
        ' drawings; a smaller second image would make GetPixel throw.
        Using oFirst As Bitmap = Chart(sFirst), oSecond As Bitmap = Chart(sSecond)
            For x As Integer = 0 To oFirst.Width - 1 Step 3
                For y As Integer = 0 To oFirst.Height - 1 Step 3
                    Assert.Equal(oFirst.GetPixel(x, y), oSecond.GetPixel(x, y))
                Next
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ModuleCommunication_DrawsTheChartAtTheRelayedValue()
        ' SQL itself stays off, but the IMC parameter name is set and the command box is shown.
        oSite.Configure(21, "txtCurrentValue", "10", "txtMercuryColourSettings", "Red", "txtHeader", "[Value]", "txtIMCParameterName", "Parent_Target", "chkShowSQLCommand", "on")
        ' Other selections come along, so some are listed before the one that matches.
        Dim sPage As String = oSite.View(21, "&imc=SGSV_Selections&%5BRegion%5D=North&%5BYear%5D=2026&%5BTarget%5D=75&%5BA%5D=1&%5BB%5D=2&%5BC%5D=3")
        ' The relayed Target selection of 75 becomes the value shown, in place of the configured
        ' 10.
        Assert.Equal("75", SiteFixture.Panel(sPage, "pnlHeader"))
        Dim iTop As Integer = MercuryTop(Chart(sPage))
        ' The relayed value draws the same mercury height as passing CV=75 directly.
        Assert.Equal(MercuryTop(Chart(oSite.View(21, "&CV=75"))), iTop)
        ' With SQL off, nothing else empties the command box: the communication's build and
        ' Load's build must not both list the substitutions.
        Dim sCommand As String = SiteFixture.Panel(sPage, "txtCommand")
        ' Single requires exactly one occurrence, so the substitutions are listed once however
        ' many times the command is built.
        Assert.Single(Regex.Matches(sCommand, "Parameter Substitutions:"))
        Assert.Contains("[Parent_Target] = 75", sCommand)
    End Sub

End Class
