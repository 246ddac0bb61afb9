Imports System.IO
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Xunit

''' <summary>Channel names and the monitoring unit of ClassMeasMember, on a /SIM tree with one 3-channel logger.</summary>
Public Class ClassMeasMemberMendTests

    ''' <summary>A new configuration under /SIM holding one LR8400 (ComID 1, module 1) under a hub, as the map editor makes it.</summary>
    Private Shared Function MakeTree() As ClassSystemManager
        StartSim()
        Dim sm As New ClassSystemManager("T" & Guid.NewGuid().ToString("N").Substring(0, 8), True, Nothing)
        sm.InMapEditor = True
        sm.Close()
        Dim mm As ClassModuleManager = sm.GetModuleManager
        sm.SetChCountModel(1, 1, 3)
        sm.SetModuleChannel(New Dictionary(Of String, String), "LR8450", "123", New List(Of String) From {"CH1", "CH2", "CH3"},
                            New List(Of String) From {"a", "b", "c"}, New List(Of String) From {"V", "V", "V"})
        Dim com As ClassComModule = mm.AddModuleCom(SysDefine.MODULE_HUB, mm.GetRouteTreeNode)
        mm.AddModuleMeas(SysDefine.MODULE_LR8400, SysDefine.SearchTreeNode(mm.GetRouteTreeNode, com))
        mm.SaveMapSetting()
        sm.SaveSetting()
        sm.InMapEditor = False
        sm.Open()
        Return sm
    End Function

    ''' <summary>One reading per channel, each with the given SI prefix, as the hub hands the instruments' readings on.</summary>
    Private Shared Sub MonitorPass(ByVal sm As ClassSystemManager, ByVal si As String)
        Dim l As New List(Of Dictionary(Of String, Object))
        For ch As Integer = 1 To 3
            l.Add(New Dictionary(Of String, Object) From {
                {"sensor", New Dictionary(Of String, String) From {{"model", "LR8450"}, {"serial", "123"}, {"ch", "CH" & ch}}},
                {"value", "0"}, {"exp", ""}, {"si", si}, {"unit", "V"}, {"ComID", 1}, {"ModID", 1}, {"ChIndex", ch - 1}})
        Next
        For Each c As ClassComModule In sm.GetAllComModule
            c.MonitorSetValue(l, 1)
        Next
    End Sub

    <Fact>
    Public Sub UnitWithPrefixStaysTheSameOverRepeatedReadings()
        Dim sm As ClassSystemManager = MakeTree()
        Dim m As ClassMeasMember = sm.GetAllMeasMember()(0)
        sm.StartMonitor()
        MonitorPass(sm, "k")
        Assert.Equal("kV", m.UnitWithoutExp)
        MonitorPass(sm, "k")
        Assert.Equal("kV", m.UnitWithoutExp)
        MonitorPass(sm, "M")
        Assert.Equal("MV", m.UnitWithoutExp)
        sm.StopMonitor()
        sm.ShutDown()
        Directory.Delete(sm.GetConfigurationPath(False), True)
    End Sub

    <Fact>
    Public Sub ChannelNumberInNameHasTwoDigits()
        Dim sm As ClassSystemManager = MakeTree()
        Dim m As ClassMeasMember() = sm.GetAllMeasMember()
        Assert.EndsWith("#01", m(0).IDString)
        Assert.Contains(" #03 (", m(2).FullName)
        sm.ShutDown()
        Directory.Delete(sm.GetConfigurationPath(False), True)
    End Sub

End Class
