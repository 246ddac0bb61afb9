Imports System.IO
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Xunit

''' <summary>Loading the virtual com of a saved configuration under /SIM.</summary>
Public Class ClassVirtualComModuleMendTests

    <Fact>
    Public Sub ConfigurationLoadsWhenVirtualComSettingFileIsMissing()
        Dim sm As ClassSystemManager = NewMapEditorConfig()
        Dim mm As ClassModuleManager = sm.GetModuleManager
        Dim vcom As ClassComModule = mm.AddModuleVirtualCom()
        mm.SaveMapSetting()
        sm.InMapEditor = False
        ' The tree still lists the virtual com, its own setting file is gone.
        mm.DeleteXmlSettingFile(vcom)
        Assert.False(mm.IsExistXmlSettingFile(vcom))

        Dim again As New ClassSystemManager(sm.GetConfigurationName(), True, Nothing)
        Dim loaded As ClassComModule = Assert.Single(again.GetAllComModule())
        Assert.Equal(SysDefine.MODULE_VCOM, loaded.ModuleType)
        Assert.Empty(loaded.GetAllMeasModule())
        again.ShutDown()
        sm.ShutDown()
        Directory.Delete(sm.GetConfigurationPath(False), True)
    End Sub

End Class
