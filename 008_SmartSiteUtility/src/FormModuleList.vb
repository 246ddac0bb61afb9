' Shows the configured modules and the saved layouts in two tabs beside a panel where the layout
' manager draws layout parts, inside an MDI child window that fills the main form. The module tree
' is built from the system manager's route tree, and every node's Tag holds its module object. All
' module menu handlers act on that Tag through TreeView1.SelectedNode, so the right-click handler
' selects the clicked node before the menu opens. Handlers attached per node to module events keep
' node text and children in step with the modules, and they are detached again when the form is
' disposed. Splitter position, selected tab and top-view visibility are restored from
' ModuleAppSetting in the constructor and written back on dispose.
Option Explicit On
Option Strict On
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.SysDefine
Imports Brilavel.SmartSite.LibLayout
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Imports System.IO
Imports SmartSiteUtility.My.Resources
Imports BRILAVEL.GENNECT.One.Common

''' <summary>
''' The left half of SplitContainer1 holds the module and layout trees, and the right half holds
''' Panel1 with LayoutPictureBox, which the layout manager draws into.
''' </summary>
Public Class FormModuleList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Supplies the main MDI form, the route tree node and the lists of servers, communication
    ''' modules and measurement modules that this form reads.
    ''' </summary>
    Private SystemManager As ClassSystemManager
    Private LayoutManager As ClassLayoutManager                 'レイアウトマネージャ
    ''' <summary>
    ''' Set to Panel1 in the constructor; it shares Layout_MouseDown with LayoutPictureBox so that
    ''' both surfaces get the same context menu and record the click point.
    ''' </summary>
    Private LayoutOwnerControl As Panel                         'レイアウトを作成するオーナーコントロール
    ''' <summary>
    ''' Set by Layout_MouseDown on any mouse button, in the client coordinates of whichever control
    ''' raised the event; every AddParts_ call uses it as the insert position.
    ''' </summary>
    Private PicMouseDownPoint As System.Drawing.Point           'マウスの座標
    ''' <summary>
    ''' Root of the module tree; it is Nothing until CreateTreeNode runs, which is why
    ''' Module_Removing checks it before searching.
    ''' </summary>
    Private ModuleListTreeNode As TreeNode                      '型式リストTreeNode
    Private _ModuleListVisible As Boolean                       'ModuleListが見えているか
    ''' <summary>
    ''' The splitter distance to restore when the module list is shown again; it is also the value
    ''' saved on dispose while the list is hidden, because the live distance is then 0.
    ''' </summary>
    Private BackupSplitterDistance As Integer                   'スプリッタの位置バックアップ
    Private ButtonTool As New ToolTip()
    ''' <summary>
    ''' Gives TopViewCheck its tooltip in LayoutInit; both tooltips are disposed in
    ''' FormModuleList_Disposed.
    ''' </summary>
    Private TopViewCheckTool As New ToolTip()

    ''' <summary>
    ''' The order matters: the managers must be stored before LayoutInit and CreateTreeNode
    ''' dereference them, and TopViewCheck, the splitter and the tab control must exist before the
    ''' saved settings are applied.
    ''' </summary>
    Public Sub New(ByVal a_SystemManager As ClassSystemManager, ByVal a_LayoutManager As ClassLayoutManager)
        MyBase.New()

        ModuleFormTool.AutoScaleModeSetting(Me)

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ModuleFormTool.DefaultFontSetting(Me)
        'InitializeComponent() 呼び出しの後で初期化を追加します。
        InitResources()

        SystemManager = a_SystemManager
        LayoutManager = a_LayoutManager

        LayoutOwnerControl = Me.Panel1
        AddHandler LayoutOwnerControl.MouseDown, AddressOf Layout_MouseDown
        ' Attaching the same handler to the panel and the picture box means a right click on
        ' either one picks the manage-mode or user-mode menu and stores the click position.
        AddHandler LayoutPictureBox.MouseDown, AddressOf Layout_MouseDown

        'MDIチャイルドフォームの初期設定
        Dim fMDI As FormMDI = CType(SystemManager.GetMainForm, FormMDI)
        ' The main form must be a FormMDI; the CType throws InvalidCastException otherwise.
        Me.MdiParent = fMDI                                                 'MDIペアレント
        Me.Location = New Point(0, 0)
        ' While the parent is minimized its client area gives no useful size, so sizing is
        ' skipped, and Dock = Fill sizes the form once the parent is restored.
        If fMDI.WindowState <> FormWindowState.Minimized Then
            Me.Size = fMDI.GetMdiClient.ClientRectangle.Size                        '親ウィンドウの表示領域
        End If
        Me.Dock = DockStyle.Fill                                            'ドッキング全体に

        'レイアウトコントロールの初期化
        LayoutInit()

        '型式リスト コントロール初期化
        With Me.TreeView1
            ' BeginUpdate and EndUpdate stop the tree from repainting once per node while the
            ' whole module list is added.
            .BeginUpdate()
            .ImageList = SysDefine.GetImageList_16x16Module()
            ' CreateTreeNode also attaches a module event handler for every node it creates.
            .Nodes.Add(CreateTreeNode())      '型式リスト生成
            ' Nodes(0) is the root node just added, so a node is selected from the start.
            .SelectedNode = .Nodes(0)
            .ExpandAll()                                                '型式リストを拡張する
            .EndUpdate()
        End With
        'フォーム設定反映
        With ModuleAppSetting.FormModuleListSetting
            ' The stored index must be a valid tab index; the TabPages indexer throws
            ' ArgumentOutOfRangeException for anything outside 0 to count minus 1.
            TabControl1.SelectedTab = TabControl1.TabPages(.TabSelectedIndex)       'タブ選択
            'トップビューチェックボックス
            TopViewCheck.Checked = .TopViewVisible
            ' Called directly because assigning Checked a value it already holds raises no
            ' CheckedChanged, and the main form's top-view button would then stay out of step.
            TopViewCheck_CheckedChanged(TopViewCheck, New EventArgs)
            'スプリッタ
            BackupSplitterDistance = .SplitterDistance
            SplitContainer1.SplitterDistance = .SplitterDistance
            ModuleListVisible = .ModuleListVisible
        End With

        ' Adds the grid-step submenu items; this runs once, so the items are not duplicated.
        InitContextMenuLayout()     'レイアウトメニュー系の細かい設定を行う
    End Sub

    ''' <summary>
    ''' Handlers are detached first so the module objects, which outlive this form, stop calling
    ''' into a disposed tree and stop referencing the form.
    ''' </summary>
    Private Sub FormModuleList_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RemoveHandlerModuleEventAll()
        Me.ButtonTool.Dispose()
        Me.TopViewCheckTool.Dispose()
        Dim FormSetting As ClassSSUSetting.StructFormModuleListSetting
        With FormSetting
            .ModuleListVisible = ModuleListVisible
            ' When the list is hidden the live distance is 0, so the backup is saved instead;
            ' otherwise the next start would open with the list collapsed.
            If .ModuleListVisible Then
                .SplitterDistance = Me.SplitContainer1.SplitterDistance
            Else
                .SplitterDistance = Me.BackupSplitterDistance
            End If
            .TabSelectedIndex = Me.TabControl1.SelectedIndex
            .TopViewVisible = Me.TopViewCheck.Checked
        End With
        ModuleAppSetting.FormModuleListSetting = FormSetting
    End Sub

  '--- モジュールリスト ---
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        Dim SelectNode As TreeNode = TreeView1.SelectedNode
        ' Control.MousePosition is in screen coordinates; PointToClient converts it to the tree's
        ' client coordinates, which Bounds also uses.
        Dim MousePos As System.Drawing.Point = TreeView1.PointToClient(New System.Drawing.Point(System.Windows.Forms.Control.MousePosition.X, System.Windows.Forms.Control.MousePosition.Y))
        '管理モードでない場合何もしない
        If ModuleAppSetting.IsManageMode AndAlso SelectNode Is Nothing = False Then
            ' Bounds covers only the node's label, so a double-click on empty space or beside the
            ' selected node does nothing.
            If SelectNode.Bounds.Contains(MousePos.X, MousePos.Y) Then   '同じ場所なら
                'モニター起動
                With CType(SelectNode.Tag, IModule)
                    If IsModuleTypeMeas(.ModuleType) Then
                        ' The cast assumes every node whose type passes IsModuleTypeMeas holds a
                        ' ClassMeasModule.
                        CType(CType(SelectNode.Tag, IModule), ClassMeasModule).ShowMonitor(Nothing)
                    End If
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' The context menu is chosen on mouse down so that the menu shown for this right click fits
    ''' the node under the cursor.
    ''' </summary>
    Private Sub TreeView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        Dim ModuleType As Integer

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If ModuleAppSetting.IsManageMode Then
                Dim TargetNode As TreeNode = TreeView1.GetNodeAt(e.X, e.Y)
                If TargetNode Is Nothing = False Then
                    If TargetNode.Bounds.Contains(e.X, e.Y) Then        '右クリックメニュー
                        ' The node is selected first because every module menu handler acts on
                        ' SelectedNode, not on the clicked position.
                        If TargetNode.IsSelected = False Then TreeView1.SelectedNode = TargetNode      '他を選択していたら入れ替え
                        ModuleType = CType(TargetNode.Tag, IModule).ModuleType
                        ' PC-type modules get the calculation menu only while
                        ' DispVirtualCalcModule is set, and virtual communication modules always
                        ' get it; adding a calculation module is disabled while the system is
                        ' recording.
                        If (ModuleAppSetting.DispVirtualCalcModule AndAlso IsModuleTypePC(ModuleType)) OrElse IsModuleTypeVirtualCom(ModuleType) Then 'PC演算なら
                            TreeView1.ContextMenu = Me.ContextMenuVCalc     'プルダウン/モジュール
                            MenuVCalcAdd.Enabled = SystemManager.IsRecording = False
                            Exit Sub
                        ElseIf IsModuleTypePC(ModuleType) = False Then
                            TreeView1.ContextMenu = Me.ContextMenu1         'プルダウン/モジュール
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' Reached when not in manage mode, on empty space, outside the node's label, or for a
            ' PC-type module without the calculation option, so no menu appears in these cases.
            TreeView1.ContextMenu = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the module menu for the selected node each time it opens: the setting item shows
    ''' the module comment through a format string, the monitor item is hidden for communication
    ''' modules, and the mail and CF items appear only for the module types they serve.
    ''' </summary>
    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        If TreeView1.SelectedNode Is Nothing = False Then
            With CType(TreeView1.SelectedNode.Tag, SysDefine.IModule)
                Dim fCom As Boolean = SysDefine.IsModuleTypeCom(.ModuleType)
                Me.MenuItemSetting.Text = String.Format(FormModuleList_Res.Res_Setting, .ModuleComment)
                '---モニター---
                Me.MenuItemMonitor.Visible = fCom = False
                '----------- メール -----------
                Me.MenuItemMail.Visible = Module9768Option.Is2353MailEnabled AndAlso (.ModuleType = ModuleType._2353NW2 OrElse .ModuleType = ModuleType._2354)
                Me.MenuItem2354WriteConfigToCF.Visible = (.ModuleType = ModuleType._2354)
                Me.MenuBarMail.Visible = Me.MenuItemMail.Visible
            End With
        End If
    End Sub

    ''' <summary>
    ''' Only measurement modules open a monitor; for communication modules the item is already
    ''' hidden by ContextMenu1_Popup.
    ''' </summary>
    Private Sub MenuItemMonitor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemMonitor.Click
        If TreeView1.SelectedNode Is Nothing = False Then
            With CType(TreeView1.SelectedNode.Tag, SysDefine.IModule)        '選択したモジュールを取得
                If SysDefine.IsModuleTypeMeas(.ModuleType) Then
                    CType(CType(TreeView1.SelectedNode.Tag, SysDefine.IModule), ClassMeasModule).ShowMonitor(Nothing)
                End If
            End With
        End If
    End Sub

    Private Sub MenuItemSetting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemSetting.Click
        If TreeView1.SelectedNode Is Nothing = False Then
            ' The module shows its own settings form, so no setting logic lives in this form.
            CType(TreeView1.SelectedNode.Tag, SysDefine.IModule).ShowSettingForm()
        End If
    End Sub
    Private Sub MenuItemSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemSave.Click
        If TreeView1.SelectedNode Is Nothing = False Then
            'セーブすべきモジュールを選ぶ
            'モジュールごとのセーブフォーム 
            Dim infm As New FormFileSave(CType(TreeView1.SelectedNode.Tag, SysDefine.IModule))
            infm.ShowDialog()
            infm.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Only the two module types handled here reach a mail form, and the cast to Class235x assumes
    ''' they are Class235x instances. UseNewMailForm chooses between the two dialogs.
    ''' </summary>
    Private Sub MenuItemMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemMail.Click
        If Me.TreeView1.SelectedNode Is Nothing = False Then
            With CType(TreeView1.SelectedNode.Tag, SysDefine.IModule)
                If .ModuleType = ModuleType._2353NW2 OrElse .ModuleType = ModuleType._2354 Then
                    If ModuleAppSetting.UseNewMailForm Then
                        Dim sTarget As Class235x = CType(TreeView1.SelectedNode.Tag, Class235x)
                        Dim fm As FormMail2 = New FormMail2(sTarget, False)
                        fm.ShowDialog()
                        fm.Dispose()
                    Else
                        Dim fm As FormMail = New FormMail(CType(TreeView1.SelectedNode.Tag, Class235x))
                        fm.ShowDialog()
                        fm.Dispose()
                    End If
                End If
            End With
        End If
    End Sub

    Private Sub MenuDemandSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuDemandSet.Click
        If Me.TreeView1.SelectedNode Is Nothing = False Then
            With CType(TreeView1.SelectedNode.Tag, SysDefine.IModule)
                If .ModuleType = ModuleType._2354 Then
                    '2354DemandChecker用
                    Dim settingCheckDemand As ClassSSUSetting.StructCheck968830 = ModuleAppSetting.Setting968830

                    ' Only a Nothing path gets the default folder under Program Files; an empty
                    ' string is kept as it is.
                    If settingCheckDemand.Path9688 Is Nothing Then
                        settingCheckDemand.Path9688 = System.IO.Path.Combine( _
                            System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), _
                            "BRILAVEL\Demand Checker3")
                    End If
                    ' Written back before the dialog opens, so the default path is stored in the
                    ' settings even if the dialog is cancelled.
                    ModuleAppSetting.Setting968830 = settingCheckDemand

                    Dim fm As New FormDemandOption(CType(TreeView1.SelectedNode.Tag, Class2354), settingCheckDemand.Path9688)
                    fm.ShowDialog()
                    fm.Dispose()
                End If
            End With
        End If
    End Sub

    Private Sub Menu2354CfView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Menu2354CfView.Click
        If Me.TreeView1.SelectedNode Is Nothing = False Then
            With CType(TreeView1.SelectedNode.Tag, SysDefine.IModule)
                If .ModuleType = ModuleType._2354 Then
                    ' Modal, and reached only for the one module type that ContextMenu1_Popup
                    ' enables it for.
                    Dim fm As New Form2354CfExplorer(CType(TreeView1.SelectedNode.Tag, Class2354))
                    fm.ShowDialog()
                    fm.Dispose()
                End If
            End With
        End If
    End Sub

    Private Sub MenuItem2354WriteConfigToCF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2354WriteConfigToCF.Click
        If Me.TreeView1.SelectedNode Is Nothing = False Then
            With CType(TreeView1.SelectedNode.Tag, SysDefine.IModule)
                If .ModuleType = ModuleType._2354 Then
                    ' The same module type check guards the cast, and the dialog is disposed after
                    ' it closes.
                    Dim fm As New Form2354WriteConfigToCF(False, CType(TreeView1.SelectedNode.Tag, ClassComModule))
                    fm.ShowDialog()
                    fm.Dispose()
                End If
            End With
        End If
    End Sub

    Private Sub MenuItemComm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemComm.Click
        If TreeView1.SelectedNode Is Nothing = False Then
            With CType(TreeView1.SelectedNode.Tag, SysDefine.IModule)       '選択したモジュールを取得
                '選択したモジュールが通信モジュールなら
                If SysDefine.Is2300ComModule(.ModuleType) Then
                    ' Modeless and owned by the main form so it stays above it; each click opens a
                    ' new window.
                    With New FormCommStat(CType(TreeView1.SelectedNode.Tag, Class235x))
                        .Owner = Me.SystemManager.GetMainForm
                        .Show()
                    End With
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Toggles communication for the selected module and colours its node red when it is off and
    ''' black when it is on, the same colouring AddModuleListTreeNode_1Module uses at startup.
    ''' </summary>
    Private Sub MenuCommEnabled_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuCommEnabled.Click
        If TreeView1.SelectedNode Is Nothing = False Then
            With CType(TreeView1.SelectedNode.Tag, SysDefine.IModule)       '選択したモジュールを取得
                If SysDefine.Is2300ComModule(.ModuleType) Then
                    With CType(TreeView1.SelectedNode.Tag, ClassComModule)
                        If .Enabled Then                                'モジュールの通信が有効なら
                            .Enabled = False                            '通信を無効にする
                            TreeView1.SelectedNode.ForeColor = Color.Red
                        Else                                            'モジュールの通信が無効なら
                            .Enabled = True                             '通信を有効にする
                            TreeView1.SelectedNode.ForeColor = Color.Black
                        End If
                    End With
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' The confirmation defaults to No. AddModuleVirtualCom either returns a new virtual
    ''' communication module, which gets a node under the root, or Nothing, in which case an
    ''' existing virtual module node is looked up among the root's direct children.
    ''' </summary>
    Private Sub MenuVCalcAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVCalcAdd.Click
        If AppMsgBox(FormModuleList_Res.Res_MsgAddCalc, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            'まず仮想モジュールを追加
            Dim CalVirtualModule As ClassComModule = SystemManager.GetModuleManager.AddModuleVirtualCom()
            Dim CurrentNode As TreeNode
            If CalVirtualModule Is Nothing = False Then
                CurrentNode = Me.AddModuleListTreeNode_1Module(Me.ModuleListTreeNode, CalVirtualModule)
            Else
                ' Only direct children of the root are searched, and the first node whose Tag is a
                ' ClassVirtualComModule is used.
                CurrentNode = Me.ModuleListTreeNode.FirstNode
                While CurrentNode Is Nothing = False
                    If TypeOf CType(CurrentNode.Tag, IModule) Is ClassVirtualComModule Then
                        CalVirtualModule = CType(CurrentNode.Tag, ClassComModule)
                        Exit While
                    End If
                    CurrentNode = CurrentNode.NextNode
                End While
            End If
            ' CurrentNode is Nothing only when no module was created and the search found no
            ' virtual module node.
            If CurrentNode Is Nothing Then
                AppMsgBox("MenuVCalcAdd_Click", MsgBoxStyle.OkOnly)
            Else
                ' The new measurement module's node is placed under the virtual module's node, its
                ' parent is expanded so it is visible, and both modules are saved before its
                ' settings form opens.
                Dim pcmd As ClassMeasModule = CalVirtualModule.AddMeasModule(102)
                If pcmd Is Nothing = False Then             '追加に成功していたら
                    CurrentNode = Me.AddModuleListTreeNode_1Module(CurrentNode, pcmd)
                    CurrentNode.Parent.ExpandAll()
                    CurrentNode.TreeView.SelectedNode = CurrentNode
                    CalVirtualModule.SaveFile()
                    pcmd.SaveFile()
                    pcmd.ShowSettingForm()
                End If
            End If
        End If
    End Sub

    '--- レイアウトの設定とイベント ---
    Private Sub InitContextMenuLayout()
        Dim GridWidth() As Integer = New Integer() {1, 5, 10, 20, 30, 40, 50, 60, 70, 80, 90, 100}    'レイアウトのグリッド移動量
        ' Sized from GridWidth, so the upper bound is 11 and the submenu gets 12 items, one per
        ' step.
        Dim MoveMenu(GridWidth.GetUpperBound(0)) As MenuItem
        For i As Integer = 0 To MoveMenu.GetUpperBound(0)
            MoveMenu(i) = New MenuItem(GridWidth(i).ToString, AddressOf ChangeGridWidth)
        Next
        MoveMenu(0).Checked = True      '最小移動量を初めに選ぶ
        Me.MenuLayoutMove.MenuItems.AddRange(MoveMenu)  'メニューに追加
    End Sub

    ''' <summary>
    ''' Runs for any mouse button, so the latest click position is always stored for the part-insert
    ''' commands. Manage mode gets the full editing menu, and other modes get the reduced user menu.
    ''' </summary>
    Private Sub Layout_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If ModuleAppSetting.IsManageMode Then
            LayoutOwnerControl.ContextMenu = ContextMenuPic
            Me.LayoutPictureBox.ContextMenu = Me.ContextMenuPic
        Else
            LayoutOwnerControl.ContextMenu = ContextMenuPicU
            LayoutPictureBox.ContextMenu = ContextMenuPicU
        End If
        PicMouseDownPoint = e.Location
    End Sub
    Private Sub ContextMenuPicU_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuPicU.Popup
        ' The quit items appear only in full-screen mode, where the main form's own menus are not
        ' at hand.
        Dim Checked As Boolean = SysMain.GetMainForm.IsFullScreen
        Me.MenuLayoutScreenU.Checked = Checked
        Me.MenuLayoutBarAppQuitU.Visible = Checked
        Me.MenuLayoutAppQuitU.Visible = Checked
    End Sub
    ''' <summary>
    ''' Brings the menu up to date each time it opens: the window toggles reflect whether their
    ''' single instances exist, and the full-screen item reflects the main form.
    ''' </summary>
    Private Sub ContextMenuPic_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuPic.Popup
        Me.MenuLayoutExplorer.Checked = FormModuleExplorer.IsInstance           'モジュールエクスプローラのチェックを修正
        Me.MenuLayoutToolWindow.Checked = DialogLayoutTool.IsInstance           'ツールウインドウのチェックを修正

        Dim Checked As Boolean = SysMain.GetMainForm.IsFullScreen
        Me.MenuLayoutScreen.Checked = Checked
        Me.MenuLayoutBarAppQuit.Visible = Checked
        Me.MenuLayoutAppQuit.Visible = Checked

        ' Both checks come from the layout manager. If neither is set, for instance because only
        ' some monitors allow editing, the menu items keep their previous enabled state.
        Me.MenuLayoutEditEnable.Checked = Me.LayoutManager.IsAllEditEnabled
        Me.MenuLayoutEditDisable.Checked = Me.LayoutManager.IsAllEditDisabled
        If Me.MenuLayoutEditEnable.Checked OrElse Me.MenuLayoutEditDisable.Checked Then  'どちらかが選択されていたら
            Dim Enabled As Boolean = Not Me.MenuLayoutEditDisable.Checked
            For Each mi As MenuItem In Me.ContextMenuPic.MenuItems
                ' Items whose Tag is the string "1" are left enabled, so they stay usable while
                ' editing is disabled; for all others, Enabled follows the edit state. A Tag that
                ' cannot be converted to String makes CType throw.
                If mi.Tag Is Nothing OrElse CType(mi.Tag, String) <> "1" Then
                    mi.Enabled = Enabled
                End If
            Next
        End If
        Me.MenuLayoutMeasComment.Visible = False    '測定項目に依存するメニューを隠す

        ' With the alarm-setting option off, the alarm label items and the item next to them are
        ' hidden.
        If Module9768Option.IsOptionShowAlarmSetting = False Then   '警報設定を表示しない設定の時、警報上下限ラベル非表示
            Me.MenuLayoutAlarmHi.Visible = False
            Me.MenuLayoutAlarmLo.Visible = False
            '2013/02/25追加
            Me.MenuLayoutAlarmOnOff.Visible = False
            Me.MenuItem11.Visible = False
        End If
        Me.MenuLayoutTrendGraph.Visible = False     'DL850用　複数モジュール横断グラフを非表示
    End Sub

    Private Sub MenuLayoutSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutSave.Click
        ' Each of the save handlers sets exactly one of the three flags; only the overwrite
        ' handler passes a name, which is the current layout's name.
        LayoutManager.SaveLayout(String.Empty, True, False, False)
    End Sub
    Private Sub ButtonCreateLayout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCreateLayout.Click
        LayoutManager.SaveLayout(String.Empty, False, True, False)
    End Sub
    Private Sub MenuLayoutSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutSaveAs.Click
        LayoutManager.SaveLayout(String.Empty, False, False, True)
    End Sub
    Private Sub MenuLayoutSaveOverwrite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutOverwrite.Click
        LayoutManager.SaveLayout(LayoutManager.CurrentLayout.CurrentLayoutName, True, False, False)
    End Sub

    ''' <summary>
    ''' Only a file confirmed with OK changes the background image, and the dialog is disposed on
    ''' either outcome.
    ''' </summary>
    Private Sub MenuLayoutImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutImage.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = FormModuleList_Res.Res_FileDialogFilter
        ofd.ShowHelp = False                        'ヘルプを非表示
        ofd.Title = FormModuleList_Res.Res_FileDialogTitle             '背景画像の設定
        ofd.Multiselect = False                     '複数選択禁止
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.LayoutManager.ChangeBackGroundImage(ofd.FileName)
        End If
        ofd.Dispose()
    End Sub
    Private Sub MenuLayoutBackColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutBackColor.Click
        'Microsoft.VisualBasic.Compatibility.VB6.ColorDialogを使っていたが、代わりの.NET Frameworkのコントロールが見つからないため、
        'なんちゃってバージョンを使う
        Dim cdlg As ColorDialogEx = ColorDialogEx.Create()
        ' The dialog starts from the current background colour, and only OK applies the chosen
        ' colour.
        cdlg.Color = Me.LayoutManager.LayoutBackGroundColor                     'レイアウト色を設定
        If cdlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.LayoutManager.LayoutBackGroundColor = cdlg.Color               'レイアウト背景色の設定
        End If
    End Sub

    Private Sub MenuLayoutComment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutComment.Click
        ' PicMouseDownPoint was stored by the right click that opened this menu, so the part
        ' appears where the user clicked.
        LayoutManager.AddParts_Comment(PicMouseDownPoint)                   'レイアウト コメントを追加
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        LayoutManager.AddParts_Monitor(PicMouseDownPoint)                   'レイアウト モニターを追加
    End Sub
    Private Sub MenuLayoutButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutButton.Click
        LayoutManager.AddParts_LinkButton(PicMouseDownPoint)                'レイアウトのリンクボタンを追加
    End Sub

    Private Sub MenuLayoutMeas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutMeas.Click
        LayoutManager.AddParts_MeasLabel(PicMouseDownPoint, Nothing)        'レイアウト 測定値ラベルを追加
    End Sub
    '2013/01/11
    Private Sub MenuLayoutIoPicture_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutIoPicture.Click
        LayoutManager.AddParts_IoPicture(PicMouseDownPoint, Nothing)        'レイアウト ＩＯ表示器を追加
    End Sub
    'DL850 2015/10/28
    Private Sub MenuLayoutTrendGraph_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutTrendGraph.Click
        LayoutManager.AddParts_TrendGraph(PicMouseDownPoint, Nothing)       'レイアウト トレンドグラフを追加
    End Sub

    ''' <summary>
    ''' Has no effect; the item is hidden every time ContextMenuPic_Popup runs.
    ''' </summary>
    Private Sub MenuLayoutMeasComment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutMeasComment.Click
        '何もしない　ダミー
    End Sub
    Private Sub MenuLayoutAlarmHi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLayoutAlarmHi.Click
        LayoutManager.AddParts_AlarmHiLabel(PicMouseDownPoint, Nothing)     'レイアウトに、アラーム上限値ラベルを追加する
    End Sub
    Private Sub MenuLayoutAlarmLo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLayoutAlarmLo.Click
        LayoutManager.AddParts_AlarmLoLabel(PicMouseDownPoint, Nothing)     'レイアウトに、アラーム下限値ラベルを追加する
    End Sub
    Private Sub MenuLayoutAlarmOnOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLayoutAlarmOnOff.Click
        LayoutManager.AddParts_AlarmOnOff(PicMouseDownPoint, Nothing)       'レイアウトに、アラームON/OFFオブジェクトを追加する
    End Sub

    Private Sub MenuLayoutDispObject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutDispObject.Click
        LayoutManager.AddParts_DispObject(PicMouseDownPoint)                'レイアウト 表示可能なオブジェクトを追加
    End Sub
    Private Sub MenuLayoutComButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutComButton.Click
        LayoutManager.AddParts_ComButton(PicMouseDownPoint)                 'レイアウト 通信ボタンを追加
    End Sub
    Private Sub MenuLayoutComGridView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutComWindow.Click
        LayoutManager.AddParts_ComWindow(PicMouseDownPoint)                 'レイアウト 通信データウインドウを追加
    End Sub

    Private Sub MenuLayoutImageClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutImageClear.Click
        Me.LayoutManager.ImageClear()
    End Sub
    Private Sub MenuLayoutMonitorClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLayoutMonitorClear.Click
        Me.LayoutManager.MonitorClear()
    End Sub
    Private Sub MenuLayoutAllClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutAllClear.Click
        Me.LayoutManager.LayoutClearMenu()  'レイアウトクリア確認＆全てクリア
    End Sub

    ''' <summary>
    ''' The submenu item's text, for example "20", is parsed with CInt and becomes the layout grid
    ''' step; MenuChecked then moves the check to this item's index within its parent menu.
    ''' </summary>
    Private Sub ChangeGridWidth(ByVal sender As Object, ByVal e As System.EventArgs) 'グリッドの移動幅を修正
        Dim mi As MenuItem = CType(sender, MenuItem)
        Dim gwidth As Integer = CInt(mi.Text)
        Me.LayoutManager.Grid = gwidth                          'レイアウトマネージャ
        ModuleFormTool.MenuChecked(mi.Index, mi.Parent)         'メニュー選択状態を修正
    End Sub

    Private Sub MenuLayoutGraphic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLayoutGraphic.Click
        LayoutManager.AddParts_Graphic(PicMouseDownPoint, Nothing)          'レイアウト 測定値グラフィックを追加
    End Sub

    '20080926 追加
    Private Sub MenuLayoutEditEnable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLayoutEditEnable.Click
        ' The two edit items are checked so that only one is on at a time before the change is
        ' applied to every monitor; ContextMenuPic_Popup later rereads the real state from the
        ' layout manager.
        Me.MenuLayoutEditEnable.Checked = True
        Me.MenuLayoutEditDisable.Checked = False
        LayoutManager.AllMonitorLayoutMenuEditChange(True)
    End Sub
    Private Sub MenuLayoutEditDisable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLayoutEditDisable.Click
        Me.MenuLayoutEditEnable.Checked = False
        Me.MenuLayoutEditDisable.Checked = True
        LayoutManager.AllMonitorLayoutMenuEditChange(False)
    End Sub

    ''' <summary>
    ''' Shared by both menus; the check mark was set from IsFullScreen when the menu opened, so
    ''' passing its negation toggles full screen.
    ''' </summary>
    Friend Sub MenuLayoutScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLayoutScreen.Click, MenuLayoutScreenU.Click
        Dim mi As MenuItem = TryCast(sender, MenuItem)
        If mi Is Nothing Then Exit Sub

        CType(SystemManager.GetMainForm, FormMDI).DisplayFullScreen(Not mi.Checked)
    End Sub
    Private Sub MenuLayoutAppQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLayoutAppQuit.Click, MenuLayoutAppQuitU.Click
        ' Both quit items pass the click to the main form's full-screen quit handler.
        CType(SystemManager.GetMainForm, FormMDI).DisplayFullScreen_AppQuit(sender, e)
    End Sub

    'イメージの挿入 - Pictureコントロールの表示
    Private Sub MenuLayoutPicture_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutPicture.Click
        LayoutManager.AddParts_Picture(PicMouseDownPoint)
    End Sub
    ''' <summary>
    ''' Toggles the module explorer: closes it if an instance exists, otherwise opens it over the
    ''' main form.
    ''' </summary>
    Private Sub MenuLayoutExplorer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutExplorer.Click
        If FormModuleExplorer.IsInstance Then
            FormModuleExplorer.CloseForm()
        Else
            FormModuleExplorer.ShowForm(SystemManager.GetMainForm, SystemManager, 0, 0, 0, 0)
        End If
    End Sub
    Private Sub MenuLayoutTool_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutToolWindow.Click
        If DialogLayoutTool.IsInstance Then
            DialogLayoutTool.CloseForm()
        Else
            ' Opens the layout tool window with both managers, or closes it if it is already open.
            DialogLayoutTool.ShowForm(SystemManager.GetMainForm, SystemManager, LayoutManager)
        End If
    End Sub
    Private Sub MenuLayoutMemberClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutMemberClear.Click
        LayoutManager.ClearAllMeasMember()
    End Sub
  '--- モジュールリストに関連する処理 ---
    '型式リスト生成
    Private Function CreateTreeNode() As TreeNode

        ModuleListTreeNode = New TreeNode          '最初のノード
        SysDefine.SetPC(ModuleListTreeNode)
        AddModuleListTreeNode(SystemManager.GetRouteTreeNode, ModuleListTreeNode)
        ModuleListTreeNode.ExpandAll()
        Return ModuleListTreeNode
    End Function

    ''' <summary>
    ''' Walks the direct children of the route node. For each communication module, its measurement
    ''' modules are added directly under ListNode, so the communication module gets no node of its
    ''' own here. A measurement module is added as it is, and any other type is skipped.
    ''' </summary>
    Private Sub AddModuleListTreeNode(ByVal RouteNode As TreeNode, ByVal ListNode As TreeNode)
        'ツリーノードの構成は、
        '1) ルートノード
        '2) Com（ルートの子供）
        '3) 測定モジュール（Comの子供）

        RouteNode = RouteNode.FirstNode
        While Not RouteNode Is Nothing                                  'RouteNodeがNothingになれば終了
            With CType(RouteNode.Tag, IModule)
                If IsModuleTypeCom(.ModuleType) Then        'Routeの子供がCom？
                    Dim CMs As ClassMeasModule() = CType(RouteNode.Tag, ClassComModule).GetAllMeasModule
                    Dim i As Integer
                    ' GetUpperBound is -1 for an empty array, so a communication module with no
                    ' measurement modules adds nothing.
                    For i = 0 To CMs.GetUpperBound(0)
                        AddModuleListTreeNode_1Module(ListNode, CMs(i))
                    Next
                ElseIf IsModuleTypeMeas(.ModuleType) Then     'Com以外
                    AddModuleListTreeNode_1Module(ListNode, CType(RouteNode.Tag, IModule))
                End If
            End With
            RouteNode = RouteNode.NextNode
        End While

    End Sub

    ''' <summary>
    ''' Every module node is created here: it sets the Tag that all handlers rely on, sets the icon
    ''' for both the normal and selected states, and attaches the module's event handlers.
    ''' </summary>
    Private Function AddModuleListTreeNode_1Module(ByVal DestNode As TreeNode, ByVal im As IModule) As TreeNode
        'ルートを1つ追加（モジュール）
        Dim CurrentNode As TreeNode = DestNode.Nodes.Add(SysDefine.MakeViewText(im))          '返り値：追加したノード
        With CurrentNode
            .Tag = im  '参照情報：モジュールオブジェクトの参照
            'イメージインデックス
            .ImageIndex = SysDefine.GetImageIndex(im.ModuleType)
            .SelectedImageIndex = .ImageIndex
            '通信モジュールで、通信を無効にしていたら色を変える
            If IsModuleTypeCom(im.ModuleType) AndAlso CType(im, ClassComModule).Enabled = False Then .ForeColor = Color.Red
            AddHandlerModuleEvent(.Tag)
        End With: Return CurrentNode
    End Function

    ''' <summary>
    ''' Servers raise Removed; communication modules also raise AddedModuleAuto and UpdateSetting.
    ''' Any type that is neither a server nor a communication module is cast to ClassMeasModule, so
    ''' an object of another type throws InvalidCastException.
    ''' </summary>
    Private Sub AddHandlerModuleEvent(ByVal Obj As Object)
        Dim ObjModuleType As Integer = CType(Obj, IModule).ModuleType
        If IsModuleTypeServer(ObjModuleType) Then
            AddHandler CType(Obj, ClassComServer).Removed, AddressOf Module_Removing
        ElseIf IsModuleTypeCom(ObjModuleType) Then
            AddHandler CType(Obj, ClassComModule).Removing, AddressOf Module_Removing
            AddHandler CType(Obj, ClassComModule).AddedModuleAuto, AddressOf Module_AddedModuleAuto
            AddHandler CType(Obj, ClassComModule).UpdateSetting, AddressOf Module_UpdateSetting
        Else
            AddHandler CType(Obj, ClassMeasModule).Removing, AddressOf Module_Removing
            AddHandler CType(Obj, ClassMeasModule).UpdateSetting, AddressOf Module_UpdateSetting
        End If
    End Sub
    ''' <summary>
    ''' Mirrors AddHandlerModuleEvent; RemoveHandler for a delegate that was never added has no
    ''' effect, which lets RemoveHandlerModuleEventAll cover modules that have no node.
    ''' </summary>
    Private Sub RemoveHandlerModuleEvent(ByVal Obj As Object)
        Dim ObjModuleType As Integer = CType(Obj, IModule).ModuleType
        If IsModuleTypeServer(ObjModuleType) Then
            RemoveHandler CType(Obj, ClassComServer).Removed, AddressOf Module_Removing
        ElseIf IsModuleTypeCom(ObjModuleType) Then
            RemoveHandler CType(Obj, ClassComModule).Removing, AddressOf Module_Removing
            RemoveHandler CType(Obj, ClassComModule).AddedModuleAuto, AddressOf Module_AddedModuleAuto
            RemoveHandler CType(Obj, ClassComModule).UpdateSetting, AddressOf Module_UpdateSetting
        Else
            RemoveHandler CType(Obj, ClassMeasModule).Removing, AddressOf Module_Removing
            RemoveHandler CType(Obj, ClassMeasModule).UpdateSetting, AddressOf Module_UpdateSetting
        End If
    End Sub

    ''' <summary>
    ''' The node is located by its Tag; handlers are detached only when a node is found, since a
    ''' module without a node never had them attached here.
    ''' </summary>
    Private Sub Module_Removing(ByVal sender As Object)
        If ModuleListTreeNode Is Nothing = False Then
            Dim n As TreeNode = SearchTreeNode(ModuleListTreeNode, sender)
            If n Is Nothing = False Then
                n.Remove()
                RemoveHandlerModuleEvent(sender)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The new module is added only if its communication module has a node; EnsureVisible expands
    ''' the parents and scrolls to the new node.
    ''' </summary>
    Private Sub Module_AddedModuleAuto(ByVal sender As ClassComModule, ByVal AddedModule As ClassMeasModule)
        Dim n As TreeNode = SearchTreeNode(ModuleListTreeNode, sender)
        If n Is Nothing = False Then
            n = AddModuleListTreeNode_1Module(n, CType(AddedModule, IModule))
            n.EnsureVisible()
        End If
    End Sub

    ''' <summary>
    ''' Two overloads match the UpdateSetting signatures of communication and measurement modules;
    ''' both only rebuild the node text.
    ''' </summary>
    Private Sub Module_UpdateSetting(ByVal sender As ClassComModule)
        Dim n As TreeNode = SearchTreeNode(ModuleListTreeNode, sender)
        If n Is Nothing = False Then
            n.Text = SysDefine.MakeViewText(sender)
        End If
    End Sub

    Private Sub Module_UpdateSetting(ByVal sender As ClassMeasModule, ByVal fMemberChanged As Boolean)
        Dim n As TreeNode = SearchTreeNode(ModuleListTreeNode, sender)
        If n Is Nothing = False Then
            n.Text = SysDefine.MakeViewText(sender)
        End If
    End Sub

    ''' <summary>
    ''' Walks every server, communication module and measurement module known to the system manager
    ''' rather than the tree nodes, so handlers are removed for modules whose nodes were already
    ''' gone.
    ''' </summary>
    Private Sub RemoveHandlerModuleEventAll()
        Dim Server As ClassComServer() = SystemManager.GetAllComServer
        Dim Com As ClassComModule() = SystemManager.GetAllComModule
        Dim i As Integer
        For i = 0 To Server.GetUpperBound(0)
            RemoveHandlerModuleEvent(Server(i))
        Next
        For i = 0 To Com.GetUpperBound(0)
            RemoveHandlerModuleEvent(Com(i))
            Dim Meas As ClassMeasModule() = Com(i).GetAllMeasModule
            Dim j As Integer
            For j = 0 To Meas.GetUpperBound(0)
                RemoveHandlerModuleEvent(Meas(j))
            Next
        Next
    End Sub


    '----------- レイアウト -----------
    Public Function GetLayoutOwnerControl() As ScrollableControl
        ' Returns Panel1 typed as ScrollableControl, so callers can use its scrolling.
        Return LayoutOwnerControl
    End Function
    Public Function GetLayoutPictureBox() As PictureBox
        Return LayoutPictureBox
    End Function

    'モジュールリストの見え隠れを制御する
    Public Property ModuleListVisible() As Boolean
        Get
            Return _ModuleListVisible
        End Get
        Set(ByVal value As Boolean)
            _ModuleListVisible = value
            LayoutOwnerControl.Visible = False
            Dim sc As SplitContainer = Me.SplitContainer1
            If value Then
                sc.SplitterDistance = BackupSplitterDistance
                sc.SplitterWidth = 4
                sc.IsSplitterFixed = False
            Else
                BackupSplitterDistance = sc.SplitterDistance
                sc.SplitterDistance = 0
                sc.SplitterWidth = 1
                sc.IsSplitterFixed = True
            End If
            'レイアウト表示コントロール再配置
            LayoutOwnerControl.Visible = True
        End Set
    End Property

    ''' <summary>
    ''' The layout manager's tree node object is added directly, so the tree shows the manager's own
    ''' nodes; its first child is shown blue with a tooltip to mark it as the top view.
    ''' </summary>
    Private Sub LayoutInit()
        LayoutTreeView.Nodes.Add(LayoutManager.GetLayoutTreeNode())
        LayoutTreeView.SelectedNode = LayoutTreeView.Nodes(0)
        LayoutTreeView.ExpandAll()
        With LayoutManager.GetLayoutTreeNode.FirstNode
            .ForeColor = Color.Blue         '色をトップビューにあわせる
            .ToolTipText = FormModuleList_Res.Res_ToolTipText 'メニューバーをクリックするとトップビューが表示されます
        End With
        TopViewCheckTool.SetToolTip(TopViewCheck, FormModuleList_Res.Res_ViewCheck)
    End Sub

    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' Loads the selected layout and shows its name; this runs from the layout context menu
        ' item.
        LayoutManager.LoadLayout(LayoutTreeView.SelectedNode)
        LabelCurrentLayoutName.Text = LayoutManager.CurrentLayout.CurrentLayoutName
    End Sub
    Private Sub LayoutTreeView_NodeMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles LayoutTreeView.NodeMouseDoubleClick
        '2013/03/15　追加
        If Module9768Option.IsOptionLockedLinkButton Then
            Exit Sub
        End If
        LayoutManager.LoadLayout(LayoutTreeView.SelectedNode)
        LabelCurrentLayoutName.Text = LayoutManager.CurrentLayout.CurrentLayoutName
    End Sub

    Private Sub Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        ' The name is read before deleting, because the node is gone afterwards. If the deleted
        ' layout was the current one, the top view is loaded so that a current layout still
        ' exists.
        Dim tmpName As String = LayoutTreeView.SelectedNode.Text
        LayoutManager.DeleteLayout(LayoutTreeView.SelectedNode)
        If tmpName = LayoutManager.CurrentLayout.CurrentLayoutName Then
            LayoutManager.LoadLayout(ClassLayoutManager.TOP_LAYOUT_VIEW, True)
            LabelCurrentLayoutName.Text = LayoutManager.CurrentLayout.CurrentLayoutName
        End If
    End Sub
    ''' <summary>
    ''' In manage mode only, the right-clicked node is selected for the menu handlers; the node at
    ''' TopNode gets the top-view menu and every other node gets the layout menu.
    ''' </summary>
    Private Sub LayoutTreeView_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LayoutTreeView.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If ModuleAppSetting.IsManageMode = False Then   '管理モードでなければ、右クリック無効
                LayoutTreeView.ContextMenu = Nothing
                Exit Sub
            End If
            Dim TargetNode As TreeNode = LayoutTreeView.GetNodeAt(e.X, e.Y)
            If TargetNode Is Nothing Then   '何もない場所でクリックされていたらメニューを解除する
                LayoutTreeView.ContextMenu = Nothing
            Else
                If TargetNode.Bounds.Contains(e.X, e.Y) Then        '右クリックメニュー
                    If TargetNode.IsSelected = False Then LayoutTreeView.SelectedNode = TargetNode      '他を選択していたら入れ替え
                    If TargetNode Is LayoutTreeView.TopNode = False Then
                        LayoutTreeView.ContextMenu = LayoutMenu                    'プルダウン/レイアウト用
                    Else
                        LayoutTreeView.ContextMenu = TopLayoutMenu                  'プルダウン/トップビュー用
                    End If
                Else
                    LayoutTreeView.ContextMenu = Nothing
                End If
            End If
        End If
    End Sub

    Private Sub TopViewCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopViewCheck.CheckedChanged
        ' The main form must be a FormMDI; DirectCast throws otherwise.
        DirectCast(SystemManager.GetMainForm, FormMDI).TopViewButtonVisible = TopViewCheck.Checked 'トップビューボタンの表示を切り替える
    End Sub

    '2012-10-09　英語リソース化後につき、イニシャル変数に値セット
    Private Sub InitResources()
        Me.MenuItemSetting.Text = String.Empty                      'モジュールの設定...
        Me.MenuItem2354WriteConfigToCF.Text = FormModuleList_Res.Res_2354WriteConfigToCF 'PC→CF設定書き込み
        Me.Menu2354CfView.Text = FormModuleList_Res.Res_2354CfBrowse   '2354本体CFカード閲覧
        Me.MenuItemMonitor.Text = FormModuleList_Res.Res_Monitor       'モニターを開く
        Me.MenuItemSave.Text = FormModuleList_Res.Res_Save             'メモリー中の全データを取得...
        Me.MenuCommEnabled.Text = FormModuleList_Res.Res_CommDisable   '通信を無効にする
        Me.MenuItemComm.Text = FormModuleList_Res.Res_Comm             '通信状態の表示
        Me.MenuItemMail.Text = FormModuleList_Res.Res_Mail             'メール設定...
        Me.TabPage1.Text = FormModuleList_Res.Res_ModuleList           'モジュールリスト
        Me.TabPage1.ToolTipText = FormModuleList_Res.Res_ModuleListToolTip  '設定された全てのモジュールをリストする
        Me.TabPage2.Text = FormModuleList_Res.Res_LayOutList           'レイアウトリスト
        Me.TabPage2.ToolTipText = FormModuleList_Res.Res_LayOutListToolTip  '設定された全てのレイアウトをリストする
        Me.TopViewCheck.Text = FormModuleList_Res.Res_TopViewCheck     'トップビューボタンの表示
        Me.MenuItem2.Text = FormModuleList_Res.Res_Repair              '復元
        Me.MenuItem6.Text = FormModuleList_Res.Res_Erase               '削除
        Me.ButtonCreateLayout.Text = FormModuleList_Res.Res_NewLayoutButton  '新規レイアウト
        Me.MenuLayoutSave.Text = FormModuleList_Res.Res_LayoutSave           'レイアウトの保存...
        Me.MenuLayoutOverwrite.Text = FormModuleList_Res.Res_LayoutOverwrite 'レイアウトメニューの上書き保存
        Me.MenuLayoutSaveAs.Text = FormModuleList_Res.Res_LayoutSaveAs       '名前を付けて保存     
        Me.MenuLayoutScreen.Text = FormModuleList_Res.Res_LayoutScreen       'full screen
        Me.MenuLayoutScreenU.Text = FormModuleList_Res.Res_LayoutScreen       'full screen
        Me.MenuLayoutEdit.Text = FormModuleList_Res.Res_LayoutEdit           '画面編集
        Me.MenuLayoutEditEnable.Text = FormModuleList_Res.Res_LayoutEditEnable       '画面編集 すべて許可
        Me.MenuLayoutEditDisable.Text = FormModuleList_Res.Res_LayoutEditDisable       '画面編集 すべて禁止
        Me.MenuLayoutImage.Text = FormModuleList_Res.Res_LayoutImage         '背景画像を変更
        Me.MenuLayoutBackColor.Text = FormModuleList_Res.Res_LayoutBackColor 'レイアウト背景色
        Me.MenuLayoutParts.Text = FormModuleList_Res.Res_LayoutParts         'レイアウトパーツの追加
        Me.MenuLayoutComment.Text = FormModuleList_Res.Res_LayoutComment     'コメントの挿入
        Me.MenuLayoutMeas.Text = FormModuleList_Res.Res_LayoutMeas           '測定値ラベルの挿入
        Me.MenuLayoutGraphic.Text = FormModuleList_Res.Res_LayoutGraphic          '測定値グラフィックの挿入
        Me.MenuLayoutIoPicture.Text = FormModuleList_Res.Res_LayoutIoPicture       'ON/OFF表示器の挿入2013/01/11
        Me.MenuLayoutButton.Text = FormModuleList_Res.Res_LayoutButton       'ボタンの挿入
        Me.MenuLayoutPicture.Text = FormModuleList_Res.Res_LayoutPicture     'イメージの挿入 - Pictureコントロールの表示
        Me.MenuLayoutComWindow.Text = FormModuleList_Res.Res_LayoutComWindow 'Com Window
        Me.MenuLayoutComButton.Text = FormModuleList_Res.Res_LayoutComButton 'レイアウトメニューの通信ボタン
        Me.MenuLayoutMove.Text = FormModuleList_Res.Res_LayoutMove           'レイアウトパーツのグリッド移動量
        Me.MenuLayoutClear.Text = FormModuleList_Res.Res_LayoutClear         'レイアウトのクリア
        Me.MenuLayoutImageClear.Text = FormModuleList_Res.Res_LayoutImageClear    'レイアウトメニューの背景画像クリア
        Me.MenuLayoutMonitorClear.Text = FormModuleList_Res.Res_LayoutMonitorClear  'レイアウトメニューのモニター、レイアウトパーツクリア
        Me.MenuLayoutAllClear.Text = FormModuleList_Res.Res_LayoutAllClear           'レイアウトメニューの全てをクリア
        Me.MenuLayoutAppQuit.Text = FormModuleList_Res.Res_LayoutAppQuit           'アプリの終了
        Me.MenuLayoutAppQuitU.Text = FormModuleList_Res.Res_LayoutAppQuit           'レイアウトメニューのアプリケーション終了
        Me.MenuLayoutExplorer.Text = FormModuleList_Res.Res_Explorer           'レイアウトメニューのエクスプローラの表示
        Me.MenuLayoutMemberClear.Text = FormModuleList_Res.Res_MemberClear     '測定項目の参照設定を全てクリア
        Me.MenuLayoutToolWindow.Text = FormModuleList_Res.Res_ToolWindow
        Me.MenuLayoutDispObject.Text = FormModuleList_Res.Res_DispObject
        Me.MenuItem13.Text = FormModuleList_Res.Res_MonitorWindow
        Me.MenuLayoutTrendGraph.Text = FormModuleList_Res.Res_TrendGraph       'トレンドグラフ設定
        Me.MenuVCalcAdd.Text = FormModuleList_Res.Res_AddCalc
    End Sub

    Private Sub MenuLayoutCommandButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLayoutCommandButton.Click
        ' Like the other insert commands, the button is placed at the position of the right click
        ' that opened the menu.
        LayoutManager.AddParts_CommandButton(PicMouseDownPoint)             'レイアウト コマンドボタンを追加
    End Sub

End Class
