Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Xunit

''' <summary>Values that 014's Class2343 (RS link module) takes from a device reply.</summary>
Public Class Class2343MendTests

    ''' <summary>A new configuration under /SIM holding a hub with one RS link module, made as 008's map editor makes it.</summary>
    Private Shared Function MakeRsLink(ByRef sm As ClassSystemManager) As Class2343
        sm = NewMapEditorConfig()
        Dim mm As ClassModuleManager = sm.GetModuleManager
        Dim com As ClassComModule = mm.AddModuleCom(SysDefine.MODULE_HUB, mm.GetRouteTreeNode)
        Return DirectCast(mm.AddModuleMeas(SysDefine.MODULE_2343, SysDefine.SearchTreeNode(mm.GetRouteTreeNode, com)), Class2343)
    End Function

    <Fact>
    Public Sub BinaryBitItemWithBitPositionZeroGivesAValue()
        Dim sm As ClassSystemManager = Nothing
        Dim rs As Class2343 = MakeRsLink(sm)
        Dim r As H2300.ClassRecord = Nothing, l As Module2343.ClassSetting2343 = Nothing, m() As ModuleMeasMember.ClassMeasMemberSetting = Nothing
        rs.GetSetting(r, l, m)
        l.Model_Type = Module2343.enModelType.Other
        l.SettingAny.AnalyzeType = Module2343.enAnalyze.Binary
        l.SettingAny.ReadList = New List(Of Module2343.ClassSetting2343.Class2343_Any) From {
            New Module2343.ClassSetting2343.Class2343_Any With {.ReadPosition = 1, .DataType = 0, .BitPosition = "00"}}
        rs.SetSetting(r, l, m, rs.ModuleID)

        ' Data length 1 (big-endian), two header bytes, then the data byte.
        Dim reply As Byte() = {0, 1, 0, 0, &HFF}
        Dim values As Single() = Nothing
        Dim work As Threading.Tasks.Task = Threading.Tasks.Task.Run(Sub() values = rs.MakeValue(reply, 0))
        Assert.True(work.Wait(10000))
        Assert.Equal(New Single() {0}, values)
        IO.Directory.Delete(sm.GetConfigurationPath(False), True)
    End Sub

End Class
