' Stand-in for DotNetNuke (DNN), the host program that loads this module: localization,
' error display and the common helpers that the module's files call.
Imports System.Configuration
Imports System.Web
Imports System.Web.UI
Imports System.Xml

Namespace DotNetNuke.Services.Localization

    Public Class Localization
        ' The value of key in resourceFile + ".resx" under the site's folder, the key matched
        ' without regard to case; Nothing when the file or the key is missing.
        Public Shared Function GetString(ByVal key As String, ByVal resourceFile As String) As String
            Dim sPath As String = HttpContext.Current.Server.MapPath(resourceFile & ".resx")
            If Not System.IO.File.Exists(sPath) Then Return Nothing
            Dim oDocument As New XmlDocument
            oDocument.Load(sPath)
            For Each oData As XmlElement In oDocument.SelectNodes("/root/data")
                If String.Equals(oData.GetAttribute("name"), key, StringComparison.OrdinalIgnoreCase) Then
                    Return oData.SelectSingleNode("value").InnerText
                End If
            Next
            Return Nothing
        End Function
    End Class

End Namespace

Namespace DotNetNuke.Services.Exceptions

    Public Class Exceptions
        ' Shows the message inside the module instead of failing the page.
        Public Shared Sub ProcessModuleLoadException(ByVal ctrl As Control, ByVal exc As Exception)
            ' Response.Redirect ends the request this way; it is no error.
            If TypeOf exc Is Threading.ThreadAbortException Then Exit Sub
            ctrl.Controls.Add(New LiteralControl("<div class=""NormalRed"">" & HttpUtility.HtmlEncode(exc.Message) & "</div>"))
        End Sub
    End Class

End Namespace

Namespace DotNetNuke.Common

    Public Class Globals
        ' The page of the current tab and module, without a control key.
        Public Shared Function NavigateURL() As String
            Dim oRequest As HttpRequest = HttpContext.Current.Request
            Return oRequest.Path & "?tabid=" & oRequest.QueryString("tabid") & "&mid=" & oRequest.QueryString("mid")
        End Function

        ' The node called name in the XML content.
        Public Shared Function GetContent(ByVal Content As String, ByVal ContentType As String) As XmlNode
            Dim oDocument As New XmlDocument
            oDocument.LoadXml(Content)
            Return oDocument.SelectSingleNode(ContentType)
        End Function
    End Class

End Namespace

Namespace DotNetNuke.Common.Utilities

    Public Class Config
        Public Shared Function GetConnectionString() As String
            Return ConfigurationManager.ConnectionStrings("SiteSqlServer").ConnectionString
        End Function
    End Class

    Public Class XmlUtils
        Public Shared Function XMLEncode(ByVal HTML As String) As String
            Return System.Security.SecurityElement.Escape(HTML)
        End Function
    End Class

End Namespace
