Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibForm
Imports Brilavel.SmartSite.MainObject
Imports Xunit
Public Class Dbg
    Implements IClassFixture(Of SimSystem)
    Private Sim As SimSystem
    Sub New(s As SimSystem)
        Sim = s
    End Sub
    Sub Snap(f As Form, name As String)
        Application.DoEvents()
        Using b As New Bitmap(f.Width, f.Height)
            f.DrawToBitmap(b, New Rectangle(0, 0, f.Width, f.Height))
            b.Save("/tmp/" & name & ".png")
        End Using
    End Sub
    <Fact>
    Public Sub D()
        Dim f As FormBaseMeas2 = New FormMeas2341(Sim.AddMeas(10, Sim.Com), False)
        f.Show() : Snap(f, "f2341")
        Dim tab = CType(f.Controls.Find("TabSet", True)(0), TabControl)
        f.Close()
        f = New FormMeas2306(Sim.AddMeas(15, Sim.Com), False)
        f.Show() : Snap(f, "f2306")
        tab = CType(f.Controls.Find("TabSet", True)(0), TabControl)
        tab.SelectedTab = CType(f.Controls.Find("TabCH", True)(0), TabPage)
        Snap(f, "f2306ch")
        f.Close()
        Dim d As New DialogIntegMonitor(Sim.AddMeas(3, Sim.Com), {New ModuleMeasMember.ClassMeasMemberSetting()}, 2, False, {100.0F, 200.0F}, Now)
        d.Show() : Snap(d, "integ")
        d.Close()
        Dim v As New FormVirtualCalcModule(Sim.AddMeas(102, Sim.VCom), False)
        v.Show() : Snap(v, "vcalc")
        v.Close()
    End Sub
End Class
