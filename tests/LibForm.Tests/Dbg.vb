Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibForm
Imports Brilavel.SmartSite.MainObject
Imports Xunit
Public Class Dbg
    <Fact>
    Public Sub D()
        Dim t As New LibFormTests()
        Dim mi = GetType(LibFormTests).GetMethod("AddMeas", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Dim m As Class230x = CType(mi.Invoke(Nothing, {SysDefine.MODULE_2302, GetType(LibFormTests).GetField("Com", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)}), Class230x)
        Dim log As New Text.StringBuilder
        log.AppendLine("need send " & m.IsNeedSendSetting)
        AddHandler m.SendSettingCompleted, Sub(s, st) log.AppendLine("completed " & st & " thread " & Threading.Thread.CurrentThread.ManagedThreadId)
        Try
            GetType(ClassMeasModule).GetMethod("ThreadSendSetting", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(m, Nothing)
            log.AppendLine("sync done")
        Catch ex As Exception
            log.AppendLine("sync EX " & ex.ToString)
        End Try
        IO.File.WriteAllText("/tmp/dbg.txt", log.ToString)
        Dim f As New FormMeas230x(m, False)
        f.Show()
        Dim ok As Button = CType(f.Controls.Find("ButOK", True)(0), Button)
        log.AppendLine("ok enabled " & ok.Enabled & " visible " & ok.Visible & " test thread " & Threading.Thread.CurrentThread.ManagedThreadId)
        CType(f.Controls.Find("TextComment", True)(0), TextBox).Text = "BOILER ROOM"
        ok.PerformClick()
        Dim Until As Date = Now.AddMilliseconds(3000)
        Do While Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
            For Each o As Form In Application.OpenForms
                If o IsNot f Then log.AppendLine("open " & o.GetType.FullName & " " & o.Text) : o.Close() : Exit For
            Next
        Loop
        log.AppendLine("visible " & f.Visible & " enabled " & ok.Enabled)
        IO.File.WriteAllText("/tmp/dbg.txt", log.ToString)
    End Sub
End Class
