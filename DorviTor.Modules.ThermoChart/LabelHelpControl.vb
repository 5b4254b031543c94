Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports DotNetNuke.Entities.Modules
Imports DotNetNuke.Services.Localization

''' <summary>
''' A settings label that shows the text of the key "ID.Text" and, as its help, "ID.Help", from
''' the resource file of the module control it sits in.
''' </summary>
Public Class LabelHelpControl
    Inherits Label

    Protected Overrides Sub OnPreRender(ByVal e As System.EventArgs)
        Dim oParent As Control = Parent
        Do Until oParent Is Nothing OrElse TypeOf oParent Is PortalModuleBase
            oParent = oParent.Parent
        Loop
        If oParent IsNot Nothing Then
            Dim sResourceFile As String = CType(oParent, PortalModuleBase).LocalResourceFile
            Text = Localization.GetString(ID & ".Text", sResourceFile)
            ToolTip = Localization.GetString(ID & ".Help", sResourceFile)
        End If
        MyBase.OnPreRender(e)
    End Sub

End Class
