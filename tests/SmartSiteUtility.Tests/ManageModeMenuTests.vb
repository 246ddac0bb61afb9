Imports SmartSiteUtility
Imports Brilavel.SmartSite.MainObject
Imports MonitoringLibrary.XViews
Imports Xunit

Partial Public Class MainWindowTests

    ''' <summary>
    ''' Tool > Change mode to operating mode, then layout > Full screen and Esc, then File > Map and Close:
    ''' every menu item the operating mode hides stays hidden (under Mono a top menu's Visible also sets its items).
    ''' </summary>
    <Fact>
    Public Sub OperatingModeMenusStayHiddenAfterFullScreenAndMapEditor()
        Dim Before As ClassSSUSetting.StructManageModeSetting = ModuleAppSetting.ManageModeSetting
        Dim s As ClassSSUSetting.StructManageModeSetting = Before
        s.fUseTwoMode = True
        s.fManageMode = True
        ModuleAppSetting.ManageModeSetting = s
        Main.Menu("MenuToolModeChange").PerformClick()
        Dim Hidden As MenuItem() = AllMenuItems(Main.Form.Menu.MenuItems).Where(Function(m) Not m.Visible).ToArray()
        Assert.Contains(Main.Menu("MenuToolModeSetting"), Hidden)
        Dim Screen As MenuItem = Main.Form.MdiChildren.OfType(Of FormModuleList)().First().MenuLayoutScreen
        Try
            Screen.PerformClick()
            Main.Form.GetType().GetMethod("FormMDI_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main.Form, {Main.Form, New KeyEventArgs(Keys.Escape)})
            Assert.Empty(Hidden.Where(Function(m) m.Visible))

            ' The editor is closed at once; the fixture answers its "save?".
            Dim Editor As New Timer With {.Interval = 100}
            AddHandler Editor.Tick, Sub()
                                        Dim f As MapEditorFunctionFrm = Application.OpenForms.OfType(Of MapEditorFunctionFrm)().FirstOrDefault()
                                        If f IsNot Nothing Then Editor.Stop() : f.BeginInvoke(New Action(AddressOf f.Close))
                                    End Sub
            Editor.Start()
            Main.Menu("MenuFileMap").PerformClick()
            Editor.Dispose()
            Assert.Empty(Hidden.Where(Function(m) m.Visible))
        Finally
            ModuleAppSetting.ManageModeSetting = Before
            ClassLoginUser.SetCurrentLoginUser(ClassLoginUser.DefaultAdminUser)
        End Try
    End Sub

    Private Shared Function AllMenuItems(ByVal Items As Menu.MenuItemCollection) As IEnumerable(Of MenuItem)
        Return Items.Cast(Of MenuItem)().SelectMany(Function(m) {m}.Concat(AllMenuItems(m.MenuItems)))
    End Function
End Class
