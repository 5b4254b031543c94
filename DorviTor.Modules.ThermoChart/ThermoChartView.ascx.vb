Imports DotNetNuke
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities
Imports DotNetNuke.Security
Imports DotNetNuke.Services
Imports DotNetNuke.Services.Exceptions
Imports DotNetNuke.Services.Localization
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Entities.Modules.Actions
Imports DotNetNuke.Entities.Modules.Communications
Imports DotNetNuke.UI
Imports DotNetNuke.UI.Controls
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.IO
Imports System.Text
Imports System.Web.UI
Imports System.Web.UI.WebControls

' using Custom Namespace
Public Class ThermoChartView
    Inherits Entities.Modules.PortalModuleBase
    Implements Entities.Modules.IActionable
    Implements Entities.Modules.Communications.IModuleListener

    Protected WithEvents pnlHeader As Panel
    Protected WithEvents pnlChart As Panel
    Protected WithEvents imgThermometer As Image
    Protected WithEvents pnlMatrix As Panel
    Protected WithEvents pnlMessage As Panel
    Protected WithEvents lblMessage As Label
    Protected WithEvents pnlCommand As Panel
    Protected WithEvents txtCommand As TextBox
    Protected WithEvents pnlFooter As Panel

#Region " Private Members "
    Private oInfo As ThermoChartInfo
    Private sChartsSubDir As String
    Private oSqlParameterValues As Hashtable

#End Region

