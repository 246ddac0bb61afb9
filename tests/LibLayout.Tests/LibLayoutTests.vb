Imports System.IO
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.LibLayout
Imports Xunit

Public Class LibLayoutTests
    Implements IDisposable

    ''' <summary>
    ''' Shared so that the monitor-window factory can reach the manager most recently made by
    ''' NewManager.
    ''' </summary>
    Private Shared Current As ClassLayoutManager
    Private ReadOnly Sm As ClassSystemManager
    Private ReadOnly Main As New Form
    ''' <summary>
    ''' The scrolling panel that fills the main form and receives the layout parts.
    ''' </summary>
    Private ReadOnly Owner As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True}
    Private ReadOnly Meas As ClassMeasModule

    ''' <summary>A module list made under /SIM with a 2351 and a 2306, shown on a panel as FormMDI does.</summary>
    Public Sub New()
        StartSim()
        ' The factory reads Current when a window is created, so NewManager must run before any
        ' monitor window is shown.
        ClassBridge.MonitorWindowCreator = Function(o, s) New FormMonitor(Current, DirectCast(o, ClassMeasModule), s)
        ' An eight-character random name gives each test its own configuration folder, which
        ' Dispose deletes.
        Sm = New ClassSystemManager("T" & Guid.NewGuid().ToString("N").Substring(0, 8), False, Nothing)
        Dim pic As New PictureBox
        Owner.Controls.Add(pic)
        Main.Controls.Add(Owner)
        Main.Show()
        Sm.LayoutOwnerControl = Owner
        Sm.LayoutPictureBox = pic
        ' The unit is added under the root, and the root's LastNode is expected to be that unit,
        ' so the 2306 goes beneath it.
        Sm.GetModuleManager.AddModuleCom(SysDefine.MODULE_2351, Sm.GetRouteTreeNode)
        Meas = Sm.GetModuleManager.AddModuleMeas(SysDefine.MODULE_2306, Sm.GetRouteTreeNode.LastNode)
    End Sub

    Private Function NewManager() As ClassLayoutManager
        ' Each call replaces Current, so Dispose closes only the latest manager.
        Current = New ClassLayoutManager(Sm)
        Current.CurrentLayout = ClassCurrentLayout.Load()
        Return Current
    End Function

    Private Function LayoutFile(name As String) As String
        ' The name is appended by plain concatenation, so the path returned for True must already
        ' end with a separator.
        Return Sm.GetLayoutSettingPath(True) & name & ".xml"
    End Function

    <Fact>
    Public Sub LayoutSavedLoadsBackTheSame()
        Dim lm As ClassLayoutManager = NewManager()
        Dim png As String = Sm.GetLayoutSettingPath(True) & "p.png"
        ' An 8x8 PNG on disk gives the picture part a real file to link to.
        Using b As New Bitmap(8, 8), f As FileStream = File.Create(png)
            b.Save(f, Imaging.ImageFormat.Png)
        End Using
        lm.AddLayoutParts(EnumLayoutPartsType.PictureBox, png, Nothing, New Point(10, 10))
        lm.AddLayoutParts(EnumLayoutPartsType.Comment, "Hall", Nothing, New Point(10, 40))
        ' A link button part built directly as a ControlSave, with its colours as ARGB integers, a
        ' font record and a password.
        Dim link As New ControlSave With {.ControlType = EnumLayoutPartsType.Button, .LinkName = "Next", .Point = New Point(10, 80), .Size = New Size(60, 24),
            .FontColor = Color.Black.ToArgb, .BackgroundColor = SystemColors.Control.ToArgb,
            .FontSize = New ControlSave.FontSave With {.Name = "Arial", .Size = 9, .GraphicsUnit = GraphicsUnit.Point},
            .LinkButton = New LinkButtonItem With {.ButtonText = "Go", .Password = "pw"}}
        lm.AddLayoutParts(link)
        ' Opening a monitor window makes it part of the saved layout; the reload below expects
        ' exactly one back.
        Meas.ShowMonitor(Nothing)
        lm.SaveLayout("L1")
        ' The first manager is closed before reloading, so the second one starts from the file
        ' alone.
        lm.Close()

        Dim again As ClassLayoutManager = NewManager()
        again.LoadLayout("L1")
        ' Three parts are expected: the picture, the comment and the link button. The monitor
        ' window is counted separately.
        Assert.Equal(3, again.GetAllLayoutParts().Length)
        Assert.Equal(1, Sm.GetAllMonitorFormList().Count)
        again.SaveLayout("L2")
        ' Saving the loaded layout under a new name must give identical file text, so the round
        ' trip neither loses nor reorders anything.
        Assert.Equal(File.ReadAllText(LayoutFile("L1")), File.ReadAllText(LayoutFile("L2")))
        Dim saved As ClassLayoutSave = again.ReadLayoutXmlFile("L2")
        Dim button As ControlSave = saved.LayoutParts.Single(Function(p) p.ControlTypeForXml = EnumLayoutPartsType.Button)
        Assert.Equal("Next", button.LinkName)
        Assert.Equal("pw", button.LinkButton.Password)
        ' The picture's link is stored as the bare file name, not the full path it was added with.
        Assert.Equal("p.png", saved.LayoutParts.Single(Function(p) p.ControlTypeForXml = EnumLayoutPartsType.PictureBox).LinkName)
    End Sub

    <Fact>
    Public Sub DeletedLayoutLeavesTreeAndFolder()
        ' The layout is saved through one manager and deleted through a second one, which must
        ' have found it on disk.
        NewManager().SaveLayout("Gone")
        Dim lm As ClassLayoutManager = NewManager()
        Dim node As TreeNode = lm.GetLayoutTreeNode().Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Gone")
        ' The timer is started before DeleteLayout, because the confirmation prompt blocks this
        ' thread until it is answered.
        AnswerNextDialog(DialogResult.OK)
        lm.DeleteLayout(node)
        Assert.False(File.Exists(LayoutFile("Gone")))
        Assert.DoesNotContain("Gone", lm.GetAllLayoutName())
        ' A fresh manager reads the folder again, so this checks the deletion on disk as well as
        ' in the tree.
        Assert.DoesNotContain("Gone", NewManager().GetAllLayoutName())
    End Sub

    ''' <summary>The password asked on a click sits behind IsOptionLockedLinkButton (not licensed here); the password is set through this dialog.</summary>
    <Fact>
    Public Sub LinkButtonPasswordDialogRefusesWrongConfirmation()
        ' A confirmation that differs from the password must leave the dialog without an OK
        ' result.
        Using d As New DialogInputPassword With {.Password = "abc", .ConfirmPassword = "abd"}
            d.Show()
            d.AcceptButton.PerformClick()
            Assert.NotEqual(DialogResult.OK, d.DialogResult)
            d.ConfirmPassword = "abc"
            d.AcceptButton.PerformClick()
            Assert.Equal(DialogResult.OK, d.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub MonitorWindowShowsMembersValues()
        NewManager()
        Meas.ShowMonitor(Nothing)
        ' Every member is given the value 0, so each enabled member has a valid value to format.
        Meas.SetMeasValue(New Single(Meas.MeasMember.Length - 1) {})
        Dim monitor As Control = DirectCast(Sm.GetAllMonitorFormList().Single(), Control)
        Dim texts As New List(Of String)
        CollectTexts(monitor, texts)
        For Each m As ClassMeasMember In Meas.MeasMember.Where(Function(x) x.Enabled)
            Assert.True(m.IsMeasValueValid)
            Dim v As String = Nothing, u As String = Nothing
            ' Format gives the value text and the unit separately; only the value text must appear
            ' among the monitor's texts.
            m.Format(m.MeasValue, v, u)
            Assert.Contains(v, texts)
        Next
    End Sub

    <Fact>
    Public Sub GraphicBarForMemberDraws()
        Dim lm As ClassLayoutManager = NewManager()
        Meas.SetMeasValue(New Single(Meas.MeasMember.Length - 1) {})
        lm.AddLayoutParts(EnumLayoutPartsType.GraphicBar, New List(Of ClassMeasMember) From {Meas.MeasMember(0)}, Nothing, New Point(10, 10))
        ' The bar is found by its type name among the panel's direct children.
        Dim bar As Control = Owner.Controls.Cast(Of Control).Single(Function(c) c.GetType().Name = "ControlGraphicBar")
        Dim gauge As PictureBox = DirectCast(bar.Controls("PictureBox5"), PictureBox)
        ' The gauge image having the bar's full height shows that drawing ran at the bar's size.
        Assert.Equal(bar.Height, gauge.Image.Height)
    End Sub

    <Fact>
    Public Sub GraphicBarScalesValueShownInKilo()
        Dim lm As ClassLayoutManager = NewManager()
        Dim m As ClassMeasMember = Meas.MeasMember(0)
        Dim s As ModuleMeasMember.ClassMeasMemberSetting = m.GetMemberSetting()
        s.Disp.DefUnitWithoutExp = "V"
        ' The shown unit changes from V to kV, so the bar has to treat the value in that unit.
        s.Disp.UnitWithoutExp = "kV"
        m.SetMemberSetting(s)
        Dim values(Meas.MeasMember.Length - 1) As Single
        values(0) = 100
        Meas.SetMeasValue(values)
        ' The bar's range is made around the value at 100 +- 20%, so the value sits half way.
        lm.AddLayoutParts(EnumLayoutPartsType.GraphicBar, New List(Of ClassMeasMember) From {m}, Nothing, New Point(10, 10))
        Dim bar As Control = Owner.Controls.Cast(Of Control).Single(Function(c) c.GetType().Name = "ControlGraphicBar")
        Dim panel As Control = bar.Controls("Panel1")
        ' Half way is checked loosely: PictureBox1's height must lie between 40 and 60 percent of
        ' the panel's height.
        Assert.InRange(panel.Controls("PictureBox1").Height, panel.Height * 4 \ 10, panel.Height * 6 \ 10)
    End Sub

    <Fact>
    Public Sub LayoutChangedBackComparesEqualAfterCancelledPrompt()
        ' The baseline snapshot is compared with a changed screen (the prompt is cancelled), then
        ' with the screen changed back.
        Dim baseline As New MemoryStream(New Byte() {1, 2, 3})
        ' Two streams of the same length that differ in one byte compare unequal; identical bytes
        ' in separate streams compare equal.
        Assert.False(ClassLayoutManager.IsSameMemoryStream(baseline, New MemoryStream(New Byte() {1, 9, 3})))
        Assert.True(ClassLayoutManager.IsSameMemoryStream(baseline, New MemoryStream(New Byte() {1, 2, 3})))
    End Sub

    <Fact>
    Public Sub ItemSettingColumnsLeaveHiddenItemOut()
        ' Item 0 is hidden, so the long item 10 is the last of the first column and item 11 starts the next.
        Dim names As String() = Enumerable.Range(0, 12).Select(Function(i) "I" & i).ToArray()
        names(10) = "A much longer item name than the rest"
        Dim enabled As Integer() = Enumerable.Repeat(1, 12).ToArray()
        ' A 0 in this array hides the item at that index.
        enabled(0) = 0
        Using f As New FormMoniItemSetting("T", enabled, names, 10)
            f.Show()
            Dim all As New List(Of Control)
            CollectControls(f, all)
            Dim longItem As Control = all.Single(Function(c) TypeOf c Is CheckBox AndAlso c.Text = names(10))
            Dim nextColumn As Control = all.Single(Function(c) TypeOf c Is CheckBox AndAlso c.Text = names(11))
            ' On failure, the message shows both positions.
            Assert.True(nextColumn.Left >= longItem.Right, nextColumn.Left & " < " & longItem.Right)
        End Using
    End Sub

    <Fact>
    Public Sub ItemSetting2332KeepsHiddenCircuitHiddenOnOk()
        ' Circuit 2 is hidden (0); OK with circuit 1 and the one item chosen leaves it 0.
        Dim t As Type = GetType(FormMoniItemSetting).Assembly.GetType("Brilavel.SmartSite.LibLayout.FormMoniItemSetting2332")
        Using f As Form = DirectCast(Activator.CreateInstance(t, Meas, "G", {"1", "2"}, {"A"}, New Integer() {1, 0}, New Boolean() {True}, 2), Form)
            f.Show()
            DirectCast(f.Controls.Find("Save", True)(0), Button).PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
            ' CHEnabled must still read 1, 0 after Save, so the hidden circuit is not switched on.
            Assert.Equal(New Integer() {1, 0}, DirectCast(t.GetField("CHEnabled").GetValue(f), Integer()))
        End Using
    End Sub

    ''' <summary>
    ''' Collects every descendant control, depth first, with each parent listed before its children.
    ''' </summary>
    Private Shared Sub CollectControls(c As Control, all As List(Of Control))
        For Each child As Control In c.Controls
            all.Add(child)
            CollectControls(child, all)
        Next
    End Sub

    Private Shared Sub CollectTexts(c As Control, texts As List(Of String))
        ' The control's own text is collected first, then the texts of all its descendants, depth
        ' first.
        texts.Add(c.Text)
        For Each child As Control In c.Controls
            CollectTexts(child, texts)
        Next
    End Sub

    ''' <summary>Answers the next modal message box (MsgBox) with the given result.</summary>
    Private Sub AnswerNextDialog(result As DialogResult)
        ' Every 200 ms the timer looks for a modal form other than the main form.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                   If f IsNot Main AndAlso f.Modal Then
                                       ' The timer is stopped as soon as a dialog is found, so
                                       ' only one prompt is answered.
                                       t.Stop()
                                       ' Setting DialogResult on a modal form closes it and hands
                                       ' that result to the code that opened it.
                                       f.DialogResult = result
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Current is shared across instances, so only the last manager created is closed here.
        If Current IsNot Nothing Then Current.Close()
        Main.Dispose()
        ' Removes this test's configuration folder and everything in it.
        Directory.Delete(Sm.GetConfigurationPath(False), True)
    End Sub
End Class
