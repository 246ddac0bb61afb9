Imports Brilavel.SmartSite.MainObject
Imports Xunit

Partial Public Class MainWindowTests

    ''' <summary>
    ''' Monitor > Start on a list of the main program's own modules only (a 2301 under a 2351LAN and a calc module of
    ''' its first channel): the start dialog lets the start go on, and the monitoring gives the 2301 its simulated
    ''' readings and the calc module its formula's value. The start dialog and the stop question are answered OK
    ''' (Cancel if OK stays disabled).
    ''' </summary>
    <Fact>
    Public Sub MonitoringStartsOnAListWithoutLanInstruments()
        Dim Before As String = Main.NewList("N")
        Dim sm As ClassSystemManager = Main.System
        sm.InMapEditor = True
        sm.Close()
        Dim mm As ClassModuleManager = sm.GetModuleManager
        Dim com As ClassComModule = mm.AddModuleCom(SysDefine.MODULE_2351LAN, mm.GetRouteTreeNode)
        Dim src As ClassMeasModule = mm.AddModuleMeas(SysDefine.MODULE_2301, SysDefine.SearchTreeNode(mm.GetRouteTreeNode, com))
        Dim vcom As ClassComModule = mm.AddModuleVirtualCom()
        Dim calc As ClassVirtualCalcModule = DirectCast(mm.AddModuleMeas(SysDefine.MODULE_CALC, SysDefine.SearchTreeNode(mm.GetRouteTreeNode, vcom)), ClassVirtualCalcModule)
        Dim c As ModuleCALC.ClassSettingCALC = Nothing, ms As ModuleMeasMember.ClassMeasMemberSetting() = Nothing
        calc.GetSetting(c, ms)
        c.CH(0).CHSettingCALCModule.Add(SysDefine.MakeMeasMemberSaveLoad(src.MeasMember(0)))
        c.CH(0).UseAdvancedCalc = True
        c.CH(0).CalcExpression = "(M1+4)*2"
        ms(0).Enabled = True
        calc.SetSetting(c, ms, calc.ModuleID)
        mm.SaveMapSetting()
        sm.SaveSetting()
        sm.InMapEditor = False
        Main.Form.ChangeModuleList(sm.GetConfigurationName())      ' the list loaded from its files, as at a start
        Main.Pump(Function() Main.System IsNot Nothing AndAlso Main.System IsNot sm)
        sm = Main.System

        Dim Answer As Timer = Main.AnswerMonitorDialogs()
        Main.Menu("MenuMonitorStart").PerformClick()
        Dim M1 As ClassMeasMember = sm.GetAllMeasModule().First(Function(m) m.ModuleType = SysDefine.MODULE_2301).MeasMember(0)
        Dim Result As ClassMeasMember = sm.GetAllMeasModule().OfType(Of ClassVirtualCalcModule)().Single().MeasMember(0)
        Main.Pump(Function() Result.IsMeasValueValid())
        Dim Monitoring As Boolean = sm.IsMonitoring()
        Dim m1Value As Single = M1.MeasValue, ResultValue As Single = Result.MeasValue
        Main.Menu("MenuMonitorStart").PerformClick()
        Answer.Dispose()
        Try
            Assert.True(Monitoring)
            Assert.False(sm.IsMonitoring())
            Assert.True(ClassMeasMember.IsMeasValueValid(m1Value))   ' the 2301's simulated reading
            Assert.Equal((m1Value + 4) * 2, ResultValue, 3)
        Finally
            Main.RestoreList(Before)
        End Try
    End Sub

End Class
