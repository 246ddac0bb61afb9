Imports Brilavel.SmartSite.MainObject
Imports Xunit

Partial Public Class MainWindowTests

    ''' <summary>
    ''' Record > Time adjust with the daily schedule off, then Adjust now on a 2353 (the fixture answers Yes and OK):
    ''' once the adjustment has finished the controls are back, but the schedule's times stay disabled.
    ''' </summary>
    <Fact>
    Public Sub TimeAdjustKeepsTheScheduleTimesDisabledAfterAnAdjustmentWhenTheScheduleIsOff()
        Dim Before As String = Main.NewList("A")
        Dim sm As ClassSystemManager = Main.System
        sm.InMapEditor = True
        sm.Close()
        Dim mm As ClassModuleManager = sm.GetModuleManager
        Dim com As ClassComModule = mm.AddModuleCom(SysDefine.MODULE_2353, mm.GetRouteTreeNode)
        mm.AddModuleMeas(SysDefine.MODULE_2331, SysDefine.SearchTreeNode(mm.GetRouteTreeNode, com))
        mm.SaveMapSetting()
        sm.SaveSetting()
        sm.InMapEditor = False
        sm.Open()
        Try
            Using f As New FormTimeAdjust(sm)
                f.Show()
                f.C_Time.Checked = False
                Assert.False(f.Time.Enabled)

                f.Timeajust.PerformClick()
                Dim Started As Boolean = Not f.Timeajust.Enabled
                Main.Pump(Function() f.Timeajust.Enabled)

                Assert.True(Started)
                Assert.True(f.Timeajust.Enabled)
                Assert.False(f.Time.Enabled)
            End Using
        Finally
            Main.RestoreList(Before)
        End Try
    End Sub

End Class