#Region " Public Methods "
    Private oSubstitutionValues As Hashtable
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        ' Settings load in Init, so they are present before Load and before any module
        ' communication.
        oInfo = New ThermoChartInfo(Me)
        oInfo.Load()
        ' Created here so AddParentValues, SubstituteParmValues and DisplaySubstitution always
        ' find a table.
        oSubstitutionValues = New Hashtable
    End Sub
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A chart whose settings are incomplete shows only the message and builds nothing.
        If oInfo.IsNewChart Then
            pnlChart.Visible = False
            lblMessage.Text = "Selection criteria incomplete - Please edit ThermoChart Setting to complete"
            lblMessage.Visible = True
            pnlMessage.Visible = True
            Exit Sub
        End If

        'Allow for simple query string parameters to override Chart Information (Reporting services parms work well)
        If IsNumeric(Request.QueryString("MIN")) Then oInfo.MinValue = CType(Request.QueryString("MIN"), Decimal)
        If IsNumeric(Request.QueryString("MAX")) Then oInfo.MaxValue = CType(Request.QueryString("MAX"), Decimal)
        If IsNumeric(Request.QueryString("CV")) Then oInfo.CurrentValue = CType(Request.QueryString("CV"), Decimal)
        If Not String.IsNullOrEmpty(Request.QueryString("T")) Then oInfo.Title = Request.QueryString("T")
        ' The numeric VT value is cast straight to ValueFormatType.
        If IsNumeric(Request.QueryString("VT")) Then oInfo.ValueFormat = CType(Request.QueryString("VT"), ThermoChartInfo.ValueFormatType)

        BuildCharts(oInfo)

    End Sub
    Public Sub OnModuleCommunication(ByVal s As Object, ByVal e As DotNetNuke.Entities.Modules.Communications.ModuleCommunicationEventArgs) Implements DotNetNuke.Entities.Modules.Communications.IModuleListener.OnModuleCommunication
        'Receive and Process a Communication from another module
        With e
            'Must have a type - if no type then do nothing
            Select Case .Type
                Case "SGSV_Selections" ' Pass custom value set
                    ' e.Value contains Name / Value pairs from Sender
                    AddParentValues(CType(.Value, Hashtable))
                    ' Find IMC Parameter Name with the case in the passed value
                    For Each sParmName As String In oSubstitutionValues.Keys
                        ' Parameter names are compared without regard to case.
                        If sParmName.ToUpper = oInfo.IMCParameterName.ToUpper Then
                            ' Val reads the leading number only, so a non-numeric value gives 0.
                            oInfo.CurrentValue = Val(oSubstitutionValues.Item(sParmName))
                            Exit For
                        End If
                    Next
                    BuildCharts(oInfo)
            End Select
        End With

    End Sub

    Public Sub BuildCharts(ByVal poInfo As ThermoChartInfo)
        Dim sHTML As String
        Dim sFooterHTML As String
        ' A module communication and Load may both build in one request: each build replaces
        ' the header, footer, matrix, messages and command box of the one before.
        pnlHeader.Controls.Clear()
        pnlFooter.Controls.Clear()
        pnlMatrix.Controls.Clear()
        lblMessage.Text = String.Empty
        txtCommand.Text = String.Empty
        ' Sets sChartsSubDir, which PurgeChartImages and BuildChart both depend on.
        DetermineChartSubDir()
        ' Delete current Charts
        PurgeChartImages()

        ' Matrix mode needs both SQL and matrix enabled. Otherwise one chart is drawn into
        ' imgThermometer.
        If poInfo.EnableSQL And poInfo.EnableMatrix Then
            pnlChart.Visible = False
            pnlMatrix.Visible = True
            pnlMatrix.Controls.Add(BuildChartMatrix(poInfo))
        Else
            ' Capture default chart - Single Chart Mode
            imgThermometer.ImageUrl = BuildChart(poInfo, 0)
        End If
        ' Must run after GetData, which overwrites txtCommand, or the substitution list would be
        ' lost.
        If poInfo.ShowSQLCommand And oSubstitutionValues.Count > 0 Then
            txtCommand.Text &= vbCrLf & vbCrLf & DisplaySubstitution()
            pnlCommand.Visible = True
        End If
        If poInfo.Header.Length > 0 Then
            sHTML = poInfo.SubstituteParms(poInfo.Header)
            pnlHeader.Controls.Add(New System.Web.UI.LiteralControl(sHTML))
            pnlHeader.Visible = True
        End If
        If poInfo.Footer.Length > 0 Then
            sFooterHTML = poInfo.SubstituteParms(poInfo.Footer)
            pnlFooter.Controls.Add(New System.Web.UI.LiteralControl(sFooterHTML))
            pnlFooter.Visible = True
        End If
    End Sub

    Public Function BuildChart(ByVal poInfo As ThermoChartInfo, ByVal piChartNum As Integer) As String
        ' Generate ChartFileName
        Dim sFileName As String = String.Empty
        Dim oThermoMeter As Thermometer
        ' Generate filename portion relative to website, NOT including possible DNN Alias (TabName)
        sFileName = TemplateSourceDirectory & sChartsSubDir & DetermineFileName("_Chart.png", piChartNum, True, True, True)
        ' Generate LPS FileName using virtual path (NOT including DNN TabName)
        poInfo.Filename = Context.Server.MapPath(sFileName)
        '     Gather Custom Data using Query
        If poInfo.EnableSQL And Not poInfo.EnableMatrix Then
            ' Leaves the image URL empty when the query gave no data or failed.
            If Not GetSQLValues(poInfo) Then Return String.Empty
        End If
        '     Generate a Bitmap with Drawing Object
        oThermoMeter = New Thermometer
        oThermoMeter.ShowThermometer(poInfo)
        'Build Url
        Return sFileName
    End Function

    Private Function BuildChartMatrix(ByVal poInfo As ThermoChartInfo) As System.Web.UI.Control
        Dim oChartMatrix As New Table
        Dim oTableRow As New TableRow
        Dim iRowCount As Integer = 0
        Dim iColumnCount As Integer = 0
        Dim iChartCount As Integer = 0
        Dim sMessage As String
        Dim oImage As System.Web.UI.HtmlControls.HtmlImage
        Dim oCell As TableCell
        Try
            Dim oData As DataTable = GetData(poInfo, ApplySubstitutions(poInfo.SQLCommand))
            ' GetData throws rather than returning Nothing, so errors reach the Catch below.
            If oData Is Nothing Then Return New LiteralControl("Error building Matrix")
            If oData.Rows.Count = 0 Then
                sMessage = "No Rows returned from Query"
                AddMessage(sMessage)
                Return New LiteralControl(sMessage)
            End If

            oChartMatrix.CssClass = "ThermoChartMatrix"

            For Each oRow As DataRow In oData.Rows
                iRowCount += 1
                ' MatrixRows counts data rows read, which is the number of charts, not table rows.
                ' 0 means no limit. For example, MatrixRows 6 with MatrixColumns 3 gives two table
                ' rows of three charts.
                If poInfo.MatrixRows > 0 Then
                    If iRowCount > poInfo.MatrixRows Then
                        Exit For
                    End If
                End If
                iColumnCount += 1
                If poInfo.MatrixColumns > 0 Then
                    ' Once the row is full, it is added to the table and a new one starts. The
                    ' count restarts at 1 because the current chart goes into the new row.
                    If iColumnCount > poInfo.MatrixColumns Then
                        oChartMatrix.Controls.Add(oTableRow)
                        oTableRow = New TableRow
                        iColumnCount = 1
                    End If
                End If

                oCell = New TableCell
                oImage = New System.Web.UI.HtmlControls.HtmlImage
                ' Writes into the shared poInfo. A column that is missing or null in this row
                ' keeps the value from the previous row or from the settings.
                ExtractFields(oRow, poInfo)
                iChartCount += 1
                ' Matrix charts are numbered from 1. The single chart uses 0.
                oImage.Src = BuildChart(poInfo, iChartCount)
                oImage.Alt = "Chart " & iChartCount.ToString
                oCell.Controls.Add(oImage)
                oTableRow.Controls.Add(oCell)
            Next
            ' Adds the last row, even if it is only partly filled.
            If oTableRow.Controls.Count > 0 Then oChartMatrix.Controls.Add(oTableRow)

        Catch ex As Exception
            ' On error the message is shown and whatever table was built so far is still returned.
            AddMessage(ex.Message)
        End Try
        Return oChartMatrix
    End Function

    Private Function GetSQLValues(ByVal poInfo As ThermoChartInfo) As Boolean
        Try
            Dim oData As DataTable = GetData(poInfo, ApplySubstitutions(poInfo.SQLCommand))
            If oData Is Nothing Then Return False
            If oData.Rows.Count = 0 Then
                AddMessage("No Rows returned from Query")
                Return False
            End If
            ' Only the first row is used. Any further rows are ignored.
            Dim oRow As DataRow = oData.Rows(0)
            ExtractFields(oRow, poInfo)
            oData.Dispose()
        Catch ex As Exception
            AddMessage(ex.Message)
            Return False
        End Try
        Return True
    End Function

    Public Function ExtractFields(ByVal poRow As DataRow, ByVal poInfo As ThermoChartInfo) As Boolean
        Dim oTable As DataTable = poRow.Table
        Dim sColumnName As String = String.Empty

        ' Extract Max Value
        sColumnName = "MaxValue"
        If oTable.Columns.Contains(sColumnName) Then
            If Not IsDBNull(poRow.Item(sColumnName)) Then
                ' Val turns a non-numeric value into 0 rather than throwing.
                poInfo.MaxValue = Val(poRow.Item(sColumnName))
            End If
        End If
        ' Extract Minimum Value
        sColumnName = "MinValue"
        If oTable.Columns.Contains(sColumnName) Then
            If Not IsDBNull(poRow.Item(sColumnName)) Then
                poInfo.MinValue = Val(poRow.Item(sColumnName))
            End If
        End If
        ' Extract Current Value
        sColumnName = "CurrentValue"
        If oTable.Columns.Contains(sColumnName) Then
            If Not IsDBNull(poRow.Item(sColumnName)) Then
                poInfo.CurrentValue = Val(poRow.Item(sColumnName))
            End If
        End If
        ' Extract Title
        sColumnName = "Title"
        If oTable.Columns.Contains(sColumnName) Then
            If Not IsDBNull(poRow.Item(sColumnName)) Then
                poInfo.Title = CType(poRow.Item(sColumnName), String)
            End If
        End If

        Return True
    End Function

    Private Function ApplySubstitutions(ByVal psText As String) As String
        ' Reset on every call, so parameters from an earlier query are never bound to this one.
        oSqlParameterValues = New Hashtable
        'No substitutions right bail
        If psText.IndexOf("[") < 0 AndAlso psText.IndexOf("<") < 0 Then Return psText

        Dim sText As String = psText
        sText = Replace(sText, "[DNN:PortalID]", PortalId.ToString, , , CompareMethod.Text)
        sText = Replace(sText, "[DNN:ModuleID]", ModuleId.ToString, , , CompareMethod.Text)
        sText = Replace(sText, "[DNN:TabID]", TabId.ToString, , , CompareMethod.Text)
        sText = Replace(sText, "[DNN:UserID]", UserId.ToString, , , CompareMethod.Text)
        ' Both <CRLF> and [CRLF] become line breaks in the command.
        sText = Replace(sText, "<CRLF>", vbCrLf, , , CompareMethod.Text)
        sText = Replace(sText, "[CRLF]", vbCrLf, , , CompareMethod.Text)

        ' Cycle through Parms set by communication
        sText = SubstituteParmValues(sText)
        Return sText
    End Function
    Private Function SubstituteParmValues(ByVal psText As String) As String
        'No substitutions right bail
        If psText.IndexOf("[") < 0 Then Return psText
        If oSubstitutionValues.Count = 0 Then Return psText

        If oSqlParameterValues Is Nothing Then oSqlParameterValues = New Hashtable
        Dim oParms As IDictionaryEnumerator = oSubstitutionValues.GetEnumerator
        While oParms.MoveNext
            Dim sKey As String = CType(oParms.Key, String)
            Dim sValue As String = CType(oParms.Value, String)
            If InStr(psText, sKey, CompareMethod.Text) > 0 Then
                ' Names are numbered in order of binding: @SubstitutionValue0,
                ' @SubstitutionValue1, and so on.
                Dim sParmName As String = "@SubstitutionValue" & oSqlParameterValues.Count.ToString
                ' The quoted form is replaced first. This turns '[Parent_X]' into a bare parameter
                ' instead of a string literal holding the parameter name.
                psText = Replace(psText, "'" & sKey & "'", sParmName, , , CompareMethod.Text)
                psText = Replace(psText, sKey, sParmName, , , CompareMethod.Text)
                ' Nothing is stored as an empty string.
                If sValue Is Nothing Then sValue = String.Empty
                oSqlParameterValues(sParmName) = sValue
            End If
        End While

        Return psText

    End Function

    Private Function DisplaySubstitution() As String
        If oSubstitutionValues.Count = 0 Then Return String.Empty
        Dim oParameters As New StringBuilder
        oParameters.AppendLine("Parameter Substitutions:")
        Dim oMapEnum As IDictionaryEnumerator = oSubstitutionValues.GetEnumerator
        While oMapEnum.MoveNext
            Dim sName As String = CType(oMapEnum.Key, String)
            Dim sValue As String = CType(oMapEnum.Value, String)
            oParameters.AppendLine("  " & sName & " = " & sValue)
        End While
        Return oParameters.ToString

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Execute a selection query that returns data into a Data Table
    ''' </summary>
    ''' <param name="psSQL">Query to execute</param>
    ''' <returns>Data Table</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Function GetData(ByVal poInfo As ThermoChartInfo, ByVal psSQL As String) As DataTable
        Dim iTimeout As Integer = 60
        ' If enables display of command, show it
        If poInfo.ShowSQLCommand Then
            pnlCommand.Visible = True
            ' Replaces the text with the current command. Later notes are appended to it with &=.
            txtCommand.Text = psSQL
        End If
        ' Default Connection to DNN database
        Dim sConnection As String = ResolveConnectionString(poInfo.ConnectionString)
        ' Bail if there is an Error - Message is display inside of control by GetData
        If sConnection.StartsWith("ERROR:") Then
            Throw New Exception(sConnection)
        End If

        Dim oDataSet As New DataSet
        Try
            ' Using closes the connection also when the command throws.
            Using oConnection As New SqlClient.SqlConnection(sConnection)
                Dim oCommand As New SqlClient.SqlCommand(psSQL, oConnection)
                If oSqlParameterValues IsNot Nothing Then
                    For Each oEntry As DictionaryEntry In oSqlParameterValues
                        oCommand.Parameters.AddWithValue(CType(oEntry.Key, String), oEntry.Value)
                    Next
                End If
                oCommand.CommandTimeout = iTimeout
                oConnection.Open()
                Dim oAdapter As New SqlClient.SqlDataAdapter(oCommand)
                oAdapter.Fill(oDataSet)
                oConnection.Close()
            End Using
        Catch exc As Exception
            ' The message carries the command text, so it appears in the message panel along with
            ' the error.
            Throw New Exception("GetData: " & exc.Message & vbCrLf & psSQL)
        End Try
        If poInfo.ShowSQLCommand Then
            txtCommand.Text &= vbCrLf & vbCrLf & "-- " & oDataSet.Tables(0).Rows.Count & " Rows returned from command"
        End If

        Return oDataSet.Tables(0)
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Take a value portion of a web.config AppSetting key and expand it to use as a connection string.
    ''' </summary>
    ''' <param name="ConnectionString">AppSetting Value</param>
    ''' <returns>Valid connection string</returns>
    ''' <remarks>
    ''' </remarks>
    ''' <example>
    ''' This ConnectionString is specified (no substitution)
    '''   Source=MySqlServer;Database=MYDB;Integrated Security=True
    ''' The follow substitutes the sole Value attached to the KEY in the WebCongig "MyConnectStr"
    '''   @MyConnectStr
    ''' </example>
    '''  <configuration> 
    '''    <appSettings> 
    '''      <add key="MyConnectStr" value="Source=MySqlServer;database=ForumDW;User ID=someuser;Password=somepass;Trusted_Connection=False" />
    '''    </appSettings> 
    '''  </configuration>
    ''' -----------------------------------------------------------------------------
    Function ResolveConnectionString(ByVal ConnectionString As String) As String

        ' An empty setting selects the DNN database.
        If ConnectionString = "" Then
            ' Default = Use DNN Database
            Return Common.Utilities.Config.GetConnectionString()
        End If

        ' Needs more than two characters, so "@X" is passed through as a raw string.
        ' "@MyConnectStr" reads the AppSetting "MyConnectStr".
        If ConnectionString.StartsWith("@") And ConnectionString.Length > 2 Then
            Dim AppSettingKey As String = ConnectionString.Substring(1)
            Dim sAppSetting As String = ConfigurationManager.AppSettings(AppSettingKey)
            If sAppSetting Is Nothing Then
                Return "ERROR: Connection String contains a reference to an AppSettings (" & AppSettingKey & ") in Web Config that could not be found"
            End If
            Return sAppSetting
        End If
        'Send back raw value
        Return ConnectionString
    End Function

    Private Sub DetermineChartSubDir()
        'Get Chart Path from Localization Resource property
        sChartsSubDir = "Charts"
        'Override at Portal Level via localization resource (REQUIRED AT PORTAL LEVEL)
        Try
            Dim sTemp As String = Localization.GetString("ChartSubDir.Config", LocalResourceFile)
            ' An empty resource value keeps the default "Charts".
            If sTemp.Length > 0 Then sChartsSubDir = sTemp
        Catch ex As Exception
            'Abosorb exception (only occurs when resource file does not exist)
        End Try
        ' Ensure Leading and trailing slashes
        If Not sChartsSubDir.StartsWith("\") Then sChartsSubDir = "\" & sChartsSubDir
        If Not sChartsSubDir.EndsWith("\") Then sChartsSubDir &= "\"
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Determine file name used for Charts and Documents
    ''' </summary>
    ''' <param name="psExtension">File Extension (No Dot!)</param>
    ''' <param name="piChartNum">Optional Chart Number within a series (Passing "c0" avoid it)</param>
    ''' <param name="bAddUser">Optional Add UserName to filename (default is true)</param>
    ''' <param name="bAddChartNum">Optional Add Chart Number to filename (default is true)</param>
    ''' <param name="bAddUnique">Optional Add Addition Unique information that should not be searched for by wildcard (Default is true)</param>
    ''' <returns>Filename only (No Path)</returns>
    ''' <remarks>
    ''' In order for a series of charts to displayed as a single unit, the charts must be
    ''' able to be collected together quickly in any form: Pictures, Thumbnails, ListBox or etc.
    ''' Each charts in the series being processed carries the same ending prefix.  This prefix
    ''' consists the following data components: Tab/Module, UserName, IPAddr and Chart Number.
    ''' Later portions of a filename are specific to the process that building a series of charts.
    ''' The first portion of many (if not all) processes are consistent and remain constant through
    ''' many processes.  As an example the Dashboard project consists of a numerous meters representing
    ''' the KPI data for a dashboard. The Dashboard consists of a number of dynamic DNN Modules that
    ''' called a Dashboard number, fire off a query that returns rows of KPI data, builds the charts
    ''' and display them.  Each series from Tab/Module/UserName starts with the word Dash followed by
    ''' the Dashboard Number.   This is perfect from many reasons not the least of which I do not write
    ''' code that deletes files! Never, no more, reliability!  Automatic PurgeCharts CAN delete files
    ''' (using the Extension parameter) but it only deletes a specific series of charts.  For the
    ''' dashboard scenario, very old and obsolete files that did not fired often are easily collected
    ''' up and deleted. Such as later script (powerShell, SQL or batch file) can be scheduled or a
    ''' process can be running that will delete charts over the specific date set using the
    ''' file date attribute.  Deleting unused ChartFiles
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Function DetermineFileName(ByVal psExtension As String, ByVal piChartNum As Integer, Optional ByVal bAddUser As Boolean = True, Optional ByVal bAddChartNum As Boolean = True, Optional ByVal bAddUnique As Boolean = True) As String
        ' Common prefix of every chart file for this tab module and module, which purging and
        ' lookup rely on.
        Dim sFileName As String = "TC_t" & TabModuleId.ToString & "m" & ModuleId.ToString
        If bAddChartNum Then sFileName &= "c" & piChartNum.ToString
        If bAddUser Then
            If UserId > -1 Then
                sFileName &= "u" & UserId.ToString
            Else
                ' Anonymous users have no user id, so the address portion is forced on to keep
                ' their files apart.
                bAddUnique = True
            End If
        End If
        If bAddUnique Then
            Dim iIpAddr As Integer = 0
            Dim ipArray As String() 'ip address array
            Dim ipString As String = Page.Request.UserHostAddress
            If ipString.Length > 0 Then
                If ipString.Contains(".") Then
                    ipArray = ipString.Split(CChar("."))
                    If ipArray.Length > 3 Then
                        ' Only a dotted address with at least four parts counts. The third and
                        ' fourth octets combine as third*1000 + fourth, so 12 and 34 give 12034.
                        ' An address without dots, such as IPv6, leaves 0.
                        iIpAddr = CInt(Val(ipArray(2)) * 1000 + Val(ipArray(3)))
                    End If
                End If
            End If
            ' Reached when the chart number or the user is left out. The "*" lets the pattern
            ' match any chart number and user for this tab module. For example, PurgeChartImages
            ' on tab module 5, module 7, from an address whose last two octets are 12 and 34,
            ' builds the filter "TC_t5m7*a12034*.png".
            If Not (bAddChartNum And bAddUser) Then sFileName &= "*"
            sFileName &= "a" & iIpAddr.ToString
        End If
        If Not psExtension.StartsWith("*") Then
            ' Adds milliseconds since midnight in hex, so each render gets a new file name and
            ' URL. For example, 12:00:00 is 43,200,000 ms, which gives "x2932E00". It is skipped
            ' when the extension starts with "*", so purge and lookup filters stay wildcards.
            Dim lTemp As Long = DateAndTime.Now.Subtract(Date.Today).TotalMilliseconds
            sFileName &= "x" & Hex(lTemp)
        End If
        Return sFileName & psExtension
    End Function

    Public Sub PurgeChartImages()
        Dim aFiles As String()
        Dim sFileName As String
        Dim sFullDir As String
        ' Capture relative and full directory
        sFileName = DetermineFileName("*.png", 0, False, False, True)
        sFullDir = TemplateSourceDirectory & sChartsSubDir
        ' Generate LPS FileName using virtual path (NOT including DNN TabName)
        sFullDir = Context.Server.MapPath(sFullDir)
        ' Capture Files matching specific name template
        aFiles = Directory.GetFiles(sFullDir, sFileName)
        ' Delete those that matched names
        For Each sFileName In aFiles
            System.IO.File.Delete(sFileName)
        Next
        ' Pauses 50 ms after deleting, before new chart files are written.
        Threading.Thread.Sleep(50)
    End Sub

    Private Function GetChartImages() As String()
        Dim aFiles As String()
        Dim sFilter As String
        sFilter = DetermineFileName("*.png", 0, True, True, True)
        aFiles = Directory.GetFiles(Context.Server.MapPath(TemplateSourceDirectory), sFilter)
        If aFiles.Length > 0 Then Return aFiles
        Return Nothing
    End Function

    Private Function GetChartDocuments() As String()
        Dim aFiles As String()
        Dim sFilter As String
        sFilter = DetermineFileName("*.pdf", -1, True, True, True)
        aFiles = Directory.GetFiles(Context.Server.MapPath(TemplateSourceDirectory), sFilter)
        If aFiles.Length > 0 Then Return aFiles
        Return Nothing
    End Function
    Private Function ExpandFilename(ByVal psFileName As String) As String
        Dim sTemp As String = String.Empty
        If psFileName.IndexOf("/") < 0 AndAlso psFileName.IndexOf("\") <> 0 Then
            'Simple Filename in TemplateDirectory
            Return TemplateSourceDirectory & "\" & psFileName
        End If
        'Resolve full path and then truncate to web site
        sTemp = Context.Server.MapPath(psFileName)

        Return String.Empty
    End Function

    Public Sub AddParentValues(ByVal oParentValues As Hashtable)
        Dim oEnumerator As IDictionaryEnumerator
        Dim sName As String
        Dim sValue As String
        ' Empty input leaves the existing substitutions untouched.
        If oParentValues.Count = 0 Then Exit Sub
        If oSubstitutionValues Is Nothing Then
            oSubstitutionValues = New Hashtable
        End If

        oEnumerator = oParentValues.GetEnumerator
        While oEnumerator.MoveNext
            ' Parent keys are renamed, for example "[Region]" becomes "[Parent_Region]". The first
            ' value for a name is kept and later duplicates are ignored.
            sName = oEnumerator.Key().Replace("[", "[Parent_")
            sValue = CType(oEnumerator.Value, String)
            If oSubstitutionValues.ContainsKey(sName) = False Then
                oSubstitutionValues.Add(sName, sValue)
            End If
        End While
    End Sub

#End Region

#Region " Private Members "
    Private Sub AddMessage(ByVal psText As String)
        pnlMessage.Visible = True
        lblMessage.Visible = True
        ' Messages build up during the build, separated by line breaks.
        If lblMessage.Text.Length > 0 Then lblMessage.Text &= "<br>"
        lblMessage.Text &= psText
    End Sub


#End Region

#Region " Optional Interfaces "
    Public ReadOnly Property ModuleActions() As DotNetNuke.Entities.Modules.Actions.ModuleActionCollection Implements DotNetNuke.Entities.Modules.IActionable.ModuleActions
        Get
            Dim Actions As New DotNetNuke.Entities.Modules.Actions.ModuleActionCollection
            Dim sActionLiteral As String = Localization.GetString("AddContent.Action", LocalResourceFile)
            Actions.Add(GetNextActionID, sActionLiteral, "AddContent.Action", "", "", EditUrl, False, DotNetNuke.Security.SecurityAccessLevel.Edit, True, False)
            Return Actions

        End Get
    End Property
#End Region

End Class
