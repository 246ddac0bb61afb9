Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibForm
Imports Brilavel.SmartSite.MainObject
Imports Xunit

''' <summary>
''' The 2332 measure tab in the map editor, where the model (standard or leak) can be chosen.
''' </summary>
Public Class Control2332MeasTabMendTests
    Implements IClassFixture(Of SimSystem)

    Private ReadOnly Sim As SimSystem

    Public Sub New(ByVal a_Sim As SimSystem)
        Sim = a_Sim
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal f As Control, ByVal Name As String) As T
        Return CType(f.Controls.Find(Name, True)(0), T)
    End Function

    <Fact>
    Public Sub CtEntryIsEditableAgainAfterLeakClampAndSwitchToStandard()
        Dim m As Class2332 = CType(Sim.AddMeas(SysDefine.MODULE_2332, Sim.Com), Class2332)
        Using f As New FormMeas2332(m, True)
            f.Show()
            Dim Model As ComboBox = Find(Of ComboBox)(f, "ComboModel")
            ' Leak model with clamp 1 at index 2 locks its CT ratio and the scaling buttons.
            Model.SelectedIndex = 1
            Find(Of ComboBox)(f, "ComboClamp1").SelectedIndex = 2
            Assert.False(Find(Of NumericUpDown)(f, "NumCT1").Enabled)
            ' Back to the standard model, the CT ratio and scaling are the user's to set.
            Model.SelectedIndex = 0
            Assert.True(Find(Of NumericUpDown)(f, "NumCT1").Enabled)
            Assert.True(Find(Of RadioButton)(f, "RadioDecimal2").Enabled)
        End Using
    End Sub

End Class
