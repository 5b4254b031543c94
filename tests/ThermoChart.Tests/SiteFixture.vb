Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' The site, started with the README's command (stubs/start) on free loopback ports, and the
''' requests a browser would send to it.
''' </summary>
Public Class SiteFixture
    Implements IDisposable

    Public ReadOnly Root As String
    ''' <summary>
    ''' A fresh folder for each fixture, handed to the start script as SITE_DIR and deleted in
    ''' Dispose; ChartsDir lies beneath it, so chart files never carry over from an earlier run.
    ''' </summary>
    Public ReadOnly SiteDir As String = Path.Combine(Path.GetTempPath(), "thermochart-site-" & Guid.NewGuid.ToString("N"))
    Public ReadOnly BaseUrl As String
    ' The SQL Server stand-in that the site's SiteSqlServer connection string names.
    Public ReadOnly ConnectionString As String
    Private ReadOnly oServer As Process
    ''' <summary>
    ''' Redirects are not followed, so tests can assert a 302 Found and read its Location header
    ''' instead of landing on the target page.
    ''' </summary>
    Private ReadOnly oClient As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False}) With {.Timeout = TimeSpan.FromMinutes(2)}

    Public Sub New()
        Root = AppDomain.CurrentDomain.BaseDirectory
        ' Climbs one folder per pass from the test binaries until ThermoChart.sln is found. The
        ' trailing slash is trimmed first because GetDirectoryName of "/a/b/" gives "/a/b" and the
        ' loop would never move up. If no ancestor holds the file, the climb reaches the
        ' filesystem root and ends in an exception.
        Do Until File.Exists(Path.Combine(Root, "ThermoChart.sln"))
            Root = Path.GetDirectoryName(Root.TrimEnd("/"c))
        Loop
        Dim iPort As Integer = FreePort()
        BaseUrl = "http://127.0.0.1:" & iPort
        ' The script runs through bash with its output redirected. The PORT, SITE_DIR and SQL_PORT
        ' variables set below tell it where the site listens, where its files go and where the
        ' database listens.
        Dim oStart As New ProcessStartInfo("bash", Path.Combine(Root, "stubs", "start")) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        oStart.EnvironmentVariables("PORT") = iPort.ToString
        oStart.EnvironmentVariables("SITE_DIR") = SiteDir
        Dim iSqlPort As Integer = FreePort()
        oStart.EnvironmentVariables("SQL_PORT") = iSqlPort.ToString
        ' Built from the same SQL_PORT that the script receives; "Server=host,port" is how
        ' SqlClient names a port. The tests use this string both directly and as a module setting.
        ConnectionString = "Server=127.0.0.1," & iSqlPort & ";Database=ThermoChart;User ID=sa;Password=stand-in"
        oServer = Process.Start(oStart)
        ' Both redirected pipes are drained in the background; unread pipes could fill and stall
        ' the child process.
        oServer.BeginOutputReadLine()
        oServer.BeginErrorReadLine()
        ' Polls a module page once a second until it answers 200, allowing up to four minutes for
        ' the site to come up.
        Dim dDeadline As Date = Date.Now.AddMinutes(4)
        Do
            Threading.Thread.Sleep(1000)
            Try
                ' Connection failures while the site boots land in the Catch; a reply other than
                ' 200 just leads to another poll.
                If oClient.GetAsync(BaseUrl & "/Default.aspx?tabid=1&mid=1").Result.StatusCode = HttpStatusCode.OK Then Exit Do
            Catch ex As Exception
                ' Gives up once the start process has ended or the deadline has passed, keeping
                ' the last request error as the inner exception.
                If oServer.HasExited OrElse Date.Now > dDeadline Then Throw New Exception("The site did not start", ex)
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Port 0 lets the OS pick a free loopback port. The listener is stopped right away so the site
    ''' or database can bind that number.
    ''' </summary>
    Public Shared Function FreePort() As Integer
        Dim oListener As New Sockets.TcpListener(IPAddress.Loopback, 0)
        oListener.Start()
        Dim iPort As Integer = CType(oListener.LocalEndpoint, IPEndPoint).Port
        oListener.Stop()
        Return iPort
    End Function

    ''' <summary>
    ''' The folder where the site writes chart PNGs. Tests check that files appear in it and are
    ''' deleted from it.
    ''' </summary>
    Public ReadOnly Property ChartsDir As String
        Get
            Return Path.Combine(SiteDir, "www", "DesktopModules", "ThermoChart", "Charts")
        End Get
    End Property

    ''' <summary>
    ''' Sends a GET when no form is given, otherwise a url-encoded POST. Both block on .Result, and
    ''' redirects come back as responses rather than being followed.
    ''' </summary>
    Public Function Send(ByVal psUrl As String, Optional ByVal poForm As Dictionary(Of String, String) = Nothing) As HttpResponseMessage
        ' A browser reads a backslash in a URL as a slash.
        Dim sUrl As String = BaseUrl & psUrl.Replace("\", "/")
        If poForm Is Nothing Then Return oClient.GetAsync(sUrl).Result
        Return oClient.PostAsync(sUrl, New FormUrlEncodedContent(poForm)).Result
    End Function

    ''' <summary>
    ''' Returns the body whatever the status code is.
    ''' </summary>
    Public Function GetPage(ByVal psUrl As String) As String
        Return Send(psUrl).Content.ReadAsStringAsync.Result
    End Function

    ''' <summary>
    ''' Always uses tab 1. psQuery is appended as it stands, so it must begin with "&amp;", e.g.
    ''' "&amp;CV=75".
    ''' </summary>
    Public Function View(ByVal piModuleId As Integer, Optional ByVal psQuery As String = "") As String
        Return GetPage("/Default.aspx?tabid=1&mid=" & piModuleId & psQuery)
    End Function

    ''' <summary>
    ''' Reads the src of the chart image and HTML-decodes it. With no such image the failed match
    ''' yields "". The src holds backslashes, e.g. "/DesktopModules/ThermoChart\Charts\…png", which
    ''' Send turns into slashes.
    ''' </summary>
    Public Shared Function ChartUrl(ByVal psPage As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(psPage, "id=""ModuleContent_imgThermometer"" src=""([^""]+)""").Groups(1).Value)
    End Function

    ' The text of one of the view's panels, or of its command box.
    Public Shared Function Panel(ByVal psPage As String, ByVal psName As String) As String
        ' Lazily takes everything up to the first closing div or textarea after the element's id,
        ' trimmed of surrounding whitespace. Singleline lets it span lines. It returns "" when the
        ' id is absent.
        Return WebUtility.HtmlDecode(Regex.Match(psPage, "id=""ModuleContent_" & psName & """>\s*(.*?)\s*</(div|textarea)>", RegexOptions.Singleline).Groups(1).Value)
    End Function

    Public Function GetImage(ByVal psUrl As String) As Drawing.Bitmap
        ' Loads the whole body into memory and decodes it as an image; the caller owns and
        ' disposes the bitmap.
        Return New Drawing.Bitmap(New MemoryStream(Send(psUrl).Content.ReadAsByteArrayAsync.Result))
    End Function

    ' Posts the page's form back as a browser would when psTarget is clicked (a LinkButton's
    ' postback, or a submit button's name), with the fields in poChanges changed; Nothing
    ' unchecks a check box.
    Public Function PostBack(ByVal psUrl As String, ByVal psPage As String, ByVal psTarget As String, ByVal poChanges As Dictionary(Of String, String), Optional ByVal pbSubmitButton As Boolean = False) As HttpResponseMessage
        ' Collects the fields a browser would send: named inputs with decoded values (missing
        ' value as ""), checked boxes as "on", and no submit buttons, since only the clicked one
        ' is sent.
        Dim oForm As New Dictionary(Of String, String)
        For Each oInput As Match In Regex.Matches(psPage, "<input ([^>]*)>")
            Dim sName As String = Attribute(oInput.Value, "name")
            Select Case Attribute(oInput.Value, "type")
                Case "checkbox"
                    If oInput.Value.Contains("checked=""checked""") Then oForm(sName) = "on"
                Case "submit"
                Case Else
                    If sName IsNot Nothing Then oForm(sName) = WebUtility.HtmlDecode(If(Attribute(oInput.Value, "value"), ""))
            End Select
        Next
        ' A newline directly after the opening tag is skipped, as HTML parsing drops it from the
        ' textarea's value.
        For Each oArea As Match In Regex.Matches(psPage, "<textarea [^>]*name=""([^""]*)""[^>]*>\r?\n?(.*?)</textarea>", RegexOptions.Singleline)
            oForm(oArea.Groups(1).Value) = WebUtility.HtmlDecode(oArea.Groups(2).Value)
        Next
        For Each oSelect As Match In Regex.Matches(psPage, "<select name=""([^""]*)"".*?</select>", RegexOptions.Singleline)
            ' Takes the value of the option marked selected="selected"; with none marked, the
            ' field is posted as "".
            oForm(oSelect.Groups(1).Value) = Regex.Match(oSelect.Value, "selected=""selected"" value=""([^""]*)""").Groups(1).Value
        Next
        ' Changes are applied last. Each key is removed first and set again only when its value is
        ' not Nothing, so a Nothing value leaves the field out, which is how a cleared check box
        ' is posted.
        For Each sName As String In poChanges.Keys
            oForm.Remove(sName)
            If poChanges(sName) IsNot Nothing Then oForm(sName) = poChanges(sName)
        Next
        ' A submit button is posted under its name with the value "submit". Otherwise the postback
        ' names the LinkButton in __EVENTTARGET with an empty __EVENTARGUMENT, as ASP.NET's
        ' __doPostBack does.
        If pbSubmitButton Then
            oForm(psTarget) = "submit"
        Else
            oForm("__EVENTTARGET") = psTarget
            oForm("__EVENTARGUMENT") = ""
        End If
        ' Posts to the form's action, decoded and given exactly one leading slash:
        ' action="Default.aspx?tabid=1&amp;mid=15&amp;ctl=Edit" becomes
        ' "/Default.aspx?tabid=1&mid=15&ctl=Edit".
        Dim sAction As String = WebUtility.HtmlDecode(Regex.Match(psPage, "<form [^>]*action=""([^""]*)""").Groups(1).Value)
        Return Send("/" & sAction.TrimStart("/"c), oForm)
    End Function

    Private Shared Function Attribute(ByVal psTag As String, ByVal psName As String) As String
        ' The leading whitespace keeps "name" from matching inside a longer attribute name.
        ' Nothing for an absent attribute lets PostBack skip nameless inputs and default a missing
        ' value.
        Dim oMatch As Match = Regex.Match(psTag, "\s" & psName & "=""([^""]*)""")
        Return If(oMatch.Success, oMatch.Groups(1).Value, Nothing)
    End Function

    ' Stores the settings of module piModuleId through its settings page, each field named by
    ' its control ID, and returns the response to Update.
    Public Function Configure(ByVal piModuleId As Integer, ByVal ParamArray pasFields() As String) As HttpResponseMessage
        ' pasFields alternates control ID and value. Configure(17, "txtCurrentValue", "40") posts
        ' "ModuleContent$txtCurrentValue" = "40". An odd count fails at i + 1.
        Dim sUrl As String = "/Default.aspx?tabid=1&mid=" & piModuleId & "&ctl=Edit"
        Dim oChanges As New Dictionary(Of String, String)
        For i As Integer = 0 To pasFields.Length - 1 Step 2
            oChanges("ModuleContent$" & pasFields(i)) = pasFields(i + 1)
        Next
        ' The settings page is fetched first so its hidden fields and current values go back with
        ' the changes, just as a browser would send them.
        Return PostBack(sUrl, GetPage(sUrl), "ModuleContent$cmdUpdate", oChanges)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The start command stops nginx and the FastCGI server when it ends.
        Process.Start("kill", "-TERM " & oServer.Id).WaitForExit()
        ' Waits at most 20 seconds and then carries on whether or not the script has ended.
        oServer.WaitForExit(20000)
        ' Removes the whole site folder, charts included.
        Directory.Delete(SiteDir, True)
    End Sub

End Class

''' <summary>
''' Every class tagged Collection("Site") shares one SiteFixture, so the site starts once per test
''' run. xUnit runs the classes of one collection one after another, not in parallel.
''' </summary>
<CollectionDefinition("Site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of SiteFixture)
End Class
