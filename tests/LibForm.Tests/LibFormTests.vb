Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.LibForm
Imports Brilavel.SmartSite.MainObject
Imports Xunit

''' <summary>
''' A system under /SIM (simulation) with a 2351 LAN unit and the virtual com, built as 008 builds
''' it. Its settings folder (under the test host's folder) is removed afterwards.
''' </summary>
Public Class SimSystem
    Implements IDisposable

    Public ReadOnly System As ClassSystemManager
    Public ReadOnly Manager As ClassModuleManager
    Public ReadOnly Com As ClassComModule
    Public ReadOnly VCom As ClassComModule

    Public Sub New()
        ' Simulation is started before any system manager or module exists.
        StartSim()
        ' A six-character random suffix gives each fixture its own system name, and so its own
        ' configuration folder, which Dispose deletes.
        System = New ClassSystemManager("LibFormTest" & Guid.NewGuid().ToString("N").Substring(0, 6), False, Nothing)
        Manager = System.GetModuleManager
        ' The LAN unit is attached at the root of the route tree. AddMeas later hangs measurement
        ' modules beneath it.
        Com = Manager.AddModuleCom(SysDefine.MODULE_2351LAN, Manager.GetRouteTreeNode)
        VCom = Manager.AddModuleVirtualCom()
    End Sub

    Public Function AddMeas(ByVal Type As Integer, ByVal Parent As ClassComModule) As ClassMeasModule
        ' SearchTreeNode finds the parent unit's node in the route tree, so the new measurement
        ' module is added directly under that unit.
        Return Manager.AddModuleMeas(Type, SysDefine.SearchTreeNode(Manager.GetRouteTreeNode, Parent))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Deletes the configuration folder and everything in it. As an xUnit class fixture, this
        ' object is disposed once, after all tests of the class have run.
        IO.Directory.Delete(System.GetConfigurationPath(False), True)
    End Sub
End Class

