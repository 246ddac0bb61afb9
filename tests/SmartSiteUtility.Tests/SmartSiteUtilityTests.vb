Imports System.IO
Imports System.Reflection
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.MainObject
Imports MonitoringLibrary.XViews
Imports SmartSiteUtility
Imports Xunit

''' <summary>
''' What SysMain.Main does before its message loop (/SIM, settings, the module creators it hands to
''' ClassBridge, the default admin user), then the main window on a module list of its own.
''' Message boxes and input boxes are answered by a timer: Yes/OK, and the queued text in an input box.
''' </summary>
Public Class MainWindow
    Implements IDisposable

    ''' <summary>
    ''' The main window. The constructor registers it with ModuleSystem and writes it into SysMain's
    ''' private static FormMain field, so code that reaches the window through either of them gets
    ''' this instance.
    ''' </summary>
    Public ReadOnly Form As FormMDI
    ''' <summary>
    ''' Read once the window is up. The first test looks for DEFAULT_LAYOUT_TEMPLATE.xml by
    ''' appending that name directly to this path.
    ''' </summary>
    Public ReadOnly FirstLayouts As String
    ''' <summary>
    ''' Folder of the list the window opened on, whose name is set in the constructor. Dispose
    ''' deletes it.
    ''' </summary>
    Private ReadOnly FirstList As String
    ''' <summary>
    ''' Texts for input boxes, taken in order by AnswerDialogs. A text must be queued before the
    ''' click that opens its box, and one text is used up per box.
    ''' </summary>
    Public ReadOnly Answers As New Queue(Of String)
    ''' <summary>
    ''' Texts of message boxes the timer has answered. Tests clear this list before a click and pump
    ''' until it grows.
    ''' </summary>
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Answer As New Timer With {.Interval = 50}

    ''' <summary>
    ''' Runs the startup steps in the order SysMain.Main runs them. Simulation and settings come
    ''' first, then the log and the module creators. Only after that is FormMDI built, because its
    ''' load already creates module lists.
    ''' </summary>
    Public Sub New()
        ModuleSystem.SetApplicationName("SmartSiteUtility")
        ModuleSystem.SetSIMULATION(True)
        ModuleAppSetting.InitSSUSetting()
        ClassLogEx.LogStart()
        ' SysMain's creators and field are private, so they are reached through reflection on the
        ' type found in FormMDI's assembly.
        Dim Main As Type = GetType(FormMDI).Assembly.GetType("SmartSiteUtility.SysMain")
        ' CreateDelegate binds SysMain's own private static method to ClassBridge's delegate type.
        ' It throws if the method's signature does not match that delegate.
        ClassBridge.ComModuleCreator = CType([Delegate].CreateDelegate(GetType(ClassBridge.DelegateComModuleCreator), Main.GetMethod("ComModuleCreator", BindingFlags.NonPublic Or BindingFlags.Static)), ClassBridge.DelegateComModuleCreator)
        ClassBridge.MeasModuleCreator = CType([Delegate].CreateDelegate(GetType(ClassBridge.DelegateMeasModuleCreator), Main.GetMethod("MeasModuleCreator", BindingFlags.NonPublic Or BindingFlags.Static)), ClassBridge.DelegateMeasModuleCreator)
        ClassLoginUser.SetCurrentLoginUser(ClassLoginUser.DefaultAdminUser)
        ' A fresh name made of "T" and 8 hex digits, so the window opens on a new, empty list
        ' instead of one left over from a run.
        ModuleAppSetting.SetLastModuleListName("T" & Guid.NewGuid().ToString("N").Substring(0, 8))
        ' The answering timer starts before the form exists, so message or input boxes shown while
        ' the window loads are still answered.
        AddHandler Answer.Tick, AddressOf AnswerDialogs
        Answer.Start()
        Form = New FormMDI()
        Form.IsMdiContainer = True
        ModuleSystem.SetMainFormAndMainThread(Form)
        Main.GetField("FormMain", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Form)
        Form.Show()
        ' Waits for the module list (one MDI child) and the three owned lists. After 30 s Pump
        ' returns even if they never appear.
        Pump(Function() Form.MdiChildren.Length >= 1 AndAlso Form.OwnedForms.Length >= 3)
        ' System comes from SysMain, so these two paths can only be read once the window has made
        ' its first list.
        FirstLayouts = System.GetLayoutSettingPath(True)
        FirstList = System.GetConfigurationPath(False)
    End Sub

    ''' <summary>
    ''' Looked up again on every call. After ChangeModuleList it returns a different manager, and
    ''' while the change is running it can be Nothing. This is why callers wait on "System IsNot
    ''' Nothing" and compare instances.
    ''' </summary>
    Public ReadOnly Property System As ClassSystemManager
        Get
            Return SysMain.GetCurrentSystemManager()
        End Get
    End Property

    ''' <summary>Runs the message loop until the condition holds or 30 s pass.</summary>
    Public Sub Pump(ByVal Done As Func(Of Boolean))
        ' The deadline is fixed once. On timeout the loop just ends and the caller's assertions
        ' decide the outcome. Done is checked before any event is pumped, so a condition that
        ' already holds returns at once.
        Dim Until As Date = Now.AddSeconds(30)
        Do While Now < Until AndAlso Not Done()
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Adds a hub with a 3-channel logger (ComID 1, module 1) to the current list, saved as the map editor saves it.</summary>
    Public Sub MakeTree()
        Dim sm As ClassSystemManager = System
        ' Close with InMapEditor set is how the map editor opens a list for editing. The steps
        ' below only work in that state, and Open at the end reopens the list for use.
        sm.InMapEditor = True
        sm.Close()
        Dim mm As ClassModuleManager = sm.GetModuleManager
        ' The channel count and the LR8450 channel names and units are given to the system manager
        ' before AddModuleMeas adds the LR8400 under the hub's tree node.
        sm.SetChCountModel(1, 1, 3)
        sm.SetModuleChannel(New Dictionary(Of String, String), "LR8450", "123", New List(Of String) From {"CH1", "CH2", "CH3"},
                            New List(Of String) From {"a", "b", "c"}, New List(Of String) From {"V", "V", "V"})
        Dim com As ClassComModule = mm.AddModuleCom(SysDefine.MODULE_HUB, mm.GetRouteTreeNode)
        mm.AddModuleMeas(SysDefine.MODULE_LR8400, SysDefine.SearchTreeNode(mm.GetRouteTreeNode, com))
        ' SaveMapSetting writes the module tree and SaveSetting writes the list's settings, both
        ' before InMapEditor is cleared.
        mm.SaveMapSetting()
        sm.SaveSetting()
        sm.InMapEditor = False
        sm.Open()
    End Sub

    ''' <summary>Adds a 2353 with a 2331 under it to the current list, saved as the map editor saves it, and opens it.</summary>
    Public Sub Make2331Tree()
        Dim sm As ClassSystemManager = System
        ' Same edit, save and reopen sequence as MakeTree, with a 2353 communication module and a
        ' 2331 in place of the hub and logger.
        sm.InMapEditor = True
        sm.Close()
        Dim mm As ClassModuleManager = sm.GetModuleManager
        Dim com As ClassComModule = mm.AddModuleCom(SysDefine.MODULE_2353, mm.GetRouteTreeNode)
        mm.AddModuleMeas(SysDefine.MODULE_2331, SysDefine.SearchTreeNode(mm.GetRouteTreeNode, com))
        mm.SaveMapSetting()
        sm.SaveSetting()
        sm.InMapEditor = False
        sm.Open()
    End Sub

    ''' <summary>File > New list with a new name made from Prefix; returns the name of the list it leaves.</summary>
    Public Function NewList(ByVal Prefix As String) As String
        ' Read before the click, because once the new list is current System points at it.
        Dim Before As String = System.GetConfigurationName()
        ' For example, Prefix "A" gives a name such as "A3f9c1e".
        Dim Name As String = Prefix & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' Queued before the click so that AnswerDialogs types it into the name box.
        Answers.Enqueue(Name)
        Menu("MenuFileNew").PerformClick()
        Pump(Function() System.GetConfigurationName() = Name)
        Return Before
    End Function

    ''' <summary>Goes back to the list Before and deletes the folder of the list it leaves.</summary>
    Public Sub RestoreList(ByVal Before As String)
        ' Read before the change, while System is still the list being left. Directory.Delete(…,
        ' True) then removes that folder with all its files.
        Dim Dir As String = System.GetConfigurationPath(False)
        Form.ChangeModuleList(Before)
        Pump(Function() System IsNot Nothing AndAlso System.GetConfigurationName() = Before)
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>
    ''' A started timer that drives the modal map editor once it opens: search, connect once the list holds Instruments
    ''' instruments, tick all their channels (after 40 s, whatever is there) and close; the fixture answers its "save?" with Yes.
    ''' </summary>
    Public Function DriveMapEditor(Optional ByVal Instruments As Integer = 1) As Timer
        ' Stages: 0 clicks Search; 1 waits for at least Instruments grid rows, then clicks
        ' Connect; 2 waits for a filled, enabled channel list, then ticks all channels and clicks
        ' Close; 3 does nothing more.
        Dim Stage As Integer = 0
        ' The deadline runs from when the timer is made, not from when the editor opens. Once it
        ' has passed in stage 0, 1 or 2, the next tick ticks whatever channels are listed and
        ' closes the editor.
        Dim Until As Date = Now.AddSeconds(40)
        Dim Editor As New Timer With {.Interval = 100}
        AddHandler Editor.Tick, Sub()
                                    Dim f As MapEditorFunctionFrm = Application.OpenForms.OfType(Of MapEditorFunctionFrm)().FirstOrDefault()
                                    If f Is Nothing Then Return
                                    ' Clicks go through BeginInvoke so they run after the tick
                                    ' handler returns. A click that opens a further modal dialog
                                    ' then does not block the timer.
                                    Dim Click As Action(Of String) = Sub(t) f.BeginInvoke(New Action(AddressOf f.Controls.OfType(Of Button)().First(Function(b) b.Text = t).PerformClick))
                                    Dim Channels As CheckedListBox = f.Controls.OfType(Of CheckedListBox)().First()
                                    If Stage = 0 Then
                                        Click("Search") : Stage = 1
                                    ElseIf Stage = 1 AndAlso f.Controls.OfType(Of DataGridView)().First().Rows.Count >= Instruments Then
                                        Click("Connect") : Stage = 2
                                    ElseIf (Stage = 2 AndAlso Channels.Items.Count > 0 AndAlso Channels.Enabled) OrElse (Stage < 3 AndAlso Now > Until) Then
                                        For i As Integer = 0 To Channels.Items.Count - 1
                                            Channels.SetItemChecked(i, True)
                                        Next
                                        Click("Close") : Stage = 3
                                    End If
                                End Sub
        ' Returned already running. The caller clicks MenuFileMap, which returns only when the
        ' modal editor has closed, and then disposes the timer.
        Editor.Start()
        Return Editor
    End Function

    ''' <summary>
    ''' A started timer that answers the monitoring start dialog and the stop question with OK, or with Cancel when
    ''' OK stays disabled for 20 s.
    ''' </summary>
    Public Function AnswerMonitorDialogs() As Timer
        Dim Until As Date = Now.AddSeconds(20)
        Dim Answer As New Timer With {.Interval = 100}
        AddHandler Answer.Tick, Sub()
                                    ' The filter uses Visible, so forms that are open but hidden
                                    ' are left alone.
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso (TypeOf x Is StartMonitorFrm OrElse TypeOf x Is MonitoringLibrary.MessageBoxWithCheckbox)).ToArray()
                                        ' AcceptButton is cast to Button to read Enabled. Before
                                        ' the 20 s have passed, a dialog whose OK is disabled gets
                                        ' no click and is checked again on the next tick.
                                        Dim b As IButtonControl = If(CType(f.AcceptButton, Button).Enabled, f.AcceptButton, If(Now > Until, f.CancelButton, Nothing))
                                        If b IsNot Nothing Then f.BeginInvoke(New Action(AddressOf b.PerformClick))
                                    Next
                                End Sub
        Answer.Start()
        Return Answer
    End Function

    Public Function Find(Of T As Control)(ByVal f As Control, ByVal Name As String) As T
        ' Searches all nested controls and takes the first match. If nothing has that name,
        ' indexing the empty result throws.
        Return CType(f.Controls.Find(Name, True)(0), T)
    End Function

    Public Function Menu(ByVal Name As String) As MenuItem
        ' Menu items are properties of FormMDI, looked up by name whether public or not. An
        ' unknown name makes GetProperty return Nothing and the call fail.
        Return CType(GetType(FormMDI).GetProperty(Name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public).GetValue(Form), MenuItem)
    End Function

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        ' Works on a copy of OpenForms, because the clicks it queues close forms.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            Dim Buttons As List(Of Button) = f.Controls.OfType(Of Button).ToList()
            Dim Text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If Text IsNot Nothing Then
                ' Mono's message box keeps its text in this field.
                Messages.Add(CStr(Text.GetValue(f)))
            ElseIf f.GetType() Is GetType(Form) AndAlso f.Controls.OfType(Of TextBox).Any() AndAlso Answers.Count > 0 Then
                f.Controls.OfType(Of TextBox).First().Text = Answers.Dequeue()
            Else
                Continue For
            End If
            ' A button whose text contains "Yes" is preferred. The first one containing "OK" is
            ' used only when no Yes button exists.
            Dim b As Button = If(Buttons.FirstOrDefault(Function(x) x.Text.Contains("Yes")), Buttons.FirstOrDefault(Function(x) x.Text.Contains("OK")))
            f.BeginInvoke(New Action(AddressOf b.PerformClick))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Read before closing, while System is still available.
        Dim Dir As String = System.GetConfigurationPath(False)
        Form.Close()
        Pump(Function() Form.IsDisposed)
        Answer.Dispose()
        If Directory.Exists(Dir) Then Directory.Delete(Dir, True)
        If Directory.Exists(FirstList) Then Directory.Delete(FirstList, True)
    End Sub
End Class

''' <summary>
''' As an xUnit class fixture, one MainWindow is shared by every test in this partial class and
''' disposed after the last one. This is why tests switch to their own list and restore the one they
''' left.
''' </summary>
Public Class MainWindowTests
    Implements IClassFixture(Of MainWindow)

    Private ReadOnly Main As MainWindow

    Public Sub New(ByVal a_Main As MainWindow)
        Main = a_Main
    End Sub

    <Fact>
    Public Sub OpensWithItsFourPanesOnANewModuleList()
        ' The module list is the MDI child; the monitor, alarm and wave lists are owned windows.
        Dim Panes As String() = Main.Form.MdiChildren.Concat(Main.Form.OwnedForms).Select(Function(f) f.GetType().Name).ToArray()
        Assert.Contains("FormModuleList", Panes)
        Assert.Contains("FormMonitorList", Panes)
        Assert.Contains("FormAlarmList", Panes)
        Assert.Contains("FormWaveList", Panes)
        ' The file name is appended to FirstLayouts as it stands, with no separator added.
        Assert.True(File.Exists(Main.FirstLayouts & "DEFAULT_LAYOUT_TEMPLATE.xml"))
    End Sub

    <Fact>
    Public Sub ModuleListIsMadeRenamedCopiedAndDeletedFromTheMenu()
        Dim Name As String = "N" & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' The name is queued before the menu click so the timer can type it into the input box.
        Main.Answers.Enqueue(Name)
        Main.Menu("MenuFileNew").PerformClick()
        Main.Pump(Function() Main.System.GetConfigurationName() = Name)
        Assert.Equal(Name, Main.System.GetConfigurationName())

        Main.Answers.Enqueue(Name & "R")
        ' There is no Pump after Rename, so the rename has to be done before PerformClick returns.
        Main.Menu("MenuFileRename").PerformClick()
        Assert.Equal(Name & "R", Main.System.GetConfigurationName())
        Assert.Contains(Name & "R", Main.System.GetConfigurationList())
        Assert.DoesNotContain(Name, Main.System.GetConfigurationList())

        Main.Answers.Enqueue(Name & "C")
        ' Copy and Delete have one submenu item per list, named after it. The copy becomes the
        ' current list, which is why the next step waits for Name & "C".
        Main.Menu("MenuFileCopy").MenuItems.Cast(Of MenuItem).First(Function(m) m.Text = Name & "R").PerformClick()
        Main.Pump(Function() Main.System.GetConfigurationName() = Name & "C")
        Assert.Contains(Name & "R", Main.System.GetConfigurationList())

        ' The renamed list's folder is worked out from the copy's path. For example, …\N1a2b3cC
        ' becomes …\N1a2b3cR.
        Dim Dir As String = Main.System.GetConfigurationPath(False).Replace(Name & "C", Name & "R")
        Main.Menu("MenuFileDelete").MenuItems.Cast(Of MenuItem).First(Function(m) m.Text = Name & "R").PerformClick()
        Assert.DoesNotContain(Name & "R", Main.System.GetConfigurationList())
        Assert.False(Directory.Exists(Dir))
        ' The current list cannot be deleted from the menu.
        Assert.False(Main.Menu("MenuFileDelete").MenuItems.Cast(Of MenuItem).First(Function(m) m.Text = Name & "C").Enabled)
        ' The test ends on the copy and deletes that copy's folder itself.
        Directory.Delete(Main.System.GetConfigurationPath(False), True)
    End Sub

    <Fact>
    Public Sub ManagementPasswordRefusesAWrongEntry()
        ' "Secret" is the password the dialog checks against.
        Using d As New DialogInputpassword("Secret")
            d.Show()
            Main.Find(Of TextBox)(d, "TextPassword").Text = "wrong"
            Main.Messages.Clear()
            Main.Find(Of Button)(d, "OK_Button").PerformClick()
            Main.Pump(Function() Main.Messages.Count > 0)
            Assert.Single(Main.Messages)
            Assert.Equal(DialogResult.None, d.DialogResult)
            ' Upper and lower case are the same.
            Main.Find(Of TextBox)(d, "TextPassword").Text = "SECRET"
            Main.Find(Of Button)(d, "OK_Button").PerformClick()
            ' There is no Pump here: on a correct entry, DialogResult is already set when the
            ' click returns.
            Assert.Equal(DialogResult.OK, d.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub LoginRefusesAWrongPasswordAndAcceptsARegisteredUser()
        ' The user list is replaced for this test and put back in the Finally block, so other
        ' tests keep their users.
        Dim Before As List(Of ClassLoginUser) = ClassLoginUser.GetLoginUserSetting()
        ClassLoginUser.SetLoginUserSetting(New List(Of ClassLoginUser) From {New ClassLoginUser With {.User = "op1", .Password = "pw1", .Mode = ClassLoginUser.EnumLoginMode.Admin}})
        Try
            Using f As New FormLogin
                Assert.False(f.Authenticate("op1", "pw2"))
                Assert.False(f.Authenticate("nobody", "pw1"))
                Assert.Null(f.LoginUser)
                Assert.True(f.Authenticate("op1", "pw1"))
                Assert.Equal("op1", f.LoginUser.User)
                Assert.Equal(ClassLoginUser.EnumLoginMode.Admin, CType(f.LoginUser.Mode, ClassLoginUser.EnumLoginMode))
            End Using
        Finally
            ClassLoginUser.SetLoginUserSetting(Before)
        End Try
    End Sub

    <Fact>
    Public Sub AllModuleListIsWrittenToCsvAndRecordStartsThenCollectsUnderSim()
        ' Adds the logger to whatever list is current, not to a list made by this test.
        Main.MakeTree()
        Dim Csv As String = Path.Combine(ModuleSystem.DataTempPath, "AllModuleList.csv")
        ' The old file is deleted first so the read below can only see output from this click.
        If File.Exists(Csv) Then File.Delete(Csv)
        Using f As New FormAllModuleList(Main.System)
            f.Show()
            Main.Find(Of Button)(f, "ButtonOutExcel").PerformClick()
        End Using
        Dim Lines As String() = File.ReadAllLines(Csv)
        Assert.Equal(3, Lines.Length)                        ' empty line, header, the logger
        ' Lines(2) is cut just after its last comma and compared with the module's ID and model
        ' number. For example, "A,B,C" is cut to "A,B,", so only the last field is left unchecked.
        Assert.Equal(Main.System.GetAllMeasModule()(0).ToStringID & "," & SysDefine.GetModuleModelNumber(SysDefine.MODULE_LR8400) & ",", Lines(2).Substring(0, Lines(2).LastIndexOf(","c) + 1))

        ' Recording as Record > Start starts it, then Record > Collect: under /SIM nothing is read from a device.
        Dim rm As ClassRecordManager = Main.System.GetRecordManager()
        Dim s As ClassRecordSetting = rm.GetSetting()
        ' The record project is placed in the current list's folder.
        s.Setting.ProjectPath = Main.System.GetConfigurationPath(False)
        s.Setting.ProjectName = "Rec"
        Assert.True(rm.RecordStart(s))
        Main.Pump(Function() rm.IsRecording())
        Assert.True(File.Exists(rm.HrpFile))
        Dim Completed As Boolean
        ' The callback would set Completed. With False returned, Completed still False and
        ' recording still on, the collection neither finished nor stopped the recording.
        Assert.False(Main.Form.RoundCollection(Sub(r) Completed = True, False))
        Assert.True(rm.IsRecording())
        Assert.False(Completed)
    End Sub
End Class
