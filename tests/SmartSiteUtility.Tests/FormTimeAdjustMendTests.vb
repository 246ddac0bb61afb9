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
        Main.Make2331Tree()
        Dim sm As ClassSystemManager = Main.System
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
