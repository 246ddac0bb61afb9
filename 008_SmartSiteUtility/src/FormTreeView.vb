' Provides the map editor window: it shows the module tree held by a ClassModuleManager and lets
' the user add modules from menus or by dragging icons from ListViewDrag onto the tree. It also
' lets the user edit or remove modules, save the map and send settings. Load takes the manager
' from the form's Tag, builds the menus and fills the tree. Each tree selection made outside a
' drag then runs Menu_AddSettings and DrawPicture, which decide which module types may be added
' under the node and list the selected communication module's measurement modules. Every edit sets
' fEdit, so closing or sending asks to save through SaveSetting. After a save, CheckSendComModule
' fills SendList and highlights modules whose settings still need sending; while recording,
' EditDisable turns off the editing paths.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Lib.ModuleFormTool
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.SysDefine
Imports SmartSiteUtility.My.Resources
Imports Res_Common = Brilavel.SmartSite.MainObject.My.Resources.Res_Common

Public Class FormTreeView

#Region "Menu Setting"

    ''' <summary>
    ''' Upper bound of AddMeasItem, so the list view's add submenu holds 13 entries, cloned from
    ''' DragModule indexes 0 through 12 (types 0, 1, 2, 3, 4, 15, 14, 5, 13, 10, 11, 12, 102).
    ''' </summary>
    Private Const MAX_INDEX_MEAS As Integer = 12

    ''' <summary>
    ''' Index whose DragModule entry is type 102 (DragModule(12) = 102). Menu_AddSettings forces it
    ''' enabled for plain nodes, and MenuVirtualModuleVisible hides it by setting, so it must change
    ''' together with DragModule's order.
    ''' </summary>
    Private Const INDEX_CALC As Integer = 12


    'メニュー設定用
    Private AddMenuItem() As MenuItem       'メニュー 追加メニュー
    ''' <summary>
    ''' Copy of AddMenuItem for the tree's context menu, with the same order and Tag values;
    ''' Menu_AddSettings copies each Enabled state across.
    ''' </summary>
    Private AddContextItem() As MenuItem    'Contextメニュー 追加メニュー
    ''' <summary>
    ''' Add submenu of the list view's context menu, made of MAX_INDEX_MEAS + 1 clones of the first
    ''' AddMenuItem entries.
    ''' </summary>
    Private AddMeasItem() As MenuItem       'Measメニュー 追加メニュー

    ' メニュー用文字列

    Private MenuItemEditText() As String = { _
    Res_TreeView.Res_ComSetting, _
    Res_Common.Res_Dash, _
    Res_Common.Res_add, _
    Res_Common.Res_Dash, _
    Res_Common.Res_delete, _
    Res_Common.Res_Dash, _
    Res_TreeView.Res_SendSetting}

    ' メニュー用イベントハンドラー

    Private MenuItemEditHandler() As EventHandler = {New EventHandler(AddressOf MenuEditSetting_Click), _
                                                    Nothing, _
                                                    Nothing, _
                                                    Nothing, _
                                                    New EventHandler(AddressOf MenuEditRemove_Click), _
                                                    Nothing, _
                                                    New EventHandler(AddressOf MenuEditSend_Click)}

    ''' <summary>
    ''' MenuItemEditText and MenuItemEditHandler are parallel by index: 0 is settings, 2 is the add
    ''' submenu (no handler, its children carry the clicks), 4 is delete, 6 is send, and the odd
    ''' indexes are separators without handlers. These constants pick entries from MenuItemEdit and
    ''' MenuItemEditContext, so they must follow that order.
    ''' </summary>
    Private Const INDEX_MENU_SETTING As Integer = 0
    Private Const INDEX_MENU_ADD As Integer = +2
    Private Const INDEX_MENU_SEND As Integer = +6

    ''' <summary>
    ''' Built by MenuAddItem from the text array; MenuItemEditContext holds clones of the same items
    ''' for the tree's context menu, so enable changes are applied to both arrays.
    ''' </summary>
    Private MenuItemEdit() As System.Windows.Forms.MenuItem
    Private MenuItemEditContext() As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' True between StartDragDrop and EndDragDrop. TreeView1_AfterSelect skips its menu and list
    ''' updates while it is set, because GiveFeedback changes the selection as the cursor passes
    ''' over nodes.
    ''' </summary>
    Private Drag As Boolean
    ''' <summary>
    ''' Tree selection captured at each mouse down on ListViewDrag, restored by TreeView1_DragLeave
    ''' when a drag leaves the tree.
    ''' </summary>
    Private SelectedNode As TreeNode    '選択アイテム
    ''' <summary>
    ''' Point.Empty means no left press is pending; ListViewDrag_MouseMove starts a drag only from a
    ''' recorded press and resets it afterwards.
    ''' </summary>
    Private MouseDownPoint As Point = Point.Empty

    ''' <summary>
    ''' Taken from the form's Tag in Load; every tree, add, remove and save operation goes through
    ''' it, so Tag must hold a ClassModuleManager before the form loads.
    ''' </summary>
    Private ModuleManager As ClassModuleManager
    Private IsRecording As Boolean
    ''' <summary>
    ''' Copied from IsRecording in Load. When True, the edit menu is hidden, save and advanced
    ''' settings are disabled, and context menus are removed. Drag start and list double-click
    ''' editing are also refused.
    ''' </summary>
    Private EditDisable As Boolean  '設定エディタで設定変更不可[True]に設定する

    ' Drag and drop用モジュールタイプ
    Shared DragModule() As Integer = {0, 1, 2, 3, 4, 15, 14, 5, 13, 10, 11, 12, 102, 7, 8, 9, 16, 207, _
                                      110, 121, 122, 111, 123, 124, 112, 113, 17, _
                                      114, 115, 116, 117, 118, 119, 120}   'Drag and drop用モジュールタイプ／ユーザー選択順


    '設定変更の有無 Dialogの終了で必要な時のみ保存する
    Private fEdit As Boolean


    Public Sub New()

        AutoScaleModeSetting(Me)

        ' この呼び出しは、コンポーネント デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。    
        DefaultFontSetting(Me)   'フォントサイズ監視処理初期化

        ' Resource切り換え
        InitResources()

    End Sub


#End Region

    Private Sub FormTreeView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        'ローディング開始

        '     ********** タグ管理 0.メイン設定インスタンス取得
        ModuleManager = Tag

        ' Each communication module gets MapEditor_Init here, and FormTreeView_Closed calls
        ' MapEditor_Close on the modules the manager returns then, so the two calls stay paired.
        Dim comArray As ClassComModule() = ModuleManager.GetAllComModule()
        For i = 0 To comArray.Length - 1
            comArray(i).MapEditor_Init()
        Next

        '     ********** コントロール制約初期化
        '     ********** モジュール編集　ListViewのタイプリスト中でEDエディター用の初期化を行う。
        InitListViewDrag()      '　***********V.05.10 リソース　対応

        '     ********** 描画処理 ドラッグアンドドロップ
        '     ********** タグ管理 2a.ドラッグアイコン設定
        Dim p = PictureDragIcon
        ' The drag icon is a picture box kept above the other controls and moved with the cursor
        ' by DrawDragDropIcon; it stays hidden until a drag gives feedback.
        Me.Controls.Add(PictureDragIcon)
        p.BringToFront()
        p.Size = New Drawing.Size(32, 32)
        p.BackColor = Color.Transparent
        p.Visible = False

        ' Must run before the tree is filled: selecting the root below raises AfterSelect, whose
        ' Menu_AddSettings reads AddMenuItem and MenuItemEdit.
        MenuAddItem()
        '     ********** タグ管理 2.TreeView
        Dim tv = TreeView1

        tv.BeginUpdate()
        tv.ImageList = SysDefine.GetImageList_32x32Module()
        tv.Nodes.Clear()
        tv.Nodes.Add(ModuleManager.GetRouteTreeNode)

        ' Selecting the root fires AfterSelect with Drag False, which sets the add-menu enables
        ' for the root and fills ListViewModule through DrawPicture.
        tv.SelectedNode = tv.Nodes(0)

        tv.ExpandAll()
        tv.EndUpdate()

        'レコード中かどうか
        If ModuleManager.GetSystemManager().IsRecording Then
            'レコード中だったら
            IsRecording = True
        End If

        'ローディング完了
        EditDisable = IsRecording


        ' The list view's context menu is removed once here, while the tree's is cleared on each
        ' mouse down in TreeView1_MouseDown.
        If EditDisable Then
            MenuEdit.Visible = False
            MenuHighLevelSetting.Enabled = False
            MenuSave.Enabled = False
            ' Contextメニュー消し
            ListViewModule.ContextMenu = Nothing
        End If


    End Sub

    Private Sub FormTreeView_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        If EditDisable Then
            MsgBox(Res_TreeView.Res_EditDisable, MsgBoxStyle.Information)
        Else
            '追加11.20レコード中かどうか
            If IsRecording Then
                'レコード中だったら
                MsgBox(Res_TreeView.Res_Recording1 & vbCrLf & vbCrLf & _
                       Res_TreeView.Res_Recording2 & vbCrLf & _
                       Res_TreeView.Res_Recording3, MsgBoxStyle.Information)
            End If
        End If

    End Sub

    Private Sub FormTreeView_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only user and MDI-parent closes prompt; other close reasons skip both the save question
        ' and the send warning.
        If e.CloseReason = CloseReason.UserClosing Or e.CloseReason = CloseReason.MdiFormClosing Then
            ' No closes without saving and also skips the send warning below. Cancel keeps the
            ' form open. Yes saves, but keeps the form open if SaveSetting returns False because
            ' map errors were shown.
            If GetDoEdit() Then
                Select Case MsgBox(Res_TreeView.Res_FormClosing, MsgBoxStyle.YesNoCancel)
                    Case MsgBoxResult.No
                        Exit Sub

                    Case MsgBoxResult.Cancel
                        e.Cancel = True
                        Exit Sub

                    Case MsgBoxResult.Yes
                        If SaveSetting() = False Then
                            e.Cancel = True
                            Exit Sub
                        End If
                End Select
            End If
            ' SendList is filled only by CheckSendComModule after a successful save, so this
            ' warning concerns modules saved but not yet sent; DoneReSend removes each one after a
            ' successful send.
            If GetSendComModuleCount() > 0 Then
                If Module9768Option.IsOptionHQEnabled() = False Then

                    'ルート選択
                    TreeView1.SelectedNode = TreeView1.Nodes(0)
                    ' ツリーを開く
                    TreeView1.ExpandAll()

                    ' The root is selected and the tree expanded first so the highlighted nodes
                    ' are visible. No is the default button, and only Yes lets the close continue;
                    ' any other answer cancels it.
                    Select Case MsgBox(Res_TreeView.Res_ComModuleCountGT01 & vbCrLf & _
                                       Res_TreeView.Res_ComModuleCountGT02 & vbCrLf & vbCrLf & _
                                       Res_TreeView.Res_ComModuleCountGT03 & vbCrLf & _
                                       Res_TreeView.Res_ComModuleCountGT04, _
                                       MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2)

                        Case MsgBoxResult.No
                            e.Cancel = True
                        Case MsgBoxResult.Yes
                        Case Else
                            e.Cancel = True
                    End Select

                End If
            End If
        End If
    End Sub

    Private Sub FormTreeView_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        Dim comArray As ClassComModule() = ModuleManager.GetAllComModule()
        For i = 0 To comArray.Length - 1
            comArray(i).MapEditor_Close()
        Next

        'タグ管理 2.TreeView
        TreeView1.Nodes.Clear()
    End Sub

    Private Sub FormTreeView_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If (TreeView1.Width < 150) Then
            ListViewModule.Width = 150
        End If
    End Sub

#Region "Menu Edit"

    ''' <summary>
    ''' メニュー構造設定
    ''' 2018.08 20-17 配置算出済み追加モジュール 追加
    ''' 2018.10 20-44 CPK / 打力計算モジュール 追加
    ''' </summary>
    Private Sub MenuAddItem()

        '    ' メニュー設定

        ReDim MenuItemEdit(MenuItemEditText.GetUpperBound(0)) '"EDEditorOnly"分
        ' Both menus get one item per entry of MenuItemEditText, separators included.
        ReDim MenuItemEditContext(MenuItemEditText.GetUpperBound(0)) '"EDEditorOnly"分

        For index As Integer = 0 To MenuItemEdit.GetUpperBound(0)
            MenuItemEdit(index) = New MenuItem
            MenuItemEdit(index).Text = MenuItemEditText(index)
            'ContextMenuは QuckCloneMenuを使用して生成
            MenuItemEditContext(index) = MenuItemEdit(index).CloneMenu
            If Not MenuItemEditHandler(index) Is Nothing Then
                AddHandler MenuItemEdit(index).Click, MenuItemEditHandler(index)
                AddHandler MenuItemEditContext(index).Click, MenuItemEditHandler(index)
            End If
        Next

        ' 追加メニュー申請＆選択モジュール設定メニュー
        MenuEdit.MenuItems.AddRange(MenuItemEdit)
        TreeView1_ContextMenu.MenuItems.AddRange(MenuItemEditContext)

        ' One add entry per DragModule type, in DragModule's order. Tag carries the module type
        ' that MenuAddModule_Click passes to AddModule.
        ReDim AddMenuItem(DragModule.GetUpperBound(0))
        ReDim AddContextItem(DragModule.GetUpperBound(0))

        For index As Integer = 0 To AddMenuItem.GetUpperBound(0)
            AddMenuItem(index) = New MenuItem
            AddMenuItem(index).Text = GetDefaultModuleName(DragModule(index))
            AddMenuItem(index).Tag = DragModule(index)
            AddContextItem(index) = AddMenuItem(index).CloneMenu()
            AddContextItem(index).Tag = DragModule(index)
            AddHandler AddMenuItem(index).Click, AddressOf MenuAddModule_Click
            AddHandler AddContextItem(index).Click, AddressOf MenuAddModule_Click
        Next

        MenuItemEdit(INDEX_MENU_ADD).MenuItems.AddRange(AddMenuItem)
        MenuItemEditContext(INDEX_MENU_ADD).MenuItems.AddRange(AddContextItem)

        ' The list view's add submenu covers only DragModule indexes 0 to MAX_INDEX_MEAS and gets
        ' no AddHandler of its own. Its items are cloned from entries that already have their
        ' Click handler attached, and Tag is copied again so MenuAddModule_Click can read the type
        ' from the clicked clone.
        ReDim AddMeasItem(MAX_INDEX_MEAS)

        For index As Integer = 0 To AddMeasItem.GetUpperBound(0)
            AddMeasItem(index) = AddMenuItem(index).CloneMenu()
            AddMeasItem(index).Tag = AddMenuItem(index).Tag
        Next
        ListViewModule_add.MenuItems.AddRange(AddMeasItem)

    End Sub

    ''' <summary>
    ''' モジュールの追加可否 更新
    ''' 2016.08 -17 配置算出済み追加モジュール
    ''' 
    ''' </summary>
    ''' <param name="SelectedNode"></param>
    ''' <remarks></remarks>
    Private Sub Menu_AddSettings(ByVal SelectedNode As TreeNode)

        ' Decides which types may be added under the given node from the node's module type, then
        ' mirrors the result into the context menu. The node's Tag must be an IModule.
        Dim iModuleType As Integer = CType(SelectedNode.Tag, IModule).ModuleType

        ' モジュールの追加可否設定処理
        If IsModuleTypeVirtualCom(iModuleType) Then  ' 2 仮想計算モジュール
            ' Under a virtual communication node, only virtual calculation types are offered.
            For index As Integer = 0 To AddMenuItem.GetUpperBound(0)
                AddMenuItem(index).Enabled = IsModuleTypeVirtualCalc(DragModule(index))
            Next
        ElseIf IsModuleTypeAir(iModuleType) Then    ' 配置算出済モジュールに計測モジュールを追加　2016.08-03 計算モジュール追加
            ' Under an Air-type node, type 7 and measurement types that are not virtual
            ' calculation types are offered.
            For index As Integer = 0 To AddMenuItem.GetUpperBound(0)
                Dim iNewModuleType As Integer = CType(AddMenuItem(index).Tag, Integer)
                AddMenuItem(index).Enabled = iNewModuleType = 7 OrElse (IsModuleTypeMeas(iNewModuleType) = True AndAlso IsModuleTypeVirtualCalc(iNewModuleType) = False)
            Next
        ElseIf IsModuleTypeWir(iModuleType) Then    ' 配線算出済モジュールに計測モジュールを追加　2016.08-03 計算モジュール追加
            ' Under a Wir-type node, the same rule applies without the type 7 exception.
            For index As Integer = 0 To AddMenuItem.GetUpperBound(0)
                Dim iNewModuleType As Integer = CType(AddMenuItem(index).Tag, Integer)
                AddMenuItem(index).Enabled = IsModuleTypeMeas(iNewModuleType) = True AndAlso IsModuleTypeVirtualCalc(iNewModuleType) = False
            Next
        ElseIf IsModuleTypeServer(iModuleType) Then   ' サーバーモジュール
            ' Under a server node, only communication types are offered.
            For index As Integer = 0 To AddMenuItem.GetUpperBound(0)
                AddMenuItem(index).Enabled = IsModuleTypeCom(DragModule(index))
            Next
        Else
            ' Any other node offers every non-measurement type. The entry at INDEX_CALC (type 102)
            ' is then enabled after the loop, whatever the loop set for it.
            For index As Integer = 0 To AddMenuItem.GetUpperBound(0)
                AddMenuItem(index).Enabled = Not IsModuleTypeMeas(DragModule(index))
            Next
            AddMenuItem(INDEX_CALC).Enabled = True
        End If

        For index As Integer = 0 To AddMenuItem.GetUpperBound(0)
            ' Keeps the context copies in step, index by index, with the main add menu.
            AddContextItem(index).Enabled = AddMenuItem(index).Enabled
        Next

        ' その他のメニュー設定
        Dim IsPC As Boolean = IsModuleTypePC(iModuleType) = False
        ' Add stays enabled on every node. Each other edit item is enabled only when the node is
        ' not a PC-type module; IsPC holds that negated test.
        For index As Integer = 0 To MenuItemEdit.GetUpperBound(0)
            If index = INDEX_MENU_ADD Then  'メニュー追加
                MenuItemEdit(index).Enabled = True
                MenuItemEditContext(index).Enabled = True
            Else
                MenuItemEdit(index).Enabled = IsPC
                MenuItemEditContext(index).Enabled = IsPC
            End If
        Next


    End Sub

    Private Sub MenuEdit_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEdit.Popup

        Dim SelectedNode = TreeView1.SelectedNode

        If Not SelectedNode Is Nothing Then
            ' IsVirtualCom holds the negated test. Settings and send are enabled only for nodes
            ' that are not virtual communication modules, and send also needs
            ' Module9768Option.IsOptionHQEnabled to return False. TreeView1_MouseDown applies the
            ' same rule to the context copies.
            Dim IsVirtualCom As Boolean = Not IsModuleTypeVirtualCom(CType(SelectedNode.Tag, IModule).ModuleType)
            MenuItemEdit(INDEX_MENU_SETTING).Enabled = IsVirtualCom
            MenuItemEdit(INDEX_MENU_SEND).Enabled = IsVirtualCom AndAlso Not Module9768Option.IsOptionHQEnabled()

            ' Re-reads the setting on each popup, so a change takes effect without rebuilding the
            ' menus.
            MenuVirtualModuleVisible()

        End If

    End Sub

    ''' <summary>
    ''' Shared by the tree's and the list view's context menus so both apply the same visibility
    ''' before showing.
    ''' </summary>
    Private Sub TreeView1_ContextMenu_Popup(sender As Object, e As EventArgs) Handles TreeView1_ContextMenu.Popup, ListViewModule_ContextMenu.Popup

        MenuVirtualModuleVisible()

    End Sub

    Private Sub MenuVirtualModuleVisible()

        ' Hides the type 102 entry in all three add menus unless DispVirtualCalcModule is set,
        ' matching the filter in InitListViewDrag.
        Dim Visible = ModuleAppSetting.DispVirtualCalcModule
        AddMenuItem(INDEX_CALC).Visible = Visible
        AddContextItem(INDEX_CALC).Visible = Visible
        AddMeasItem(INDEX_CALC).Visible = Visible

    End Sub

    'メニューのモジュール選択
    Private Sub MenuAddModule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Tag holds the module type set in MenuAddItem and is converted back to Integer here.
        Dim iModule As Integer = CType(sender, MenuItem).Tag
        AddModule(iModule)
    End Sub

    Private Sub MenuEditSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Needs a selected tree node; its Tag is the IModule whose settings dialog opens.
        ShowSettingForm(CType(TreeView1.SelectedNode.Tag, IModule))

    End Sub

    Private Sub MenuEditRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim nod As TreeNode = TreeView1.SelectedNode

        ' Nodes with children get a different confirmation text; either way, only Yes continues.
        If Not nod.FirstNode Is Nothing Then
            Select Case MsgBox(String.Format(Res_TreeView.Res_EditRemoveFirstNode, nod.Text), MsgBoxStyle.YesNo)
                Case MsgBoxResult.Yes

                Case MsgBoxResult.No
                    Exit Sub
            End Select
        Else
            Select Case MsgBox(String.Format(Res_TreeView.Res_EditRemove, nod.Text), MsgBoxStyle.YesNo)
                Case MsgBoxResult.Yes

                Case MsgBoxResult.No
                    Exit Sub
            End Select
        End If

        ' モジュール削除処理と後処理追加
        If IsModuleTypeServer(CType(nod.Tag, IModule).ModuleType) = True Then
            ' Server nodes and other nodes are removed through different manager calls; the node's
            ' Tag is the module itself.
            ModuleManager.RemoveComServer(nod.Tag)
        Else
            ModuleManager.RemoveComModule(nod.Tag)
        End If
        ' Marks the map as edited, so closing or sending will ask to save.
        SetDoEdit()

    End Sub

    Private Sub MenuEditSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim SelectedNode = TreeView1.SelectedNode

        If Not SelectedNode Is Nothing Then
            ' Short-circuit order matters. With no pending edits the prompt is skipped,
            ' SaveSetting runs only after a Yes, and a failed save stops the send.
            If GetDoEdit() = False OrElse 
                (MsgBox(Res_TreeView.Res_GetDoEdit, MsgBoxStyle.YesNo) = vbYes AndAlso SaveSetting() = True) Then
                ' Only communication modules have a send form; other node types do nothing here.
                If IsModuleTypeCom(CType(SelectedNode.Tag, IModule).ModuleType) Then
                    Dim ComModule As ClassComModule = SelectedNode.Tag
                    ComModule.MapEditor_ShowSendForm()
                    ' A successful send removes the module from SendList and clears its highlight.
                    If ComModule.MapEditor_GetSendResult() Then
                        DoneReSend(ComModule)
                    End If

                End If
            End If
        End If
    End Sub

#End Region

    Private Sub MenuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSave.Click

        ' The result is ignored; on map errors SaveSetting has already shown them in its own
        ' dialog.
        SaveSetting()

    End Sub

    Private Sub MenuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuClose.Click

        Me.Close()

    End Sub

    Private Sub MenuHighLevelSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuHighLevelSetting.Click

        Dim System As ClassSystemManager
        System = ModuleManager.GetSystemManager()
        ' OK marks the map edited and rebuilds ListViewDrag so its type 102 filter uses the
        ' current DispVirtualCalcModule value.
        Dim MyDialog As New DialogCommDetail(System)
        If MyDialog.ShowDialog() = DialogResult.OK Then
            SetDoEdit()
            InitListViewDrag()      'ListViewの下部に表示されるモジュール群入れ替え
        End If
        MyDialog.Dispose()

    End Sub

    ''' <summary>
    ''' fEdit is cleared only after a successful SaveSetting. It is set by every add, remove,
    ''' settings OK and advanced-settings OK.
    ''' </summary>
    Private Sub InitDoEdit()
        fEdit = False
    End Sub

    Private Sub SetDoEdit()
        fEdit = True
    End Sub

    Private Function GetDoEdit() As Boolean
        Return fEdit
    End Function

    ''' <summary>
    ''' Communication modules saved with settings that still need sending. CheckSendComModule clears
    ''' and refills the list, and DoneReSend removes single entries.
    ''' </summary>
    Private SendList As New List(Of ClassComModule)

    Private Function CheckSendComModule() As Integer

        'リストをクリア
        SendList.Clear()
        Dim comArray As ClassComModule() = ModuleManager.GetAllComModule()
        For i = 0 To comArray.Length - 1
            Dim ComModule As ClassComModule = comArray(i)
            ' Every communication module is looked up in the tree. Its node turns PeachPuff when
            ' MapEditor_IsNeedSendSetting is True and is reset to the window colour otherwise. The
            ' lookup expects each module to be present in the tree.
            Dim Node As TreeNode = SearchTreeNode(TreeView1.Nodes(0), ComModule)
            If ComModule.MapEditor_IsNeedSendSetting() = True Then
                Node.BackColor = Color.PeachPuff
                SendList.Add(ComModule)
            Else
                Node.BackColor = SystemColors.Window
            End If
        Next

        ' The returned count equals GetSendComModuleCount; SaveSetting ignores it.
        Return SendList.Count

    End Function

    Private Function GetSendComModuleCount() As Integer
        Return SendList.Count
    End Function

    Private Sub DoneReSend(ByVal c As ClassComModule)
        ' List.Remove ignores a module that is not in the list, but the module's node colour is
        ' still reset.
        SendList.Remove(c)
        Dim ComModule As ClassComModule = c

        Dim Node As TreeNode = SearchTreeNode(TreeView1.Nodes(0), ComModule)
        Node.BackColor = SystemColors.Window
    End Sub


#Region "Drag and Drop"

    'ドラッグアンドドロップ用
    '対象とするモジュールをリストビューに設定し、ユーザー選択による設定を行う
    Private Sub InitListViewDrag()

        With ListViewDrag
            .Items.Clear()
            .LargeImageList = SysDefine.GetImageList_32x32Module()
            ' Rebuilt from DragModule in its order, with type 102 listed only when
            ' DispVirtualCalcModule is True. Each item's Tag is the module type that
            ' ListViewDrag_MouseMove puts into the drag data.
            For index As Integer = 0 To DragModule.GetUpperBound(0)
                If DragModule(index) <> 102 OrElse ModuleAppSetting.DispVirtualCalcModule = True Then
                    Dim pItem As ListViewItem = .Items.Add(GetDefaultModuleName(DragModule(index)), _
                                                           SysDefine.GetImageIndex(DragModule(index)))
                    pItem.Tag = DragModule(index) ' ユーザ設定用
                End If
            Next
        End With

        ' ListViewModule uses the same image list, so the GetImageIndex values in DrawPicture
        ' point at the same icons.
        ListViewModule.LargeImageList = SysDefine.GetImageList_32x32Module()

    End Sub

    Private Sub AddModule(ByVal ModuleType As Integer)

        ' The target is the current tree selection; during a drop, that is the node GiveFeedback
        ' selected under the cursor.
        Dim selectNode As TreeNode = TreeView1.SelectedNode
        If selectNode Is Nothing Then
            Return
        End If

        ' Imm stays Nothing when the type fits no branch, and then nothing further happens.
        Dim Imm As IModule = Nothing
        Dim ClassMeasModule As ClassMeasModule = Nothing
        'タグ管理 2.TreeView
        ' ツリーへ追加
        If IsModuleTypeCom(ModuleType) Then
            ' 通信モジュールを追加
            Imm = ModuleManager.AddModuleCom(ModuleType, selectNode)

        ElseIf IsModuleTypeMeas(ModuleType) Then
            ' タグが計測モジュール

            'タグ管理 2.TreeView
            ' 追加 計測モジュールを追加
            ' 追加確認処理追加
            If IsRecording AndAlso CType(selectNode.Tag, ClassComModule).MapEditor_IsNewModule() = False Then
                ' While recording, measurement modules may be added only under a communication
                ' module that MapEditor_IsNewModule reports as new. The cast requires the selected
                ' node's Tag to be a ClassComModule.
                MsgBox(Res_TreeView.Res_AddModRecording, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                Return
            End If

            ' A virtual calculation type added on a type 100 node goes under that node's type 103
            ' child. The first existing child is reused; otherwise a new one is added, and the
            ' tree's selection afterwards is taken as the parent, which relies on AddModuleCom
            ' selecting the node it adds.
            If IsModuleTypeVirtualCalc(ModuleType) Then
                If CType(selectNode.Tag, IModule).ModuleType = 100 Then
                    ' 仮想COMモジュールまだないもしくは違う場合
                    Dim nnode = GetTreeNodeOfVirtualComModule(selectNode)
                    If nnode IsNot Nothing Then
                        selectNode = nnode
                    Else
                        ModuleManager.AddModuleCom(103, selectNode) 'Comモジュールを追加　2016.08-03 計算モジュール追加
                        selectNode = TreeView1.SelectedNode                         '追加後コメントモジュールを選択する

                    End If
                End If
            End If
            ' A logging type added on a type 100 node gets a new type 17 child as its parent,
            ' taken from the selection in the same way. No existing type 17 child is searched for
            ' here.
            If IsModuleTypeLogging(ModuleType) Then
                If CType(selectNode.Tag, IModule).ModuleType = 100 Then
                    ModuleManager.AddModuleCom(17, selectNode) 'Comモジュールを追加　2016.08-03 計算モジュール追加
                    selectNode = TreeView1.SelectedNode                         '追加後コメントモジュールを選択する
                End If
            End If

            ' The result is kept both as ClassMeasModule, for DrawPicture's preselection, and as
            ' Imm, for the settings dialog.
            ClassMeasModule = ModuleManager.AddModuleMeas(ModuleType, selectNode)
            Imm = ClassMeasModule

        ElseIf IsModuleTypeServer(ModuleType) Then
            ' タグがサーバーモジュール

            ' サーバーモジュールを追加（現在のバージョンでは入ることは無い）
            Imm = ModuleManager.AddModuleServer(ModuleType, selectNode)

        End If

        ' モジュール追加
        If Imm IsNot Nothing Then

            ' DrawPicture must fill ListViewModule before ShowSettingForm selects the new module's
            ' list item. For communication or server additions ClassMeasModule is Nothing, so no
            ' list item is preselected.
            DrawPicture(ClassMeasModule)
            ShowSettingForm(Imm)
            SetDoEdit()

        End If

    End Sub

    ''' <summary>
    ''' Returns the first direct child of type 103, or Nothing; grandchildren are not searched, and
    ''' every child's Tag must be an IModule.
    ''' </summary>
    Private Function GetTreeNodeOfVirtualComModule(ByVal nod As TreeNode) As TreeNode

        Dim p As TreeNode
        For Each p In nod.Nodes
            If CType(p.Tag, IModule).ModuleType = 103 Then
                Return p
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' タグがディミーの場合　2016.08-03
    ''' </summary>
    ''' <param name="nod"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetTreeNodeOfDummyComModule(ByVal nod As TreeNode) As TreeNode

        ' Same search as GetTreeNodeOfVirtualComModule, for a type 17 child.
        Dim p As TreeNode
        For Each p In nod.Nodes
            If CType(p.Tag, IModule).ModuleType = 17 Then
                Return p
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' 選択した計測モジュールを関連付けるCOMモジュール内の計測モジュール一覧を更新表示する。
    ''' </summary>
    ''' <remarks>改造11.03</remarks>
    ''' <param name="SelectModule">選択した計測モジュールを指定する</param>
    Private Sub DrawPicture(Optional ByVal SelectModule As ClassMeasModule = Nothing)

        ' The list and its caption are cleared first, so any selection other than a communication
        ' module leaves them empty.
        ListViewModule.Clear()

        ModuleMeas.Text = Nothing

        ' タグが計測モジュール
        If TreeView1.SelectedNode Is Nothing = False Then
            If IsModuleTypeCom(CType(TreeView1.SelectedNode.Tag, IModule).ModuleType) Then

                ListViewModule.SuspendLayout()

                'タグはCOM
                Dim com = CType(TreeView1.SelectedNode.Tag, ClassComModule)
                '選択中のComModuleの保持する測定モジュールを取得し一覧表示

                Dim p = com.GetAllMeasModule()

                ModuleMeas.Text = String.Format(Res_TreeView.Res_MeasModuleList, TreeView1.SelectedNode.Text)
                'ListViewに追加

                For i = 0 To p.GetUpperBound(0)
                    ' Each item shows MakeViewText of the module with the icon for its type, and
                    ' keeps the module itself in Tag.
                    Dim pItem As ListViewItem = ListViewModule.Items.Add(MakeViewText(p(i)), _
                                                                         SysDefine.GetImageIndex(p(i).ModuleType))
                    pItem.Tag = p(i)


                    ' The module passed in is matched by reference and preselected.
                    If p(i) Is SelectModule Then
                        pItem.Selected = True
                    End If
                    ' The inner loop stops at the first other module with the same ModuleID and
                    ' colours the item red. If none matches, the loop completes and j ends one
                    ' past the upper bound, which colours it black. For IDs 1, 2, 1, the first and
                    ' third items turn red and the second stays black.
                    Dim j = 0
                    For j = 0 To p.GetUpperBound(0)
                        If i <> j And p(i).ModuleID = p(j).ModuleID Then
                            pItem.ForeColor = Color.Red
                            Exit For
                        End If
                    Next
                    If j = p.GetUpperBound(0) + 1 Then
                        pItem.ForeColor = Color.Black
                    End If
                Next

                ListViewModule.ResumeLayout()

                ListViewModule.Refresh()

            End If
        End If


    End Sub


    Public Function ShowSettingForm(ByVal im As IModule) As DialogResult

        Dim Node As TreeNode

        Dim tAddress As IModule

        ' Measurement modules appear under their parent communication node, so the tree target is
        ' Parent; other modules are their own target.
        If IsModuleTypeMeas(im.ModuleType) Then
            tAddress = CType(im, ClassMeasModule).Parent
        Else
            tAddress = im
        End If

        ' The tree is reselected only when it points elsewhere. The resulting AfterSelect refills
        ' ListViewModule for the new parent before the item search below runs.
        If TreeView1.SelectedNode Is Nothing OrElse TreeView1.SelectedNode.Tag IsNot tAddress Then
            Node = SearchTreeNode(TreeView1.Nodes(0), tAddress)
            If Node IsNot Nothing Then
                Node.EnsureVisible()
                TreeView1.SelectedNode = Node
            End If
        End If

        ' Selects the module's list item by reference so it is highlighted while its dialog is
        ' open.
        If IsModuleTypeMeas(im.ModuleType) Then
            Dim p As ListViewItem
            For Each p In ListViewModule.Items

                If p.Tag Is im Then
                    p.Selected = True

                End If

            Next
        End If

        ' Only OK records an edit. Measurement modules redraw the list with the same item kept
        ' selected. Other modules rename the selected tree node from MakeViewText, refresh the
        ' list caption for communication modules and rerun CheckDuplicateComID. Any result other
        ' than OK returns Cancel.
        If im.ShowSettingForm() = DialogResult.OK Then
            SetDoEdit()
            If IsModuleTypeMeas(im.ModuleType) Then
                DrawPicture(CType(im, ClassMeasModule))
            Else
                TreeView1.SelectedNode.Text = MakeViewText(im)

                If IsModuleTypeCom(im.ModuleType) Then
                    'タグはCOM
                    ModuleMeas.Text = String.Format(Res_TreeView.Res_MeasModuleList, TreeView1.SelectedNode.Text)

                End If

                ModuleManager.CheckDuplicateComID(Nothing)

            End If
            Return DialogResult.OK
        Else
            Return DialogResult.Cancel
        End If

    End Function

    Private Function SaveSetting() As Boolean

        'エラーメッセージリストが帰ってくる
        Dim MsgArray As List(Of ClassErrorMsg) = ModuleManager.CheckMapSetting()

        'エラーメッセージがある場合
        If MsgArray.Count > 0 Then

            ' With errors, the map is not saved: FormMapMsg lists them, and Retry reruns
            ' CheckMapSetting. The loop ends when no errors remain or the dialog closes any other
            ' way. The method then returns False even if a retry cleared every error, so saving
            ' takes another call.
            Do
                'ダイアログ表示
                Dim p As New FormMapMsg(MsgArray, Me)

                Dim ret As DialogResult = p.ShowDialog()
                p.Dispose()

                If ret = Windows.Forms.DialogResult.Retry Then

                    MsgArray = ModuleManager.CheckMapSetting()

                Else
                    Exit Do

                End If

            Loop While MsgArray.Count <> 0

            Return False

        Else
            ' The map is saved first, then the system settings. fEdit is then cleared and SendList
            ' rebuilt, so the close warning sees the saved state.
            ModuleManager.SaveMapSetting()

            ModuleManager.GetSystemManager.SaveSetting()

            InitDoEdit()

            CheckSendComModule()

            Return True
        End If

    End Function

    ''' <summary>
    ''' Only a left press arms a drag. The tree selection is captured on any button, so DragLeave
    ''' can restore it.
    ''' </summary>
    Private Sub ListViewDrag_MouseDown(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewDrag.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left Then
            MouseDownPoint = New Point(e.X, e.Y)
        End If

        SelectedNode = TreeView1.SelectedNode

    End Sub

    Private Sub ListViewDrag_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewDrag.MouseMove

        ' Any unmet condition disarms the press: a drag needs a recorded left press, a selected
        ' list item and editing allowed.
        If MouseDownPoint.IsEmpty OrElse e.Button <> Windows.Forms.MouseButtons.Left OrElse ListViewDrag.SelectedItems.Count = 0 OrElse EditDisable Then
            MouseDownPoint = Point.Empty
            Exit Sub
        End If

        ' The drag starts only after the cursor leaves a DragSize box centred on the press. With
        ' DragSize 4x4 and a press at (100, 50), the box covers x 98 to 101 and y 48 to 51, so
        ' moving to (102, 50) starts the drag while (101, 50) does not.
        Dim DragRect As Rectangle = New Rectangle(MouseDownPoint.X - CInt(SystemInformation.DragSize.Width / 2), _
                                                  MouseDownPoint.Y - CInt(SystemInformation.DragSize.Height / 2), _
                                                  SystemInformation.DragSize.Width, _
                                                  SystemInformation.DragSize.Height)
        If DragRect.Contains(e.X, e.Y) = False Then

            'ListView上のアイコンを取得
            Dim Type As Integer = CType(ListViewDrag.SelectedItems(0).Tag, Integer)
            PictureDragIcon.Image = SysDefine.GetImageList_32x32Module().Images(SysDefine.GetImageIndex(Type))

            'ドラッグドロップ開始
            StartDragDrop()
            ' DoDragDrop returns only when the drag ends. The type travels as a string, which
            ' TreeView1_DragEnter and TreeView1_DragDrop test for and parse back.
            ListViewDrag.DoDragDrop(Type.ToString(), DragDropEffects.All)
            ' Runs after every drag, cancelled ones included; after a drop, TreeView1_DragDrop has
            ' already run EndDragDrop once.
            EndDragDrop()

            ' Reset after the drag, so one press cannot start a second drag.
            MouseDownPoint = Point.Empty
        End If

    End Sub

    Private Sub ListViewDrag_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles ListViewDrag.GiveFeedback

        ' The default cursors are replaced by PictureDragIcon, which is repositioned on every
        ' feedback event.
        e.UseDefaultCursors = False
        Cursor.Current = Nothing

        'アイコン描画
        DrawDragDropIcon()

        ' カーソルの位置にあるノードを取得
        Dim dragNode As TreeNode = TreeView1.GetNodeAt(TreeView1.PointToClient(New Point(MousePosition.X, MousePosition.Y)))
        ' カーソルの位置にあるノードを選択する
        If (Not (dragNode) Is Nothing) AndAlso Not dragNode.IsSelected Then
            ' Hovering selects the node under the cursor, which makes it the drop target for
            ' AddModule; with Drag True, AfterSelect does not redraw menus or the list meanwhile.
            TreeView1.SelectedNode = dragNode
        End If

    End Sub

    Private Sub ListViewDrag_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles ListViewDrag.QueryContinueDrag

        If e.EscapePressed Then
            ' escキーが押されていたらドラッグ中断
            e.Action = DragAction.Cancel
        End If

    End Sub

    Private Sub TreeView1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) _
        Handles TreeView1.DragDrop, ListViewModule.DragDrop

        ' EndDragDrop runs before AddModule, so Drag is False again and the menus match the drop
        ' node when the module is added and its dialog opens.
        EndDragDrop()

        ' ドロップされたデータが文字列形式か調べる
        If e.Data.GetDataPresent(GetType(System.String)) = True Then

            ' The string is the module type written by ListViewDrag_MouseMove, converted back to
            ' Integer.
            Dim ModuleType As Integer = CType(e.Data.GetData(GetType(String)), Integer)

            AddModule(ModuleType)

        End If

        'ドロップ後も、ListView上のアイコンをそのままにしておく（バグ修正24.5）

    End Sub

    ''' <summary>
    ''' The list view accepts the same drops; either way, the module is added under the current tree
    ''' selection.
    ''' </summary>
    Private Sub TreeView1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) _
        Handles TreeView1.DragEnter, ListViewModule.DragEnter

        '  ドロップされたデータが文字列形式か調べる
        If e.Data.GetDataPresent(GetType(System.String)) = True Then
            ' 文字列ならコピー
            e.Effect = DragDropEffects.Move
            'selected node 選択状態にする。
            If TreeView1.SelectedNode Is Nothing = False Then
                ' Focusing the tree lets the hover selection show while the cursor moves over
                ' nodes.
                TreeView1.Focus()
            End If

        Else
            ' 違う場合はキャンセル
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' Restores the node captured at mouse down, undoing hover selections when the cursor leaves
    ''' the tree; Drag is still True here, so AfterSelect does no redraw.
    ''' </summary>
    Private Sub TreeView1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DragLeave

        ' ドラッグしてきたイベントが出た場合選択ノードを維持する
        TreeView1.SelectedNode = SelectedNode

    End Sub

    Private Sub StartDragDrop()

        Drag = True

    End Sub

    ''' <summary>
    ''' Undoes StartDragDrop and reapplies Menu_AddSettings for the current node, because
    ''' AfterSelect skipped it while Drag was True. A drop runs this twice, which only repeats the
    ''' same updates.
    ''' </summary>
    Private Sub EndDragDrop()
        Cursor.Current = Cursors.Default

        ' メニュー設定
        Menu_AddSettings(TreeView1.SelectedNode)
        PictureDragIcon.Visible = False

        Drag = False

    End Sub

    Private Sub DrawDragDropIcon()

        With PictureDragIcon
            .Visible = True
            ' MousePosition is in screen coordinates. The icon is placed 19 pixels right of and 15
            ' pixels above the cursor, then converted to form coordinates.
            .Location = Me.PointToClient(New Point(MousePosition.X + 19, MousePosition.Y - 15))
        End With

    End Sub

#End Region

    'TreeNode選択時
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

        If Drag = False Then
            Menu_AddSettings(e.Node)
            DrawPicture()
        End If

    End Sub

    'Tree右クリック
    Private Sub TreeView1_MouseDown(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown

        ' With editing disabled, the tree never shows a context menu.
        If EditDisable Then
            TreeView1.ContextMenu = Nothing
        Else
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim p As TreeNode = Me.TreeView1.GetNodeAt(e.X, e.Y)
                If p Is Nothing Then
                    TreeView1.ContextMenu = Nothing
                    Exit Sub
                End If

                ' The context menu is attached only when the click lies within the node's Bounds;
                ' otherwise it is removed for this click.
                If p.Bounds.Contains(e.X, e.Y) = True Then
                    If p.IsSelected = False Then
                        TreeView1.SelectedNode = p
                    End If
                    TreeView1.ContextMenu = TreeView1_ContextMenu

                    ' Same enable rule as MenuEdit_Popup, applied to the context copies for the
                    ' clicked node.
                    Dim IsVirtualCom As Boolean = Not IsModuleTypeVirtualCom(CType(p.Tag, IModule).ModuleType)
                    MenuItemEditContext(INDEX_MENU_SETTING).Enabled = IsVirtualCom
                    MenuItemEditContext(INDEX_MENU_SEND).Enabled = IsVirtualCom AndAlso Not Module9768Option.IsOptionHQEnabled()


                Else
                    TreeView1.ContextMenu = Nothing

                End If
            End If
        End If

    End Sub

#Region "ListView"

    '計測モジュールの設定
    Private Sub MeasModule_FormSetting(ByVal sender As Object, ByVal e As EventArgs) Handles ListViewModule.DoubleClick, ListViewModule_Setting.Click

        ' Only the first selected item is opened, and editing from the list is ignored while
        ' EditDisable is set.
        If ListViewModule.SelectedItems.Count <> 0 Then
            If EditDisable Then
                'Nothing
            Else
                ShowSettingForm(CType(ListViewModule.SelectedItems(0).Tag, IModule))
            End If
        End If

    End Sub

    ' 全メニュー使用可
    Private Sub ListViewModule_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ListViewModule.Click

        ' リスト位置がカーソルと異なる場合選択解除
        ListViewModule_add.Enabled = False
        ' ListViewModule_MouseDown runs first and sets the add-only state; this Click, raised when
        ' an item is hit, switches to settings and remove instead.
        ListViewModule_Setting.Enabled = True
        ListViewModule_remove.Enabled = True
    End Sub

    ' 選択モジュールの追加
    Private Sub ListViewModule_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewModule.MouseDown

        ' Needs a selected tree node. Add is offered unless that node is a PC-type module.
        Dim ModuleType As Integer = CType(TreeView1.SelectedNode.Tag, IModule).ModuleType

        ListViewModule_add.Enabled = IsModuleTypePC(ModuleType) = False
        ListViewModule_Setting.Enabled = False
        ListViewModule_remove.Enabled = False

        ' 選択可能なモジュールを設定
        For index As Integer = 0 To AddMeasItem.GetUpperBound(0)
            ' Under a virtual communication node, only type 102 can be added; elsewhere, every
            ' entry except type 102.
            If IsModuleTypeVirtualCom(ModuleType) Then
                AddMeasItem(index).Enabled = CType(AddMeasItem(index).Tag, Integer) = 102
            Else
                AddMeasItem(index).Enabled = CType(AddMeasItem(index).Tag, Integer) <> 102
            End If
        Next

    End Sub

    ' 選択モジュールの削除
    Private Sub Menu_Remove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ListViewModule_remove.Click
        ' Only the first selected item is removed, both from the manager and from the list.
        If ListViewModule.SelectedItems.Count <> 0 Then
            ModuleManager.RemoveMeasModule(ListViewModule.SelectedItems(0).Tag)
            ListViewModule.SelectedItems(0).Remove()
            SetDoEdit()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' メニュー設定 リソース読み込み
    ''' 2018.08 20-44 CPK / 打力計算モジュール 追加
    ''' </summary>
    Private Sub InitResources()
        ' リスト
        ListViewModule_Setting.Text = Res_TreeView.Res_Setting
        ListViewModule_add.Text = Res_Common.Res_add
        ListViewModule_remove.Text = Res_Common.Res_delete

        ' メニュー

        MenuItem1.Text = Res_Common.Res_MAPEditor
        MenuSave.Text = Res_TreeView.Res_Save
        MenuHighLevelSetting.Text = Res_TreeView.Res_HighLevelSetting
        MenuClose.Text = Res_TreeView.Res_Close
        MenuEdit.Text = Res_Common.Res_Edit
        ' フォーム

        Text = Res_Common.Res_MAPEditor

    End Sub

End Class
