Imports System.IO
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Xunit

''' <summary>
''' Checks that a unit's low-power settings hold one entry per channel, read both through Class_3390
''' itself and through the ClassMeasModule base type.
''' </summary>
Public Class Class_3390MendTests

    ''' <summary>Adds one unit of the given type and channel count to the hub, as 008's FormMDI adds an instrument.</summary>
    Private Shared Function AddUnit(ByVal sm As ClassSystemManager, ByVal com As ClassComModule, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ChCount As Integer) As ClassMeasModule
        Dim mm As ClassModuleManager = sm.GetModuleManager
        Dim ids As New List(Of String), names As New List(Of String), units As New List(Of String)
        ' Channel k gets ID CHk, name ck and unit W, so a ChCount of 3 gives CH1, CH2 and CH3.
        For ch As Integer = 1 To ChCount
            ids.Add("CH" & ch) : names.Add("c" & ch) : units.Add("W")
        Next
        ' Channel count and channel list are registered before AddModuleMeas creates the unit, so
        ' the new unit takes ChCount channels.
        sm.SetChCountModel(com.ComID, ModuleID, ChCount)
        sm.SetModuleChannel(New Dictionary(Of String, String), ModuleType.ToString(), ModuleID.ToString(), ids, names, units)
        Return mm.AddModuleMeas(ModuleType, SysDefine.SearchTreeNode(mm.GetRouteTreeNode, com))
    End Function

    <Fact>
    Public Sub SettingsOfFirstUnitAfterSmallerSecondUnit()
        Dim sm As ClassSystemManager = NewMapEditorConfig()
        Dim mm As ClassModuleManager = sm.GetModuleManager
        Dim com As ClassComModule = mm.AddModuleCom(SysDefine.MODULE_HUB, mm.GetRouteTreeNode)
        Dim first As ClassMeasModule = AddUnit(sm, com, SysDefine.MODULE_3390, 1, 3)
        ' The second unit has only one channel, yet the first unit's settings must still hold its
        ' own three.
        AddUnit(sm, com, SysDefine.MODULE_3390, 2, 1)

        ' The record first, then the unit's own settings, one entry per channel.
        Dim settings As List(Of H2300.I2300ClassData) = DirectCast(first, Class_3390).GetListOfModuleSettings()
        ' Index 1 is the Class3390LowPower that follows the record, and its m_range has one slot
        ' per channel.
        Assert.Equal(3, DirectCast(settings(1), _Module_3390.Class3390LowPower).m_range.Length)
        ' Shut down before the configuration folder that NewMapEditorConfig made is deleted.
        sm.ShutDown()
        Directory.Delete(sm.GetConfigurationPath(False), True)
    End Sub

    <Theory>
    <InlineData(SysDefine.MODULE_LR8410)>
    <InlineData(SysDefine.MODULE_MR8875)>
    <InlineData(SysDefine.MODULE_PQ3198)>
    <InlineData(SysDefine.MODULE_3390)>
    Public Sub LowPowerThroughTheBaseTypeHoldsEachChannel(ByVal ModuleType As Integer)
        Dim sm As ClassSystemManager = NewMapEditorConfig()
        Dim mm As ClassModuleManager = sm.GetModuleManager
        Dim com As ClassComModule = mm.AddModuleCom(SysDefine.MODULE_HUB, mm.GetRouteTreeNode)
        ' With three channels, MaxInteg(2) below is the last channel's entry.
        Dim m As ClassMeasModule = AddUnit(sm, com, ModuleType, 1, 3)

        ' As MonitoringLibrary's ClassHelper hands the settings to a plug-in.
        Dim r As H2300.ClassRecord = Nothing, l As Module230x.ClassLowPower = Nothing, ms() As ModuleMeasMember.ClassMeasMemberSetting = Nothing
        m.GetSettings(r, l, ms)
        Assert.Equal(3, l.m_range.Length)
        ' A fresh unit holds 99999 as the last channel's MaxInteg.
        Assert.Equal(99999.0F, l.MaxInteg(2))
        sm.ShutDown()
        Directory.Delete(sm.GetConfigurationPath(False), True)
    End Sub

End Class
