Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibForm
Imports Brilavel.SmartSite.MainObject
Imports Xunit

' The dialog tests answer every open message box, so they must not run alongside each other.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The virtual calc module's dialog with a measurement item picked from the identifier grid's drop-down.</summary>
Public Class VirtualCalcMemberTests
    Implements IClassFixture(Of SimSystem)

    Private ReadOnly Sim As SimSystem

    Public Sub New(ByVal a_Sim As SimSystem)
        Sim = a_Sim
    End Sub

    ''' <summary>
    ''' Returns the identifier grid. In these tests row 0 is M1, row 1 is M2, and column 1 holds the
    ''' measurement item picked for it.
    ''' </summary>
    Private Shared Function Grid(ByVal f As Form) As DataGridView
        Return CType(f.Controls.Find("DataGridView1", True)(0), DataGridView)
    End Function

    <Fact>
    Public Sub PickedMemberIsSavedAndKeptOnReopen()
        Dim src As ClassMeasModule = Sim.AddMeas(SysDefine.MODULE_2301, Sim.Com)
        Dim m As ClassVirtualCalcModule = CType(Sim.AddMeas(SysDefine.MODULE_CALC, Sim.VCom), ClassVirtualCalcModule)
        Dim Texts As New List(Of String)
        ' This timer closes every message box it finds and keeps its text; the test expects no box
        ' to appear.
        Dim Answer As New Timer With {.Interval = 50}
        AddHandler Answer.Tick, Sub()
                                    For Each o As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name.Contains("MessageBox")).ToArray()
                                        Texts.Add(CStr(o.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(o)))
                                        o.Close()
                                    Next
                                End Sub
        Answer.Start()
        ' Keeps the value picked in the grid, to compare later with what the reopened dialog
        ' shows.
        Dim Picked As Object
        Using f As New FormVirtualCalcModule(m, False)
            f.Show()
            CType(f.Controls.Find("CheckUse", True)(0), CheckBox).Checked = True
            f.Controls.Find("TextBox1", True)(0).Text = "(M1+4)*2"
            ' M1's drop-down: the 2301's first channel picked from the list, then Return.
            Dim g As DataGridView = Grid(f)
            ' Making column 1 of row 0 current and calling BeginEdit creates the drop-down editing
            ' control.
            g.CurrentCell = g.Rows(0).Cells(1)
            g.BeginEdit(True)
            Dim cb As ComboBox = CType(g.EditingControl, ComboBox)
            ' The item is found by its exact full name, as the list shows it.
            cb.SelectedIndex = cb.FindStringExact(src.MeasMember(0).FullName)
            ' Mono's drop-down list commits a click this way.
            GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cb, {EventArgs.Empty})
            ' The combo's value is what the cell stores, and the reopened dialog must show that
            ' same value.
            Picked = cb.SelectedValue
            ' EndEdit writes the combo's value into the cell before OK reads the grid.
            g.EndEdit()
            CType(f.Controls.Find("ButOK", True)(0), Button).PerformClick()
            ' DoEvents gives the timer a chance to record any message box raised by OK.
            Application.DoEvents()
            ' An empty array means OK raised no message box at all.
            Assert.Equal(New String() {}, Texts.ToArray())
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
        Assert.True(m.LoadFile())
        Dim c As ModuleCALC.ClassSettingCALC = Nothing, s() As ModuleMeasMember.ClassMeasMemberSetting = Nothing
        m.GetSetting(c, s)
        Assert.Equal("(M1+4)*2", c.CH(0).CalcExpression)
        ' Entry 0 of channel 0, which belongs to M1, must be the save form of the source's first
        ' measurement item.
        Assert.Equal(SysDefine.MakeMeasMemberSaveLoad(src.MeasMember(0)), c.CH(0).CHSettingCALCModule(0))
        Using f As New FormVirtualCalcModule(m, False)
            f.Show()
            ' The reopened grid must hold the very value that was picked, not merely a matching
            ' name.
            Assert.Equal(Picked, Grid(f).Rows(0).Cells(1).Value)
        End Using
        ' The timer stays running through the reopen, so any box raised there is answered as well.
        Answer.Dispose()
    End Sub

    <Fact>
    Public Sub StoredMemberIsShownByNameOnReopen()
        Dim src As ClassMeasModule = Sim.AddMeas(SysDefine.MODULE_2301, Sim.Com)
        Dim m As ClassVirtualCalcModule = CType(Sim.AddMeas(SysDefine.MODULE_CALC, Sim.VCom), ClassVirtualCalcModule)
        Dim c As ModuleCALC.ClassSettingCALC = Nothing, s() As ModuleMeasMember.ClassMeasMemberSetting = Nothing
        ' The setting is written directly here rather than through the dialog, so this test covers
        ' only how a stored item is shown.
        m.GetSetting(c, s)
        c.CH(0).CHSettingCALCModule.Add(SysDefine.MakeMeasMemberSaveLoad(src.MeasMember(0)))
        c.CH(0).CalcExpression = "(M1+4)*2"
        s(0).Enabled = True
        ' SetSetting stores the edited setting under the module's own ID.
        m.SetSetting(c, s, m.ModuleID)
        Using f As New FormVirtualCalcModule(m, False)
            f.Show()
            Dim g As DataGridView = Grid(f)
            ' FormattedValue is the text the cell displays, so the stored save form must be turned
            ' back into the item's full name.
            Assert.Equal(src.MeasMember(0).FullName, g.Rows(0).Cells(1).FormattedValue)
            ' M1's drop-down opens on that item.
            g.CurrentCell = g.Rows(0).Cells(1)
            g.BeginEdit(True)
            ' The editor's text shows that the drop-down opens with the stored item already
            ' selected.
            Assert.Equal(src.MeasMember(0).FullName, g.EditingControl.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NextRowIsReachedByClickAfterAPick()
        Dim src As ClassMeasModule = Sim.AddMeas(SysDefine.MODULE_2301, Sim.Com)
        Dim m As ClassVirtualCalcModule = CType(Sim.AddMeas(SysDefine.MODULE_CALC, Sim.VCom), ClassVirtualCalcModule)
        Dim NonPublic As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Using f As New FormVirtualCalcModule(m, False)
            f.Show()
            CType(f.Controls.Find("CheckUse", True)(0), CheckBox).Checked = True
            Dim g As DataGridView = Grid(f)
            ' M1 and then M2: a click on the row's cell, then the channel picked from its drop-down.
            For row As Integer = 0 To 1
                ' The click point is 5 pixels in from the left edge and half way down the visible
                ' rectangle of the row's cell.
                Dim r As Rectangle = g.GetCellDisplayRectangle(1, row, False)
                Dim Click As New MouseEventArgs(MouseButtons.Left, 1, r.X + 5, r.Y + r.Height \ 2, 0)
                ' Calling the grid's protected mouse handlers through reflection delivers the
                ' click without the operating system.
                GetType(DataGridView).GetMethod("OnMouseDown", NonPublic).Invoke(g, {Click})
                GetType(DataGridView).GetMethod("OnMouseUp", NonPublic).Invoke(g, {Click})
                ' The click alone must move the current cell to this row, even straight after a
                ' pick was made in the row above.
                Assert.Equal(row, g.CurrentCell.RowIndex)
                g.BeginEdit(True)
                Dim cb As ComboBox = CType(g.EditingControl, ComboBox)
                cb.SelectedIndex = cb.FindStringExact(src.MeasMember(row).FullName)
                ' The pick is committed in the same way as a real selection from the list.
                GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", NonPublic).Invoke(cb, {EventArgs.Empty})
            Next
            ' Both rows must keep their own picks once the second row has been edited.
            Assert.Equal(src.MeasMember(0).FullName, g.Rows(0).Cells(1).FormattedValue)
            Assert.Equal(src.MeasMember(1).FullName, g.Rows(1).Cells(1).FormattedValue)
        End Using
    End Sub

End Class
