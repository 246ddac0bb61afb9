Imports System.IO
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.MainObject
Imports Xunit

''' <summary>DebugValue.csv beside the program (the test host) gives the simulated values of ComID 1, module 1.</summary>
Public Class DebugValueFile
    Implements IDisposable
    Public ReadOnly Path As String = IO.Path.Combine(Application.StartupPath, "DebugValue.csv")
    Public Sub New()
        File.WriteAllLines(Path, {"1,1,1,5,5", "1,1,2,10,20,R"})
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(Path)
    End Sub
End Class

''' <summary>A module tree made under /SIM the way 008 makes it, and what runs on it.</summary>
Public Class SimTreeTests
    Implements IClassFixture(Of DebugValueFile)

    ''' <summary>A new configuration under /SIM holding one 3-channel logger (ComID 1, module 1), saved as the map editor does.</summary>
    Private Shared Function MakeTree() As ClassSystemManager
        Dim sm As ClassSystemManager = NewMapEditorConfig()
        Dim mm As ClassModuleManager = sm.GetModuleManager
        ' As 008's FormMDI adds an instrument: channel count and channel list first, then a hub and its module.
        sm.SetChCountModel(1, 1, 3)
        sm.SetModuleChannel(New Dictionary(Of String, String), "LR8450", "123", New List(Of String) From {"CH1", "CH2", "CH3"},
                            New List(Of String) From {"a", "b", "c"}, New List(Of String) From {"V", "V", "V"})
        Dim com As ClassComModule = mm.AddModuleCom(SysDefine.MODULE_HUB, mm.GetRouteTreeNode)
        mm.AddModuleMeas(SysDefine.MODULE_LR8400, SysDefine.SearchTreeNode(mm.GetRouteTreeNode, com))
        Assert.Empty(mm.CheckMapSetting())
        mm.SaveMapSetting()
        sm.SaveSetting()
        sm.InMapEditor = False
        sm.Open()
        Return sm
    End Function

    ''' <summary>One reading per channel, each with the SI prefix si, as 008 hands the instruments' readings to each com module.</summary>
    Private Shared Sub MonitorPass(ByVal sm As ClassSystemManager, Optional ByVal si As String = "")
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

    ''' <summary>Runs work with a main form set on this thread, as 008's FormMDI sets it for ExecMainThread.</summary>
    Private Shared Sub OnMainForm(ByVal work As Action)
        Using f As New Form()
            Dim h As IntPtr = f.Handle
            ModuleSystem.SetMainFormAndMainThread(f)
            Try
                work()
            Finally
                ModuleSystem.SetMainFormAndMainThread(Nothing)
            End Try
        End Using
    End Sub

    ''' <summary>Runs the message loop until done is set or 30 s pass.</summary>
    Private Shared Sub Pump(ByVal done As Threading.WaitHandle)
        Dim t As Date = Now.AddSeconds(30)
        Do Until done.WaitOne(10) OrElse Now > t
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>Edits one channel's setting through its module, as the setting form does.</summary>
    Private Shared Sub EditChannel(ByVal sm As ClassSystemManager, ByVal ch As Integer, ByVal edit As Action(Of ModuleMeasMember.ClassMeasMemberSetting))
        Dim lr As Class_LR8400 = DirectCast(sm.GetAllMeasModule()(0), Class_LR8400)
        Dim r As H2300.ClassRecord = Nothing, l As Module230x.ClassLowPower = Nothing, m As ModuleMeasMember.ClassMeasMemberSetting() = Nothing
        lr.GetSetting(r, l, m)
        edit(m(ch))
        lr.SetSetting(r, l, m, lr.ModuleID)
    End Sub

    <Fact>
    Public Sub ModuleTreeSavedAndLoaded()
        Dim sm As ClassSystemManager = MakeTree()
        EditChannel(sm, 1, Sub(s) s.Comment = "pump")
        sm.GetModuleManager.SaveMapSetting()

        Dim again As New ClassSystemManager(sm.GetConfigurationName(), True, Nothing)
        Dim mods As ClassMeasModule() = again.GetAllMeasModule()
        Assert.Single(mods)
        Assert.Equal(SysDefine.MODULE_LR8400, mods(0).ModuleType)
        Assert.Equal(1, mods(0).ComID)
        Assert.Equal(3, mods(0).MeasMember.Length)
        Assert.Equal("pump", mods(0).MeasMember(1).GetMemberSetting().Comment)
        again.ShutDown()
        sm.ShutDown()
        Directory.Delete(sm.GetConfigurationPath(False), True)
    End Sub

    <Fact>
    Public Sub MonitorSetsSimulatedValues()
        Dim sm As ClassSystemManager = MakeTree()
        Assert.True(sm.StartMonitor())
        MonitorPass(sm)
        Dim members As ClassMeasMember() = sm.GetAllMeasMember()
        Assert.Equal(5.0F, members(0).MeasValue)                 ' 1,1,1,5,5: lower = upper
        Assert.InRange(members(1).MeasValue, 10.0F, 20.0F)      ' 1,1,2,10,20,R: random between the limits
        Assert.InRange(members(2).MeasValue, 100.0F, 300.0F)    ' no line, no alarm: 100 to 300
        sm.StopMonitor()
        Assert.False(sm.IsMonitoring())
        sm.ShutDown()
        Directory.Delete(sm.GetConfigurationPath(False), True)
    End Sub

    <Fact>
    Public Sub AlarmPastLimitLandsInAlarmLog()
        Dim sm As ClassSystemManager = MakeTree()
        EditChannel(sm, 0, Sub(s)
                               s.Alarm.Enabled = True
                               s.Alarm.HiValue = 3
                               s.Alarm.LoValue = 0
                               s.Alarm.FilterWidth = 0
                           End Sub)
        Dim m As ClassMeasMember = sm.GetAllMeasMember()(0)
        sm.StartMonitor()
        Threading.Thread.Sleep(1100)                            ' the filter counts whole seconds from the start
        MonitorPass(sm)                                         ' 5 (4 to 6 with the alarm on) is past 3
        Assert.True(m.IsAlarm)
        sm.StopMonitor()
        sm.ShutDown()                                           ' writes the alarm log out

        Dim again As New ClassSystemManager(sm.GetConfigurationName(), True, Nothing)
        Dim logged As List(Of ClassAlarmData) = again.GetAlarmManager().GetAlarmList(Date.Today)
        Dim a As ClassAlarmData = Assert.Single(logged)
        Assert.Equal(0, a.MemberIndex)
        Assert.Equal(3.0F, a.HiValue)
        Assert.True(a.Value > 3.0F)
        again.ShutDown()
        Directory.Delete(sm.GetConfigurationPath(False), True)
    End Sub

    <Fact>
    Public Sub RecordStartedAndCollectedUnderSim()
        Dim sm As ClassSystemManager = MakeTree()
        Dim rm As ClassRecordManager = sm.GetRecordManager()
        Dim done As New Threading.ManualResetEvent(False)
        Dim started As Boolean
        AddHandler rm.RecordStartStopCompleted, Sub(r, ok)
                                                    started = ok
                                                    done.Set()
                                                End Sub
        Dim s As ClassRecordSetting = rm.GetSetting()
        s.Setting.ProjectPath = sm.GetConfigurationPath(False)
        s.Setting.ProjectName = "Rec"
        ' Started on the main form's thread, as from FormMDI: the lines report back on it once the start returns.
        OnMainForm(Sub()
                       Assert.True(rm.RecordStart(s))
                       Pump(done)
                   End Sub)
        Assert.True(done.WaitOne(0))
        Assert.True(started)
        Assert.True(rm.IsRecording())
        Assert.True(File.Exists(rm.HrpFile))                    ' the record's .hrp names the logger
        Assert.False(rm.DataCollect())                          ' /SIM: no device to collect from
        Assert.True(rm.IsRecording())
        sm.ShutDown()
        Directory.Delete(sm.GetConfigurationPath(False), True)
    End Sub

    <Fact>
    Public Sub CalcModuleComputesFormulaOfTwoChannels()
        Dim sm As ClassSystemManager = MakeTree()
        Dim src As ClassMeasMember() = sm.GetAllMeasMember()
        ' As 008's tree view adds a calculation: the virtual com, then the calc module under it.
        sm.InMapEditor = True
        sm.Close()
        Dim mm As ClassModuleManager = sm.GetModuleManager
        Dim vcom As ClassComModule = mm.AddModuleVirtualCom()
        Dim calc As ClassVirtualCalcModule = DirectCast(mm.AddModuleMeas(SysDefine.MODULE_CALC, SysDefine.SearchTreeNode(mm.GetRouteTreeNode, vcom)), ClassVirtualCalcModule)
        Dim c As ModuleCALC.ClassSettingCALC = Nothing, ms As ModuleMeasMember.ClassMeasMemberSetting() = Nothing
        calc.GetSetting(c, ms)
        c.CH(0).CHSettingCALCModule.Add(SysDefine.MakeMeasMemberSaveLoad(src(0)))
        c.CH(0).CHSettingCALCModule.Add(SysDefine.MakeMeasMemberSaveLoad(src(1)))
        c.CH(0).UseAdvancedCalc = True
        c.CH(0).CalcExpression = "(M1+M2)*2-ABS(M1)"
        ms(0).Enabled = True
        calc.SetSetting(c, ms, calc.ModuleID)
        mm.SaveMapSetting()
        sm.InMapEditor = False
        sm.Open()

        MonitorPass(sm)
        Dim hub As ClassComModule = sm.GetComModule(1)
        Dim done As New Threading.ManualResetEvent(False)
        AddHandler hub.MonitorCompleted, Sub(x) done.Set()
        ' One monitor round of the source line; the driver answers on the main form's thread, as under FormMDI.
        OnMainForm(Sub()
                       hub.OpenMonitorFunction(Sub(x, st, r)
                                               End Sub)
                       hub.SendMonitor()
                       Pump(done)
                       hub.CloseMonitorFunction()
                   End Sub)
        Assert.True(done.WaitOne(0))
        Dim m1 As Single = sm.GetAllMeasMember()(0).MeasValue, m2 As Single = sm.GetAllMeasMember()(1).MeasValue
        Dim result As ClassMeasMember = sm.GetAllMeasModule().OfType(Of ClassVirtualCalcModule)().Single().MeasMember(0)
        Assert.Equal((m1 + m2) * 2 - Math.Abs(m1), result.MeasValue, 3)
        sm.ShutDown()
        Directory.Delete(sm.GetConfigurationPath(False), True)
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
