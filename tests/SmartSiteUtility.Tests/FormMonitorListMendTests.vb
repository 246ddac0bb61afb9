Imports Brilavel.SmartSite.MainObject
Imports Xunit

Partial Public Class MainWindowTests

    ''' <summary>
    ''' Monitor list > List > 2331 on a 2331 under a 2353, then a change of the 2331's setting (as its setting dialog
    ''' saves it): the rebuilt list still shows only the 2331's power row.
    ''' </summary>
    <Fact>
    Public Sub MonitorListKeepsThe2331ViewWhenAModuleSettingChanges()
        Dim Before As String = Main.NewList("L")
        Main.Make2331Tree()
        Dim sm As ClassSystemManager = Main.System
        Try
            Dim m As Class2331 = DirectCast(sm.GetAllMeasModule()(0), Class2331)
            Using f As New FormMonitorList(sm)
                f.Show()
                f.All2331.PerformClick()
                Dim Shown As Func(Of Integer()) = Function() f.DataList.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Visible).Select(Function(r) DirectCast(r.Tag, ClassMeasMember).MeasMemberIndex).ToArray()
                Assert.Equal(Class2331.GetMemberIndex_P(m.Wiring), Shown())

                Dim r2 As H2300.ClassRecord = Nothing, p As Module2331.ClassPower = Nothing, ms As ModuleMeasMember.ClassMeasMemberSetting() = Nothing
                m.GetSetting(r2, p, ms)
                m.SetSetting(r2, p, ms, m.ModuleID)

                Assert.Equal(m.MeasMember.Length, f.DataList.Rows.Count)
                Assert.Equal(Class2331.GetMemberIndex_P(m.Wiring), Shown())
            End Using
        Finally
            Main.RestoreList(Before)
        End Try
    End Sub

End Class