''' <summary>
''' The setting dialogs of 007 on modules of the simulated system, opened as 008's
''' SettingFormShower opens them. Message boxes are answered by a timer and counted.
''' </summary>
Public Class LibFormTests
    Implements IClassFixture(Of SimSystem), IDisposable

    Private ReadOnly Sim As SimSystem
    ''' <summary>
    ''' A form that is never shown. It is used only for its window handle and as the registered main
    ''' form, and it is disposed after each test.
    ''' </summary>
    Private MainForm As New Form
    ''' <summary>
    ''' Counts the message boxes the answering timer closed during the last Click. Tests read it
    ''' after the dialog has gone.
    ''' </summary>
    Private Messages As Integer
    ''' <summary>
    ''' Holds the text of each answered message box whose text field could be read.
    ''' </summary>
    Private Texts As New List(Of String)

    Public Sub New(ByVal a_Sim As SimSystem)
        Sim = a_Sim
        ' Replies of a send come back through the main form, on this test's thread.
        Dim h As IntPtr = MainForm.Handle
        ' The handle was read on the line above, so the form's window already exists when the form
        ' is registered. Each test instance registers its own new form.
        ModuleSystem.SetMainFormAndMainThread(MainForm)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        MainForm.Dispose()
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal f As Control, ByVal Name As String) As T
        ' Searches every nested level and takes the first match. If no control has that name, the
        ' index (0) throws.
        Return CType(f.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>Clicks the button and pumps messages until the form closes, a message is answered or the wait runs out.</summary>
    Private Sub Click(ByVal f As Form, ByVal ButtonName As String)
        ' Every 50 ms the timer closes and counts any open message box, so a blocking box cannot
        ' stall the test.
        Dim Answer As New Timer With {.Interval = 50}
        AddHandler Answer.Tick, Sub()
                                    ' The open forms are copied to an array first, because closing
                                    ' a box changes Application.OpenForms while it is being
                                    ' walked.
                                    For Each o As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                        If o.GetType().Name.Contains("MessageBox") Then
                                            Messages += 1
                                            ' Mono's message box keeps its text in this field.
                                            Dim t = o.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                            If t IsNot Nothing Then Texts.Add(CStr(t.GetValue(o)))
                                            o.Close()
                                        End If
                                    Next
                                End Sub
        Answer.Start()
        Find(Of Button)(f, ButtonName).PerformClick()
        Dim Until As Date = Now.AddSeconds(30)
        ' The wait ends at whichever comes first: the dialog hides, a message box has been
        ' answered, or 30 seconds pass.
        Do While Now < Until AndAlso f.Visible AndAlso Messages = 0
            Application.DoEvents()
            ' DoEvents lets the click's work and the timer's ticks run; Sleep keeps the loop from
            ' spinning at full speed.
            Threading.Thread.Sleep(10)
        Loop
        ' Disposing stops the timer, so it cannot answer boxes during a later step.
        Answer.Dispose()
    End Sub

    Private Shared Function Comment230x(ByVal m As Class230x) As String
        Dim r As H2300.ClassRecord = Nothing, l As Module230x.ClassLowPower = Nothing
        Dim s() As ModuleMeasMember.ClassMeasMemberSetting = Nothing
        ' GetSetting fills all three ByRef arguments; only the low-power part is used, because it
        ' carries the comment.
        m.GetSetting(r, l, s)
        Return l.Comment
    End Function

    <Fact>
    Public Sub EveryMeasDialogSendsItsSettingOnOk()
        Dim Errors As New List(Of String)
        Dim OnError As Threading.ThreadExceptionEventHandler = Sub(s, e) Errors.Add(e.Exception.Message)
        ' Exceptions thrown in event handlers during the clicks arrive here instead of failing the
        ' test, so they are collected and checked at the end.
        AddHandler Application.ThreadException, OnError
        ' One dialog for each measurement module type, each on a fresh module under the LAN unit.
        Dim Forms As New List(Of Form) From {
            New FormMeas230x(Sim.AddMeas(SysDefine.MODULE_2301, Sim.Com), False),
            New FormMeas2306(Sim.AddMeas(SysDefine.MODULE_2306, Sim.Com), False),
            New FormMeas2321(Sim.AddMeas(SysDefine.MODULE_2321, Sim.Com), False),
            New FormMeas2331(Sim.AddMeas(SysDefine.MODULE_2331, Sim.Com), False),
            New FormMeas2332(Sim.AddMeas(SysDefine.MODULE_2332, Sim.Com), False),
            New FormMeas2341(Sim.AddMeas(SysDefine.MODULE_2341, Sim.Com), False),
            New FormMeas2342(Sim.AddMeas(SysDefine.MODULE_2342, Sim.Com), False),
            New FormMeas2343(Sim.AddMeas(SysDefine.MODULE_2343, Sim.Com), False)}
        For Each f As Form In Forms
            f.Show()
            ' Both counters are reset for each dialog, because Click stops waiting as soon as one
            ' message has been answered.
            Texts.Clear()
            Messages = 0
            Click(f, "ButOK")
            ' The send under /SIM succeeds; the setting file is written and the result shown.
            Assert.Equal({CommDriver.GetCommStatusMessage(1)}, Texts.ToArray())
            f.Close()
        Next
        RemoveHandler Application.ThreadException, OnError
        ' The handler is removed first, then any exception collected during the loop fails the
        ' test.
        Assert.Empty(Errors)
    End Sub

    <Fact>
    Public Sub Meas230xSavesChangedCommentOnOk()
        Dim m As Class230x = CType(Sim.AddMeas(SysDefine.MODULE_2302, Sim.Com), Class230x)
        Using f As New FormMeas230x(m, False)
            f.Show()
            Find(Of TextBox)(f, "TextComment").Text = "BOILER ROOM"
            ' Under /SIM the send succeeds, the file is saved and the result is shown.
            Click(f, "ButOK")
        End Using
        ' At least one box, the result of the send, is expected.
        Assert.True(Messages >= 1)
        ' Reloading from the file shows that the comment reached the disk, not only the module in
        ' memory.
        Assert.True(m.LoadFile())
        Assert.Equal("BOILER ROOM", Comment230x(m))
    End Sub

    <Fact>
    Public Sub Meas230xRefusesBadCommentAndKeepsSetting()
        Dim m As Class230x = CType(Sim.AddMeas(SysDefine.MODULE_2302, Sim.Com), Class230x)
        Dim Before As String = Comment230x(m)
        Using f As New FormMeas230x(m, False)
            f.Show()
            ' A comma in the comment is expected to be refused. The dialog stays open and exactly
            ' one message is shown.
            Find(Of TextBox)(f, "TextComment").Text = "A,B"
            Click(f, "ButOK")
            Assert.True(f.Visible)
        End Using
        Assert.Equal(1, Messages)
        ' The stored comment must be the same as before the dialog opened.
        Assert.Equal(Before, Comment230x(m))
    End Sub

    <Fact>
    Public Sub Com2354SavesRecordSettingOnOk()
        Dim c As Class2354 = CType(Sim.Manager.AddModuleCom(SysDefine.MODULE_2354, Sim.Manager.GetRouteTreeNode), Class2354)
        ' Picks a rate that differs from the current one (30 if it is 20, otherwise 20), so the
        ' final check proves a real change.
        Dim Rate As Integer = If(c.Get2354RecordSetting().AlarmAreaRate = 20, 30, 20)
        Using f As New FormCom2354(c, False)
            f.Show()
            ' A new unit has no address yet; this machine's is given.
            Find(Of ControlIpAddress)(f, "IpcIpAddress").Init("127.0.0.1")
            Find(Of ControlIpAddress)(f, "IpcSubnet").Init("255.0.0.0")
            Find(Of Control2354Record)(f, "Control2354Record1").AlarmAreaRate = Rate
            Click(f, "ButtonOK")
        End Using
        Assert.Equal(Rate, c.Get2354RecordSetting().AlarmAreaRate)
    End Sub

    <Fact>
    Public Sub Com2354RefusesEmptyIpAddressAndKeepsSetting()
        Dim c As Class2354 = CType(Sim.Manager.AddModuleCom(SysDefine.MODULE_2354, Sim.Manager.GetRouteTreeNode), Class2354)
        ' The address is captured before the dialog opens, to show that a refused OK leaves it as
        ' it was.
        Dim Before As String = c.IpAddress
        Using f As New FormCom2354(c, False)
            f.Show()
            ' An empty address must stop the OK, leaving the dialog open after a single message.
            Find(Of ControlIpAddress)(f, "IpcIpAddress").Init("")
            Click(f, "ButtonOK")
            Assert.True(f.Visible)
        End Using
        Assert.Equal(1, Messages)
        Assert.Equal(Before, c.IpAddress)
    End Sub

    Private Function OpenCalc(ByVal m As ClassVirtualCalcModule, ByVal Expression As String) As FormVirtualCalcModule
        Dim f As New FormVirtualCalcModule(m, False)
        f.Show()
        ' The search starts from CheckUse's parent, so the other two check boxes and the formula
        ' box are taken from that same group.
        Dim ch As Control = f.Controls.Find("CheckUse", True)(0).Parent
        Find(Of CheckBox)(ch, "CheckUse").Checked = True
        Find(Of CheckBox)(ch, "UseAdvancedCalc").Checked = True
        Find(Of TextBox)(ch, "TextBox1").Text = Expression
        Return f
    End Function

    <Fact>
    Public Sub VirtualCalcSavesExpressionOnOk()
        Dim m As ClassVirtualCalcModule = CType(Sim.AddMeas(SysDefine.MODULE_CALC, Sim.VCom), ClassVirtualCalcModule)
        Using f As FormVirtualCalcModule = OpenCalc(m, "(1+2)*3")
            Click(f, "ButOK")
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
        Assert.True(m.LoadFile())
        Dim c As ModuleCALC.ClassSettingCALC = Nothing, s() As ModuleMeasMember.ClassMeasMemberSetting = Nothing
        m.GetSetting(c, s)
        ' Channel 0 gets the expression, and its member setting is enabled because CheckUse was
        ' ticked.
        Assert.Equal("(1+2)*3", c.CH(0).CalcExpression)
        Assert.True(s(0).Enabled)
    End Sub

    <Fact>
    Public Sub VirtualCalcRefusesBrokenFormula()
        Dim m As ClassVirtualCalcModule = CType(Sim.AddMeas(SysDefine.MODULE_CALC, Sim.VCom), ClassVirtualCalcModule)
        ' The missing closing parenthesis makes this formula invalid.
        Using f As FormVirtualCalcModule = OpenCalc(m, "(1+2*3")
            Click(f, "ButOK")
            Assert.True(f.Visible)
        End Using
        Assert.Equal(1, Messages)
        Dim c As ModuleCALC.ClassSettingCALC = Nothing, s() As ModuleMeasMember.ClassMeasMemberSetting = Nothing
        m.GetSetting(c, s)
        ' Nothing was stored: the expression stays empty and the channel stays disabled.
        Assert.True(String.IsNullOrEmpty(c.CH(0).CalcExpression))
        Assert.False(s(0).Enabled)
    End Sub

    ' The 2332 measure tab in the map editor, where the model (standard or leak) can be chosen.
    <Fact>
    Public Sub CtEntryIsEditableAgainAfterLeakClampAndSwitchToStandard()
        Dim m As Class2332 = CType(Sim.AddMeas(SysDefine.MODULE_2332, Sim.Com), Class2332)
        Using f As New FormMeas2332(m, True)
            f.Show()
            Dim Model As ComboBox = Find(Of ComboBox)(f, "ComboModel")
            ' Leak model with clamp 1 at index 2 locks its CT ratio and the scaling buttons.
            Model.SelectedIndex = 1
            Find(Of ComboBox)(f, "ComboClamp1").SelectedIndex = 2
            ' Once the leak model and that clamp are chosen, the CT ratio input must be locked.
            Assert.False(Find(Of NumericUpDown)(f, "NumCT1").Enabled)
            ' Back to the standard model, the CT ratio and scaling are the user's to set.
            Model.SelectedIndex = 0
            ' Both the CT input and the scaling option must be enabled again after switching back.
            Assert.True(Find(Of NumericUpDown)(f, "NumCT1").Enabled)
            Assert.True(Find(Of RadioButton)(f, "RadioDecimal2").Enabled)
        End Using
    End Sub

End Class
