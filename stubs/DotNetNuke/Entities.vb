' Stand-in for DotNetNuke (DNN), the host program that loads this module: only the module
' classes, interfaces and members that the module's files call.
Imports System.Web
Imports System.Web.UI

Namespace DotNetNuke.Entities.Modules

    ''' <summary>A module control. The host sets its ids before Init.</summary>
    Public Class PortalModuleBase
        Inherits UserControl

        Private iLastActionID As Integer = 0

        Public Property ModuleId As Integer = -1
        Public Property TabId As Integer = -1
        Public Property TabModuleId As Integer = -1
        Public Property PortalId As Integer = 0
        ' -1 is an anonymous visitor.
        Public Property UserId As Integer = -1

        ' The control's folder + "/App_LocalResources/" + the .ascx file name.
        Public ReadOnly Property LocalResourceFile As String
            Get
                Return TemplateSourceDirectory & "/App_LocalResources/" & System.IO.Path.GetFileName(AppRelativeVirtualPath)
            End Get
        End Property

        ' The page of this tab and module with the Edit control.
        Public Function EditUrl() As String
            Return HttpContext.Current.Request.Path & "?tabid=" & TabId & "&mid=" & ModuleId & "&ctl=Edit"
        End Function

        Public Function GetNextActionID() As Integer
            iLastActionID += 1
            Return iLastActionID
        End Function
    End Class

    Public Class ModuleInfo
        Public Property ModuleID As Integer
        Public Property TabID As Integer
    End Class

    ''' <summary>Module settings, kept per module for the life of the process.</summary>
    Public Class ModuleController
        Private Shared ReadOnly oStore As New Dictionary(Of Integer, Hashtable)

        ''' <summary>
        ''' The ignoreCache argument is ignored, and a ModuleInfo carrying only the two given ids is
        ''' always returned. DNN reads the module from the database instead, and gives Nothing for
        ''' an id it does not know.
        ''' </summary>
        Public Function GetModule(ByVal ModuleId As Integer, ByVal TabId As Integer, ByVal ignoreCache As Boolean) As ModuleInfo
            Return New ModuleInfo With {.ModuleID = ModuleId, .TabID = TabId}
        End Function

        ' A copy, as a read from the database would give.
        Public Function GetModuleSettings(ByVal ModuleId As Integer) As Hashtable
            SyncLock oStore
                If oStore.ContainsKey(ModuleId) Then Return New Hashtable(oStore(ModuleId))
            End SyncLock
            Return New Hashtable
        End Function

        Public Sub UpdateModuleSetting(ByVal ModuleId As Integer, ByVal SettingName As String, ByVal SettingValue As String)
            SyncLock oStore
                If Not oStore.ContainsKey(ModuleId) Then oStore(ModuleId) = New Hashtable
                oStore(ModuleId)(SettingName) = SettingValue
            End SyncLock
        End Sub
    End Class

    Public Interface IActionable
        ReadOnly Property ModuleActions As Actions.ModuleActionCollection
    End Interface

    Public Interface IPortable
        Function ExportModule(ByVal ModuleID As Integer) As String
        Sub ImportModule(ByVal ModuleID As Integer, ByVal Content As String, ByVal Version As String, ByVal UserID As Integer)
    End Interface

End Namespace

Namespace DotNetNuke.Entities.Modules.Actions

    Public Class ModuleAction
        Public Property ID As Integer
        Public Property Title As String
        Public Property Url As String
    End Class

    Public Class ModuleActionCollection
        Inherits List(Of ModuleAction)

        ''' <summary>
        ''' Only ID, Title and Url are kept. CmdName, CmdArg, Icon, UseActionEvent, Secure, Visible
        ''' and NewWindow are dropped, whereas DNN's ModuleAction keeps them all.
        ''' </summary>
        Public Overloads Function Add(ByVal ID As Integer, ByVal Title As String, ByVal CmdName As String, ByVal CmdArg As String, ByVal Icon As String, ByVal Url As String, ByVal UseActionEvent As Boolean, ByVal Secure As Security.SecurityAccessLevel, ByVal Visible As Boolean, ByVal NewWindow As Boolean) As ModuleAction
            Dim oAction As New ModuleAction With {.ID = ID, .Title = Title, .Url = Url}
            Add(oAction)
            Return oAction
        End Function
    End Class

End Namespace

Namespace DotNetNuke.Entities.Modules.Communications

    Public Class ModuleCommunicationEventArgs
        Inherits EventArgs
        Public Property Type As String
        Public Property Value As Object
    End Class

    Public Interface IModuleListener
        Sub OnModuleCommunication(ByVal s As Object, ByVal e As ModuleCommunicationEventArgs)
    End Interface

End Namespace

Namespace DotNetNuke.Security

    Public Enum SecurityAccessLevel
        View
        Edit
    End Enum

End Namespace
