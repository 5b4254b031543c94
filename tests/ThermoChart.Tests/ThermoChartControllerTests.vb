Imports DotNetNuke.Entities.Modules
Imports DorviTor.Modules.ThermoChart
Imports Xunit

Public Class ThermoChartControllerTests

    <Fact>
    Public Sub ExportThenImport_GivesTheOtherModuleTheSameSettings()
        ' The info object needs only a module and tab ID. Module 301 is the source and 302 the
        ' target.
        Dim oInfo As New ThermoChartInfo(New PortalModuleBase With {.ModuleId = 301, .TabId = 1})
        oInfo.Title = "Funds <raised> & spent"
        oInfo.Header = "<b>[Value]</b>"
        oInfo.CurrentValue = 30
        oInfo.Save()

        Dim oController As New ThermoChartController
        ' The XML holds one element per stored setting, each named with the TC_ prefix.
        Dim sXml As String = oController.ExportModule(301)
        Assert.StartsWith("<ThermoChart><TC_", sXml)
        oController.ImportModule(302, sXml, "1.0", -1)

        Dim oStore As New ModuleController
        Dim oExported As Hashtable = oStore.GetModuleSettings(301)
        Dim oImported As Hashtable = oStore.GetModuleSettings(302)
        ' Equal counts and equal values per key mean the import writes exactly the exported
        ' settings. The title's "<" and "&" check XML escaping.
        Assert.Equal(oExported.Count, oImported.Count)
        For Each sKey As String In oExported.Keys
            Assert.Equal(oExported(sKey), oImported(sKey))
        Next
        Assert.Equal("Funds <raised> & spent", oImported("TC_Title"))
    End Sub

End Class
