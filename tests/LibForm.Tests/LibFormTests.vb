Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.LibForm
Imports Brilavel.SmartSite.MainObject
Imports Xunit

''' <summary>
''' The setting dialogs of 007 on modules made under /SIM (simulation), as 008's SettingFormShower
''' opens them. Message boxes are answered by a timer and counted.
''' </summary>
Public Class LibFormTests
    Implements IDisposable

    Private Shared ReadOnly Lock As New Object
    Private Shared Manager As ClassModuleManager
    Private Shared Com As ClassComModule
    Private Shared VCom As ClassComModule
    Private MainForm As New Form
    Private Messages As Integer

    Public Sub New()
        SyncLock Lock
            If Manager Is Nothing Then
                ModuleSystem.SetSIMULATION(True)
                ModuleAppSetting.InitSSUSetting()
                ClassLogEx.LogStart()
                ' The two creators 008's SysMain registers.
                ClassBridge.ComModuleCreator = Function(m, t, id, f) If(t = SysDefine.MODULE_2354, CObj(New Class2354(CType(m, ClassModuleManager), t, id)),
                                                   If(t = SysDefine.MODULE_VCOM, New ClassVirtualComModule(CType(m, ClassModuleManager), t, SysDefine.MODULE_VCOM_COMID),
                                                      CObj(New Class235x(CType(m, ClassModuleManager), t, id))))
                ClassBridge.MeasModuleCreator = Function(m, t, id, c, f) ModuleHelper.CreateMeasModule(CType(c, ClassComModule), CType(m, ClassModuleManager), t, id, f)
                Manager = New ClassSystemManager("LibFormTest" & Guid.NewGuid().ToString("N").Substring(0, 6), False, Nothing).GetModuleManager
                Com = Manager.AddModuleCom(SysDefine.MODULE_2351LAN, Manager.GetRouteTreeNode)
                VCom = Manager.AddModuleVirtualCom()
            End If
        End SyncLock
        ' Replies of a send come back through the main form, on this test's thread.
        Dim h As IntPtr = MainForm.Handle
        ModuleSystem.SetMainFormAndMainThread(MainForm)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        MainForm.Dispose()
    End Sub

    Private Shared Function AddMeas(ByVal Type As Integer, ByVal Parent As ClassComModule) As ClassMeasModule
        Return Manager.AddModuleMeas(Type, SysDefine.SearchTreeNode(Manager.GetRouteTreeNode, Parent))
    End Function

    Private Shared Function Find(Of T As Control)(ByVal f As Control, ByVal Name As String) As T
        Return CType(f.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>Clicks the button and pumps messages until the form closes or the wait runs out.</summary>
    Private Sub Click(ByVal f As Form, ByVal ButtonName As String, Optional ByVal WaitMs As Integer = 5000)
        Dim Answer As New Timer With {.Interval = 50}
        AddHandler Answer.Tick, Sub()
                                    For Each o As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                        If o.GetType().Name.Contains("MessageBox") Then
                                            Messages += 1
                                            o.Close()
                                        End If
                                    Next
                                End Sub
        Answer.Start()
        Find(Of Button)(f, ButtonName).PerformClick()
        Dim Until As Date = Now.AddMilliseconds(WaitMs)
        Do While Now < Until AndAlso f.Visible AndAlso Messages = 0
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Answer.Dispose()
    End Sub

    Private Shared Function Comment230x(ByVal m As Class230x) As String
        Dim r As H2300.ClassRecord = Nothing, l As Module230x.ClassLowPower = Nothing
        Dim s() As ModuleMeasMember.ClassMeasMemberSetting = Nothing
        m.GetSetting(r, l, s)
        Return l.Comment
    End Function

    <Fact>
    Public Sub EveryDialogOpensOnItsModuleType()
        Dim Forms As New List(Of Form) From {
            New FormMeas230x(AddMeas(SysDefine.MODULE_2301, Com), False),
            New FormMeas2306(AddMeas(SysDefine.MODULE_2306, Com), False),
            New FormMeas2321(AddMeas(SysDefine.MODULE_2321, Com), False),
            New FormMeas2331(AddMeas(SysDefine.MODULE_2331, Com), False),
            New FormMeas2332(AddMeas(SysDefine.MODULE_2332, Com), False),
            New FormMeas2341(AddMeas(SysDefine.MODULE_2341, Com), False),
            New FormMeas2342(AddMeas(SysDefine.MODULE_2342, Com), False),
            New FormMeas2343(AddMeas(SysDefine.MODULE_2343, Com), False),
            New FormCom2351to2353(Com, False)}
        For Each f As Form In Forms
            f.Show()
            Application.DoEvents()
            Assert.True(f.Visible, f.GetType().Name)
            f.Close()
        Next
    End Sub

    <Fact>
    Public Sub Meas230xSavesChangedCommentOnOk()
        Dim m As Class230x = CType(AddMeas(SysDefine.MODULE_2302, Com), Class230x)
        Using f As New FormMeas230x(m, False)
            f.Show()
            Find(Of TextBox)(f, "TextComment").Text = "BOILER ROOM"
            ' Under /SIM the send succeeds, the file is saved and the result is shown.
            Click(f, "ButOK")
        End Using
        Assert.True(Messages >= 1)
        Assert.True(m.LoadFile())
        Assert.Equal("BOILER ROOM", Comment230x(m))
    End Sub

    <Fact>
    Public Sub Meas230xRefusesBadCommentAndKeepsSetting()
        Dim m As Class230x = CType(AddMeas(SysDefine.MODULE_2302, Com), Class230x)
        Dim Before As String = Comment230x(m)
        Using f As New FormMeas230x(m, False)
            f.Show()
            Find(Of TextBox)(f, "TextComment").Text = "A,B"
            Click(f, "ButOK")
            Assert.True(f.Visible)
        End Using
        Assert.Equal(1, Messages)
        Assert.Equal(Before, Comment230x(m))
    End Sub

    <Fact>
    Public Sub Com2354SavesRecordSettingOnOk()
        Dim c As Class2354 = CType(Manager.AddModuleCom(SysDefine.MODULE_2354, Manager.GetRouteTreeNode), Class2354)
        Dim Rate As Integer = If(c.Get2354RecordSetting().AlarmAreaRate = 20, 30, 20)
        Using f As New FormCom2354(c, False)
            f.Show()
            Find(Of Control2354Record)(f, "Control2354Record1").AlarmAreaRate = Rate
            Click(f, "ButtonOK")
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
        Assert.Equal(Rate, c.Get2354RecordSetting().AlarmAreaRate)
    End Sub

    <Fact>
    Public Sub Com2354RefusesEmptyIpAddressAndKeepsSetting()
        Dim c As Class2354 = CType(Manager.AddModuleCom(SysDefine.MODULE_2354, Manager.GetRouteTreeNode), Class2354)
        Dim Before As String = c.IpAddress
        Using f As New FormCom2354(c, False)
            f.Show()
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
        Dim ch As Control = f.Controls.Find("CheckUse", True)(0).Parent
        Find(Of CheckBox)(ch, "CheckUse").Checked = True
        Find(Of CheckBox)(ch, "UseAdvancedCalc").Checked = True
        Find(Of TextBox)(ch, "TextBox1").Text = Expression
        Return f
    End Function

    <Fact>
    Public Sub VirtualCalcSavesExpressionOnOk()
        Dim m As ClassVirtualCalcModule = CType(AddMeas(SysDefine.MODULE_CALC, VCom), ClassVirtualCalcModule)
        Using f As FormVirtualCalcModule = OpenCalc(m, "(1+2)*3")
            Click(f, "ButOK")
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
        Assert.True(m.LoadFile())
        Dim c As ModuleCALC.ClassSettingCALC = Nothing, s() As ModuleMeasMember.ClassMeasMemberSetting = Nothing
        m.GetSetting(c, s)
        Assert.Equal("(1+2)*3", c.CH(0).CalcExpression)
        Assert.True(s(0).Enabled)
    End Sub

    <Fact>
    Public Sub VirtualCalcRefusesBrokenFormula()
        Dim m As ClassVirtualCalcModule = CType(AddMeas(SysDefine.MODULE_CALC, VCom), ClassVirtualCalcModule)
        Using f As FormVirtualCalcModule = OpenCalc(m, "(1+2*3")
            Click(f, "ButOK")
            Assert.True(f.Visible)
        End Using
        Assert.Equal(1, Messages)
        Dim c As ModuleCALC.ClassSettingCALC = Nothing, s() As ModuleMeasMember.ClassMeasMemberSetting = Nothing
        m.GetSetting(c, s)
        Assert.True(String.IsNullOrEmpty(c.CH(0).CalcExpression))
        Assert.False(s(0).Enabled)
    End Sub

End Class
