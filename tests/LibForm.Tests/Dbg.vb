Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibForm
Imports Brilavel.SmartSite.MainObject
Imports Xunit
Public Class Dbg
    <Fact>
    Public Sub D()
        Dim t As New LibFormTests()
        Dim log As New Text.StringBuilder
        AddHandler Application.ThreadException, Sub(s, e) log.AppendLine("TE " & e.Exception.ToString)
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
        Dim mi = GetType(LibFormTests).GetMethod("AddMeas", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Dim com = GetType(LibFormTests).GetField("Com", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
        Dim vcom = GetType(LibFormTests).GetField("VCom", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
        Dim mgr As ClassModuleManager = GetType(LibFormTests).GetField("Manager", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
        Dim clk = GetType(LibFormTests).GetMethod("Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each ty In {0, 1, 2, 3, 4, 15, 14, 5, 13, 10, 11, 12, 7, 16, 102}
            Try
                Dim m As Object
                Dim f As Form
                Select Case ty
                    Case 7 : m = mgr.AddModuleCom(7, mgr.GetRouteTreeNode) : f = New FormCom2351to2353(m, False)
                    Case 16 : m = mgr.AddModuleCom(16, mgr.GetRouteTreeNode) : f = New FormCom2354(m, False)
                    Case 102 : m = mi.Invoke(Nothing, {ty, vcom}) : f = New FormVirtualCalcModule(m, False)
                    Case Else
                        m = mi.Invoke(Nothing, {ty, com})
                        Select Case ty
                            Case 0, 1, 2, 3, 4 : f = New FormMeas230x(m, False)
                            Case 15 : f = New FormMeas2306(m, False)
                            Case 14 : f = New FormMeas2321(m, False)
                            Case 5 : f = New FormMeas2331(m, False)
                            Case 13 : f = New FormMeas2332(m, False)
                            Case 10 : f = New FormMeas2341(m, False)
                            Case 11 : f = New FormMeas2342(m, False)
                            Case Else : f = New FormMeas2343(m, False)
                        End Select
                End Select
                f.Show()
                Application.DoEvents()
                Dim file As String = Nothing
                Dim btn = If(f.Controls.Find("ButOK", True).Length > 0, "ButOK", "ButtonOK")
                Dim t0 = Now
                clk.Invoke(t, {f, btn, 5000})
                log.AppendLine(ty & " " & f.GetType.Name & " visible " & f.Visible & " result " & f.DialogResult.ToString & " msgs " & GetType(LibFormTests).GetField("Messages", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(t) & " " & (Now - t0).TotalSeconds)
                f.Close()
            Catch ex As Exception
                log.AppendLine(ty & " EX " & ex.ToString)
            End Try
        Next
        IO.File.WriteAllText("/tmp/dbg.txt", log.ToString)
    End Sub
End Class
