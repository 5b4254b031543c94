Imports System.Data.SqlClient
Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>The module's SQL jobs in the browser, through the SQL Server stand-in.</summary>
<Collection("Site")>
Public Class SqlSiteTests
    Private ReadOnly oSite As SiteFixture

    Public Sub New(ByVal poSite As SiteFixture)
        oSite = poSite
    End Sub

    ' Runs psSql on the stand-in with the values as @p0, @p1, ...
    Private Sub Sql(ByVal psSql As String, ByVal ParamArray paoValues() As Object)
        ' Opens a fresh connection per call, and Using disposes it. Values bind by position:
        ' Sql("… @p0, @p1", 5, "x") sets @p0 = 5 and @p1 = "x".
        Using oConnection As New SqlConnection(oSite.ConnectionString), oCommand As New SqlCommand(psSql, oConnection)
            For i As Integer = 0 To paoValues.Length - 1
                oCommand.Parameters.AddWithValue("@p" & i, paoValues(i))
            Next
            oConnection.Open()
            oCommand.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Each row gives Region, Title, MinValue, MaxValue and CurrentValue, and Id is the row's index
    ''' from 0, so ORDER BY Id keeps the given order. Tables last for the whole fixture, which is
    ''' why each test creates one under its own name.
    ''' </summary>
    Private Sub Funds(ByVal psTable As String, ByVal ParamArray paoRows()() As Object)
        Sql("CREATE TABLE " & psTable & " (Id INTEGER, Region TEXT, Title TEXT, MinValue REAL, MaxValue REAL, CurrentValue REAL)")
        For i As Integer = 0 To paoRows.Length - 1
            Sql("INSERT INTO " & psTable & " VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", i, paoRows(i)(0), paoRows(i)(1), paoRows(i)(2), paoRows(i)(3), paoRows(i)(4))
        Next
    End Sub

    Private Sub ConfigureSql(ByVal piModuleId As Integer, ByVal psCommand As String, ByVal ParamArray pasFields() As String)
        ' Every SQL module gets SQL enabled, its command and a "[Value] of [MaxValue]" header, so
        ' tests read both numbers from pnlHeader. Extra field pairs follow; a repeated control ID
        ' would take the later value in Configure's dictionary.
        Dim oFields As New List(Of String) From {"chkEnableSQL", "on", "txtSQLCommand", psCommand, "txtHeader", "[Value] of [MaxValue]"}
        oFields.AddRange(pasFields)
        oSite.Configure(piModuleId, oFields.ToArray())
    End Sub

    <Fact>
    Public Sub OneChart_TakesTheFirstRowAndKeepsSettingsForMissingOrNullColumns()
        Funds("OneChart", New Object() {"North", "Northern fund", 0, 200, 150}, New Object() {"South", "Southern fund", 0, 400, 20})
        ' Of the two rows, the one with Id 0 is used: 150 of 200.
        ConfigureSql(31, "SELECT Title, MinValue, MaxValue, CurrentValue FROM OneChart ORDER BY Id")
        Dim sPage As String = oSite.View(31)
        Assert.Equal("150 of 200", SiteFixture.Panel(sPage, "pnlHeader"))
        Assert.NotNull(oSite.GetImage(SiteFixture.ChartUrl(sPage)))

        ' MaxValue is NULL and MinValue is absent, so both keep their settings. Only CurrentValue,
        ' 30, comes from the query, giving "30 of 80".
        ConfigureSql(32, "SELECT NULL AS MaxValue, 30 AS CurrentValue", "txtMaxValue", "80")
        Assert.Equal("30 of 80", SiteFixture.Panel(oSite.View(32), "pnlHeader"))
    End Sub

    <Fact>
    Public Sub NoRowsOrAFailingQuery_ShowTheirMessages()
        ' With no rows given, the table is created empty.
        Funds("NoRows")
        ConfigureSql(33, "SELECT * FROM NoRows")
        Assert.Contains("No Rows returned from Query", SiteFixture.Panel(oSite.View(33), "pnlMessage"))

        ConfigureSql(34, "SELECT * FROM Missing")
        Dim sMessage As String = SiteFixture.Panel(oSite.View(34), "pnlMessage")
        ' The message carries the database's own error text after "GetData:", and the failing
        ' command.
        Assert.Matches("GetData: .*no such table: Missing", sMessage)
        Assert.Contains("SELECT * FROM Missing", sMessage)
    End Sub

    <Fact>
    Public Sub ShowSqlCommand_ShowsTheCommandTheRowCountAndTheSubstitutions()
        Funds("Shown", New Object() {"North", "N", 0, 100, 60}, New Object() {"South", "S", 0, 100, 70})
        ' [Parent_Region] appears twice in the command. Both occurrences become the same
        ' parameter, @SubstitutionValue0, so the value is bound rather than pasted into the text.
        ConfigureSql(35, "SELECT * FROM Shown WHERE Region = [Parent_Region] OR [Parent_Region] = ''", "chkShowSQLCommand", "on", "txtIMCParameterName", "Parent_Region")
        Dim sCommand As String = SiteFixture.Panel(oSite.View(35, "&imc=SGSV_Selections&%5BRegion%5D=North"), "txtCommand")
        Assert.StartsWith("SELECT * FROM Shown WHERE Region = @SubstitutionValue0 OR @SubstitutionValue0 = ''", sCommand)
        ' Only the North row passes the filter.
        Assert.Contains("-- 1 Rows returned from command", sCommand)
        Assert.Contains("Parameter Substitutions:" & Environment.NewLine & "  [Parent_Region] = North", sCommand)

        ConfigureSql(36, "SELECT * FROM Shown", "chkShowSQLCommand", "on")
        sCommand = SiteFixture.Panel(oSite.View(36), "txtCommand")
        ' With no relayed selection there is no substitutions section: the command, a blank line,
        ' then the row count.
        Assert.Equal("SELECT * FROM Shown" & vbCrLf & vbCrLf & "-- 2 Rows returned from command", sCommand)
    End Sub

    <Fact>
    Public Sub Matrix_DrawsOneChartPerRow_ColumnsToATableRow_UpToMatrixRows()
        Funds("Matrix", New Object() {"A", "A", 0, 100, 10}, New Object() {"B", "B", 0, 100, 20}, New Object() {"C", "C", 0, 100, 30}, New Object() {"D", "D", 0, 100, 40}, New Object() {"E", "E", 0, 100, 50})
        ' Five rows in two columns fill three table rows: 2 + 2 + 1.
        ConfigureSql(37, "SELECT * FROM Matrix ORDER BY Id", "txtMatrixColumns", "2")
        Dim sTable As String = Regex.Match(oSite.View(37), "<table class=""ThermoChartMatrix"">.*?</table>", RegexOptions.Singleline).Value
        Assert.Equal(3, Regex.Matches(sTable, "<tr>").Count)
        ' The alt text numbers the charts from 1, and a single digit suffices for five.
        Dim oImages As MatchCollection = Regex.Matches(sTable, "<img src=""([^""]+)"" alt=""Chart (\d)""")
        Assert.Equal(5, oImages.Count)
        For i As Integer = 0 To 4
            Assert.Equal((i + 1).ToString, oImages(i).Groups(2).Value)
            ' The c-part of each file name equals the chart's number.
            Assert.Contains("TC_t37m37c" & (i + 1) & "a", oImages(i).Groups(1).Value)
            Assert.True(File.Exists(Path.Combine(oSite.ChartsDir, oImages(i).Groups(1).Value.Substring(oImages(i).Groups(1).Value.LastIndexOf("\") + 1))))
        Next

        ' A relayed communication builds the matrix a second time in the same request.
        ConfigureSql(38, "SELECT * FROM Matrix ORDER BY Id", "txtMatrixColumns", "2", "txtMatrixRows", "3")
        ' MatrixRows 3 caps the five rows at three charts, so the two-column table has two rows.
        ' Only one table must reach the page even though it is built twice.
        Dim oTables As MatchCollection = Regex.Matches(oSite.View(38, "&imc=SGSV_Selections&%5BRegion%5D=A"), "<table class=""ThermoChartMatrix"">.*?</table>", RegexOptions.Singleline)
        Assert.Equal(1, oTables.Count)
        oImages = Regex.Matches(oTables(0).Value, "<img src=""([^""]+)"" alt=""Chart \d""")
        Assert.Equal(3, oImages.Count)
        For Each oImage As Match In oImages
            ' Every image the page lists must still be served, so the second build must not have
            ' deleted the files the page points to.
            Assert.Equal(Net.HttpStatusCode.OK, oSite.Send(oImage.Groups(1).Value).StatusCode)
        Next
    End Sub

    <Fact>
    Public Sub ConnectionString_AppSettingMissingAppSettingAndFullString()
        Funds("Connected", New Object() {"North", "N", 0, 100, 45})
        ' A leading "@" makes the setting the name of an appSetting, which here resolves to the
        ' database holding the Connected table.
        ConfigureSql(39, "SELECT CurrentValue FROM Connected", "txtConnectionString", "@ThermoChartData")
        Assert.Equal("45 of 100", SiteFixture.Panel(oSite.View(39), "pnlHeader"))

        ConfigureSql(40, "SELECT CurrentValue FROM Connected", "txtConnectionString", "@Missing")
        Assert.Contains("ERROR: Connection String contains a reference to an AppSettings (Missing) in Web Config that could not be found", SiteFixture.Panel(oSite.View(40), "pnlMessage"))

        ' A full connection string is used as it stands.
        ConfigureSql(41, "SELECT CurrentValue FROM Connected", "txtConnectionString", oSite.ConnectionString)
        Assert.Equal("45 of 100", SiteFixture.Panel(oSite.View(41), "pnlHeader"))
    End Sub

    <Fact>
    Public Sub Substitutions_ReachTheQuery()
        ConfigureSql(42, "SELECT [DNN:ModuleID] + 10 * [DNN:TabID] + [DNN:PortalID] AS CurrentValue,<CRLF>[DNN:UserID] AS MinValue[CRLF]", "chkShowSQLCommand", "on")
        Dim sPage As String = oSite.View(42)
        Assert.Equal("52 of 100", SiteFixture.Panel(sPage, "pnlHeader"))
        Assert.StartsWith("SELECT 42 + 10 * 1 + 0 AS CurrentValue," & vbCrLf & "-1 AS MinValue" & vbCrLf, SiteFixture.Panel(sPage, "txtCommand"))

        Funds("Regions", New Object() {"North", "N", 0, 100, 66}, New Object() {"South", "S", 0, 100, 11})
        ' The token sits inside quotes, and each relayed region still picks its own row: North
        ' gives 66, South gives 11.
        ConfigureSql(43, "SELECT CurrentValue FROM Regions WHERE Region = '[Parent_Region]'", "txtIMCParameterName", "Parent_Region")
        Assert.Equal("66 of 100", SiteFixture.Panel(oSite.View(43, "&imc=SGSV_Selections&%5BRegion%5D=North"), "pnlHeader"))
        Assert.Equal("11 of 100", SiteFixture.Panel(oSite.View(43, "&imc=SGSV_Selections&%5BRegion%5D=South"), "pnlHeader"))
    End Sub

End Class
