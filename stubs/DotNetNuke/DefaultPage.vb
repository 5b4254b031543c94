' Stand-in for DotNetNuke (DNN): the page that loads the module, as DNN does for it and no more.
' Default.aspx?tabid=T&mid=M shows the View control that the module's manifest names, with its
' actions as links; &ctl=Edit shows the Edit control; &ctl=Export shows what the business
' controller exports for the module and &ctl=Import takes XML for it; &imc=TYPE relays a module
' communication of that type whose value holds the query keys written in brackets.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Entities.Modules.Communications

Namespace DotNetNuke.Framework

    Public Class DefaultPage
        Inherits Page

        Protected WithEvents phActions As PlaceHolder
        Protected WithEvents phModule As PlaceHolder
        Protected WithEvents pnlImport As Panel
        Protected WithEvents txtImport As TextBox
        Protected WithEvents cmdImport As Button
        Protected WithEvents lblResult As Label

        Private oManifest As New XmlDocument
        Private iTabId As Integer
        Private iModuleId As Integer

        Private Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Init
            iTabId = CInt(Val(Request.QueryString("tabid")))
            iModuleId = CInt(Val(Request.QueryString("mid")))
            oManifest.Load(IO.Directory.GetFiles(Server.MapPath("~/DesktopModules"), "*.dnn", IO.SearchOption.AllDirectories)(0))
            Select Case Request.QueryString("ctl")
                Case "Export"
                    phModule.Controls.Add(New LiteralControl("<pre id=""Export"">" & HttpUtility.HtmlEncode(BusinessController.ExportModule(iModuleId)) & "</pre>"))
                Case "Import"
                    pnlImport.Visible = True
                Case Else
                    LoadModuleControl(Request.QueryString("ctl"))
            End Select
        End Sub

        ' The module's ids are set before it is added, so before its Init.
        Private Sub LoadModuleControl(ByVal sControlKey As String)
            For Each oControlNode As XmlNode In oManifest.SelectNodes("//moduleControl")
                If oControlNode.SelectSingleNode("controlKey").InnerText = sControlKey Then
                    Dim oModule As PortalModuleBase = CType(LoadControl("~/" & oControlNode.SelectSingleNode("controlSrc").InnerText), PortalModuleBase)
                    oModule.ID = "ModuleContent"
                    oModule.ModuleId = iModuleId
                    oModule.TabId = iTabId
                    oModule.TabModuleId = iModuleId
                    oModule.PortalId = 0
                    phModule.Controls.Add(oModule)
                    If TypeOf oModule Is IActionable Then
                        For Each oAction As Actions.ModuleAction In CType(oModule, IActionable).ModuleActions
                            phActions.Controls.Add(New HyperLink With {.Text = oAction.Title, .NavigateUrl = oAction.Url})
                        Next
                    End If
                    Exit Sub
                End If
            Next
            phModule.Controls.Add(New LiteralControl("No module control " & HttpUtility.HtmlEncode(sControlKey)))
        End Sub

        ' A sending module's communication, relayed before the modules' own Load.
        Private Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            Dim sType As String = Request.QueryString("imc")
            If String.IsNullOrEmpty(sType) Then Exit Sub
            Dim oValues As New Hashtable
            For Each sKey As String In Request.QueryString.AllKeys
                If sKey IsNot Nothing AndAlso sKey.StartsWith("[") AndAlso sKey.EndsWith("]") Then oValues(sKey) = Request.QueryString(sKey)
            Next
            For Each oControl As Control In phModule.Controls
                If TypeOf oControl Is IModuleListener Then
                    CType(oControl, IModuleListener).OnModuleCommunication(Me, New ModuleCommunicationEventArgs With {.Type = sType, .Value = oValues})
                End If
            Next
        End Sub

        Private Sub cmdImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdImport.Click
            BusinessController.ImportModule(iModuleId, txtImport.Text, oManifest.SelectSingleNode("//package/@version").Value, -1)
            lblResult.Text = "Imported into module " & iModuleId
        End Sub

        ' Mono's writer indents the line after a text area's opening tag, which would add tabs to
        ' the area's text on every post; this page writes without indenting.
        Protected Overrides Function CreateHtmlTextWriter(ByVal tw As IO.TextWriter) As HtmlTextWriter
            Return New HtmlTextWriter(tw, String.Empty)
        End Function

        Private Function BusinessController() As IPortable
            Return CType(Activator.CreateInstance(Type.GetType(oManifest.SelectSingleNode("//businessControllerClass").InnerText, True)), IPortable)
        End Function

    End Class

End Namespace
