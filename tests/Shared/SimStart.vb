Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.MainObject

''' <summary>/SIM started as 008's SysMain starts it: simulation on, settings and log started, its module creators registered.</summary>
Public Module SimStart

    Public Sub StartSim()
        ModuleSystem.SetSIMULATION(True)
        ModuleAppSetting.InitSSUSetting()
        ClassLogEx.LogStart()
        ClassBridge.ComModuleCreator = AddressOf ComModuleCreator
        ClassBridge.MeasModuleCreator = AddressOf MeasModuleCreator
    End Sub

    ''' <summary>A new configuration under /SIM, opened for editing as 008's map editor opens it.</summary>
    Public Function NewMapEditorConfig() As ClassSystemManager
        StartSim()
        Dim sm As New ClassSystemManager("T" & Guid.NewGuid().ToString("N").Substring(0, 8), True, Nothing)
        sm.InMapEditor = True
        sm.Close()
        Return sm
    End Function

    ' The module creators as SysMain hands them to ClassBridge.
    Private Function ComModuleCreator(ByVal mm As Object, ByVal ModuleType As Integer, ByVal ID As Integer, ByVal fNew As Boolean) As Object
        Dim m As ClassModuleManager = DirectCast(mm, ClassModuleManager)
        Select Case ModuleType
            Case SysDefine.MODULE_2354 : Return New Class2354(m, ModuleType, ID)
            Case SysDefine.MODULE_HUB : Return New Class_HUB(m, ModuleType, ID)
            Case SysDefine.MODULE_VCOM : Return New ClassVirtualComModule(m, ModuleType, SysDefine.MODULE_VCOM_COMID)
            Case Else : Return New Class235x(m, ModuleType, ID)
        End Select
    End Function

    Private Function MeasModuleCreator(ByVal mm As Object, ByVal ModuleType As Integer, ByVal ID As Integer, ByVal c As Object, ByVal fNew As Boolean) As Object
        Return ModuleHelper.CreateMeasModule(DirectCast(c, ClassComModule), DirectCast(mm, ClassModuleManager), ModuleType, ID, fNew)
    End Function

End Module
