Imports System.IO
Imports Brilavel.SmartSite.MainObject
Imports SmartSiteUtility
Imports Xunit

Partial Public Class MainWindowTests

    ''' <summary>
    ''' The alarm list's file out (FormFileOut, Start) writes its header and one row per alarm of the day, each row
    ''' with the header's columns. The alarm is one of a PC alarm limit, crossed by the logger's readings.
    ''' </summary>
    <Fact>
    Public Sub AlarmFileOutWritesOneRowPerAlarmUnderItsHeader()
        Dim Before As String = Main.NewList("A")
        Main.MakeTree()
        Dim Csv As String = Path.Combine(Path.GetTempPath(), Main.System.GetConfigurationName() & ".csv")
        Try
            Dim am As ClassAlarmManager = Main.System.GetAlarmManager()
            Dim m As ClassMeasModule = Main.System.GetAllMeasModule()(0)
            m.SetPcAlarmHiLoValue(m.MeasMember(0), 1, 1)        ' /SIM swings the value around its limits
            Main.Pump(Function()
                          m.MeasMember(0).SetMeasValue(0, False)
                          Return am.GetAlarmList(Today).Count > 0
                      End Function)
            Using f As New FormFileOut(am, Csv, New Integer() {})
                f.Show()
                Main.Find(Of Button)(f, "ButtonStart").PerformClick()
            End Using
            Dim Lines As String() = File.ReadAllLines(Csv)
            Assert.Equal(am.GetAlarmList(Today).Count + 1, Lines.Length)
            Assert.All(Lines, Sub(l) Assert.Equal(Lines(0).Split(","c).Length, l.Split(","c).Length))
        Finally
            File.Delete(Csv)
            Main.RestoreList(Before)
        End Try
    End Sub

End Class
