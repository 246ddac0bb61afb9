Option Strict On
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib
Imports System.IO
Imports Brilavel.SmartSite.MainObject.SysDefine
Imports Brilavel.SmartSite.LibLayout.My.Resources
Imports Res_Common = Brilavel.SmartSite.MainObject.My.Resources.Res_Common

''' <summary>
''' Abstract base for one part placed on a layout. It wraps a WinForms control passed to Init,
''' builds its context menu, lets the user move and resize it with the mouse on a grid, binds it to
''' measurement members or modules, and converts it to and from a ControlSave record. Derived
''' classes call Init from their own setup, supply DisposeFunc, and override the ov_ hooks and
''' Overridable handlers to react to value, setting, member and colour changes. Dispose ends its
''' life by releasing the control reference, the managers and the menu.
''' </summary>
Public MustInherit Class ClassFormControl

    'Dispose前お知らせイベント
    Public Event Disposing(ByVal sender As ClassFormControl)

    ''' <summary>
    ''' Bit flags combined with Or. IsAttribute tests one flag, and SetEnumAttribute and
    ''' ClearEnumAttribute add or remove flags after Init. Each value is a distinct power of two, so
    ''' any combination fits in one Integer. NA (0) means no flag is set, and testing NA always
    ''' returns False.
    ''' </summary>
    Protected Enum EnumAttribute As Integer
        NA = 0
        FixedRatio = 1
        BackObject = 2
        UseMeasMember = 4
        UseMultiMeasMember = 8
        EnableComMeasModule = 16
        DisableAutoSize = 32
        EnableClickEvent = 64
        Disable2ForeColors = 128
        AllEffectEnabled = 256
        CanBootLogon = 512
        ContextEnabled = 1024
        DeleteEnabled = 2048
        DispData = 4096
        MoveEnabled = 8192
        SetImageEnabled = 16384
    End Enum

    ''' <summary>
    ''' Both managers come from the layout manager passed to the constructor and are set to Nothing
    ''' by Dispose. Members that use them expect Dispose not to have run yet.
    ''' </summary>
    Protected SysManager As ClassSystemManager 'システムマネージャオブジェクト
    Protected LayManager As ClassLayoutManager 'レイアウトマネージャオブジェクト

    'レイアウト上のコントロール
    Private _LayoutControl As Control
    ''' <summary>
    ''' The part type given to Init. GetControlType reports it, and ToControlSave writes it into
    ''' ControlSave.ControlType.
    ''' </summary>
    Private ControlType As EnumLayoutPartsType
    ''' <summary>
    ''' Attribute flags given to Init. SetEnumAttribute and ClearEnumAttribute can change them
    ''' later, and every menu, mouse and resize decision reads the current value.
    ''' </summary>
    Private ControlAttribute As EnumAttribute

    '登録データ
    Protected MeasMemberList As List(Of ISaveLoadObject) = New List(Of ISaveLoadObject)

    'TextAlign
    Private Const TEXT_ALIGN = "TextAlign"
    ''' <summary>
    ''' True when the wrapped control's runtime type exposes a member named TextAlign. The TextAlign
    ''' property below reads and writes that member by reflection only when this flag is set.
    ''' </summary>
    Private fHasTextAlign As Boolean

    'レイアウトコントロール設定項目
    Protected MoveEnabled As Boolean = True 'レイアウト編集可能か
    ''' <summary>
    ''' Index 0 is the normal colour and index 1 the alarm colour. These indexes match the order of
    ''' the two submenu items that SetForeColor is attached to. Both colours are saved into
    ''' ControlSave.Monitor when members are bound, and they are kept apart from the wrapped
    ''' control's own ForeColor.
    ''' </summary>
    Protected ForeColor() As Color = {Color.Lime, Color.Red} 'ForeColor(0):通常時 ' ForeColor(1):警告状態時

    'メニュー
    Private MenuMemberSettingDash As MenuItem
    ''' <summary>
    ''' The menu fields keep the Menu1 items built in Init, so the Disp helpers, popups and click
    ''' handlers can reach single items after the local array is gone.
    ''' </summary>
    Private MenuMemberSetting As MenuItem
    Private MenuForeColor As MenuItem
    Private MenuMove As MenuItem
    Private MenuAlign As MenuItem
    Private MenuAutoSize As MenuItem
    Private MenuFont As MenuItem
    Private MenuBackColor As MenuItem
    Private MenuColorBar As MenuItem
    Private MenuCopy As MenuItem
    Private MenuTrendGraph As MenuItem
    Private MenuBar As MenuItem
    Private MenuQuit As MenuItem

    ''' <summary>
    ''' Created with the object. Init fills it, MouseDown attaches it or shows it, and Dispose
    ''' disposes its whole item tree and sets it to Nothing.
    ''' </summary>
    Protected Context As ContextMenu = New ContextMenu 'Context Menu

    '**************************
    'メニュー項目
    Private Shared Menu1_String() As String = { _
        Res_ClassLayout.Res_ChangeDispMeasItem, Res_Common.Res_Dash, Res_ClassLayout.Res_MemberSetting, Res_Common.Res_Dash, _
        Res_ClassLayout.Res_DispEdit, Res_ClassLayout.Res_Align, Res_ClassLayout.Res_AutoSize, _
        Res_Common.Res_Dash, Res_ClassLayout.Res_Font, Res_ClassLayout.Res_ForeColor, Res_ClassLayout.Res_BackColor, _
        Res_Common.Res_Dash, Res_ClassLayout.Res_Copy, _
        Res_Common.Res_Dash, Res_ClassLayout.Res_TrendDisplay, _
        Res_Common.Res_Dash, Res_ClassLayout.Res_Quit}
    ''' <summary>
    ''' Parallel to Menu1_String: entry i is the Click handler for the item built from string i.
    ''' Nothing marks entries with no direct action, namely the Res_Dash entries and the
    ''' Res_DispEdit and Res_Align items, which act only through their submenus. Both arrays hold 17
    ''' entries, and Init indexes this array by the bounds of the string array, so the counts must
    ''' match. It is an instance field because its delegates bind to this object's methods.
    ''' </summary>
    Private Menu1_Handler() As EventHandler = { _
        New EventHandler(AddressOf ChangeMeasMember_Click), Nothing, New EventHandler(AddressOf ModuleSetting_Click), Nothing, _
        Nothing, Nothing, New EventHandler(AddressOf SizeAutoAdjust_Click), _
        Nothing, New EventHandler(AddressOf Font_Click), New EventHandler(AddressOf ForeColor_Click), _
        New EventHandler(AddressOf BackColor_Click), Nothing, New EventHandler(AddressOf ControlCopy), _
        Nothing, New EventHandler(AddressOf TrendGraph), _
        Nothing, New EventHandler(AddressOf Remove_Click)}
    '**************************

    '**************************
    Private Timer1 As Timer

    'コントロールサイズ変更関連
    Protected GripPos As Integer = 0
    ''' <summary>
    ''' Width in pixels of the band along each edge that GetGripPosition treats as a resize handle.
    ''' SizeChangeIdLenS replaces it for any side under 20 pixels, so a small control still keeps an
    ''' interior that can be grabbed for moving.
    ''' </summary>
    Private SizeChangeIdLen As Integer = 4
    Private SizeChangeIdLenS As Integer = 1

    'コントロールサイズ最小
    Protected ControlMinLen As Integer = 10 'マウスクリック操作で変更可能なコントロールの最小サイズ[pixel]

    'コントロール移動など
    Private InDrag As Boolean '移動中か否かを表す
    ''' <summary>
    ''' Set once a drag has actually moved or resized the control, so the Click raised by that press
    ''' does not reach ControlClickFunc. It is cleared in MouseUp and again at the next MouseDown.
    ''' </summary>
    Private ButtonClickDisable As Boolean
    ''' <summary>
    ''' Counts MouseMove events during one left-button drag. The first one is ignored, so a press
    ''' and release with a single stray move neither moves the control nor suppresses its Click.
    ''' </summary>
    Private MouseMoveCountInDrag As Integer
    ''' <summary>
    ''' Cursor position in the control's client coordinates at MouseDown, which is the grab offset.
    ''' Moving subtracts it so the same spot of the control stays under the cursor.
    ''' </summary>
    Private MouseDownPoint As Point
    Private MousePointForGrid As Point 'Grid補正に使うポイント
    ''' <summary>
    ''' Location and size at MouseDown. The fixed-ratio and minimum-size rules in ChangeControlSize
    ''' use them as the reference when they re-anchor the edge opposite the grip.
    ''' </summary>
    Protected MouseDownCtrlLoc As Point
    Protected MouseDownCtrlSize As Size

    ''' <summary>
    ''' Called by Dispose after the Disposing event and before the managers, control and menus are
    ''' released, so an implementation can still use all of them.
    ''' </summary>
    Protected MustOverride Sub DisposeFunc() 'コントロール削除時に必要な特別な処理を記述

    '======================================================================================================
    ' コンストラクタ/デストラクタ
    '======================================================================================================
    Public Sub New(ByVal a_LayManager As ClassLayoutManager)
        ' The system manager is taken from the layout manager, so both refer to the same system.
        ' The wrapped control is not known until Init.
        SysManager = a_LayManager.GetSystemManager
        LayManager = a_LayManager
    End Sub

    ''' <summary>
    ''' Nothing before Init and after Dispose. Most members dereference it without a check;
    ''' Control_MouseUp is the only handler that tests it.
    ''' </summary>
    Protected ReadOnly Property LayoutControl() As Control
        Get
            Return _LayoutControl
        End Get
    End Property

    ''' <summary>
    ''' Listeners are notified first while everything is still intact, then the derived class cleans
    ''' up, and then references, menus and member event handlers are dropped. It is reached from the
    ''' Quit menu item and whenever a bound member or module is removed or a single member becomes
    ''' disabled.
    ''' </summary>
    Public Sub Dispose()
        RaiseEvent Disposing(Me)

        DisposeFunc()

        _LayoutControl = Nothing
        SysManager = Nothing
        LayManager = Nothing

        MenuForeColor = Nothing
        MenuMove = Nothing

        If (Context IsNot Nothing) Then
            ' Disposes submenu items before their parents, and disposes the ContextMenu itself
            ' only after that.
            DisposeMenuItems(Context.MenuItems)
            Context.Dispose()
            Context = Nothing
        End If

        ' Handlers must be detached while the list still holds the items. RemoveHandlerMeasMember
        ' walks the list and picks the single-member or timer mode from its contents.
        RemoveHandlerMeasMember(MeasMemberList)

        MeasMemberList.Clear()
        MeasMemberList = Nothing
    End Sub

    ''' <summary>
    ''' Recursive. The collection is first copied into an array so the loops run over a fixed
    ''' snapshot while items are disposed. Every item's submenu tree is disposed before the items
    ''' themselves, and an empty collection ends the recursion.
    ''' </summary>
    Private Sub DisposeMenuItems(ByVal MnuCol As Menu.MenuItemCollection)
        If (MnuCol.Count = 0) Then Exit Sub

        Dim Items(MnuCol.Count - 1) As MenuItem
        Dim i As Integer
        For i = 0 To Items.GetUpperBound(0) 'まず、アクセスしやすい配列へコピー
            Items(i) = MnuCol(i)
        Next
        For i = 0 To Items.GetUpperBound(0) '再帰的に下位オブジェクトを破棄
            DisposeMenuItems(Items(i).MenuItems)
        Next
        For i = 0 To Items.GetUpperBound(0) '自分自身を破棄
            Items(i).Dispose()
        Next
    End Sub

    '======================================================================================================
    ' 初期化関連
    '======================================================================================================
    Protected Function IsAttribute(ByVal Att As EnumAttribute) As Boolean
        ' Bitwise test. For example, with ControlAttribute = UseMeasMember Or DisableAutoSize (4
        ' Or 32 = 36), IsAttribute(DisableAutoSize) gives 36 And 32 = 32, so True, while
        ' IsAttribute(FixedRatio) gives 0, so False.
        Return (ControlAttribute And Att) <> 0
    End Function

    Public Function GetControlType() As EnumLayoutPartsType
        Return ControlType
    End Function
    ''' <summary>
    ''' Binds this part to its control and builds everything around it; the menu fields and mouse
    ''' handlers exist only after this runs. The steps are: set flags, restore from SaveData or
    ''' apply defaults and take members from CreateData, hook member events, build the menu, set
    ''' auto-size, attach mouse and drag handlers, and set the z-order. CreateData is used only when
    ''' SaveData is Nothing and UseMeasMember is set. It may be one ClassMeasMember or a List(Of
    ''' ClassMeasMember); anything else is ignored.
    ''' </summary>
    Protected Sub Init(ByVal Obj As Control, ByVal Typ As EnumLayoutPartsType, ByVal CreateData As Object, ByVal SaveData As ControlSave, Optional ByVal Att As EnumAttribute = EnumAttribute.NA)
        If (Obj Is Nothing) Then Trace.Assert(False, "Control Object is Nothing")
        _LayoutControl = Obj
        ControlType = Typ
        ControlAttribute = Att
        fHasTextAlign = (_LayoutControl.GetType.GetMember(TEXT_ALIGN).Length > 0)

        '-------
        'コントロールのメンバー初期化
        '-------
        If (SaveData IsNot Nothing) Then
            FromControlSave(SaveData)
        Else
            'コントロール外観の初期化
            With LayoutControl
                ' InitControlSize lets a derived class choose the starting size; the default keeps
                ' the control's current size.
                .Size = InitControlSize()
                .Font = New Font("MS UI Gothic", 20, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .ForeColor = SystemColors.ControlText
                If (TypeOf LayoutControl Is Button) Then
                    .BackColor = SystemColors.Control
                Else
                    ' Non-button controls take the container's background. A new part therefore
                    ' needs its control to already have a Parent when Init runs.
                    .BackColor = .Parent.BackColor
                End If
            End With

            '登録データ初期化
            If IsAttribute(EnumAttribute.UseMeasMember) Then
                ' A list adds a part bound to several members at once. The items are added to this
                ' part's own list, so later changes to the CreateData list itself are not seen
                ' here.
                If TypeOf CreateData Is List(Of ClassMeasMember) Then '追加時
                    For Each mem As ClassMeasMember In CType(CreateData, List(Of ClassMeasMember))
                        MeasMemberList.Add(mem)
                    Next
                ElseIf TypeOf CreateData Is ClassMeasMember Then
                    MeasMemberList.Add(CType(CreateData, ClassMeasMember))
                End If
            End If
        End If

        ' Runs for both restored and new parts, so the handlers always match whatever ended up in
        ' the list.
        AddHandlerMeasMember(MeasMemberList)

        '------
        'コンテキストメニュー構築
        '------
        Dim Menu1(Menu1_String.GetUpperBound(0)) As MenuItem
        Dim i As Integer
        ' Items are created from the two parallel arrays. A Nothing handler gives an item with no
        ' Click action.
        For i = 0 To Menu1.GetUpperBound(0)
            Menu1(i) = New MenuItem(Menu1_String(i), Menu1_Handler(i))
        Next

        '(メニュー保持用)
        MenuMemberSettingDash = Menu1(1)
        ' The fixed indexes below follow Menu1_String. Index 4 is Res_DispEdit (the move submenu),
        ' and 11 and 15 are Res_Dash entries with no handler, kept as MenuColorBar and MenuBar.
        MenuMemberSetting = Menu1(2)
        MenuMove = Menu1(4)
        MenuAlign = Menu1(5)
        MenuAutoSize = Menu1(6)
        MenuFont = Menu1(8)
        MenuForeColor = Menu1(9)
        MenuBackColor = Menu1(10)
        MenuColorBar = Menu1(11)
        MenuCopy = Menu1(12)
        MenuTrendGraph = Menu1(14)
        MenuBar = Menu1(15)
        MenuQuit = Menu1(16)

        ' The move submenu holds Enable at index 0 and Disable at index 1. MoveEnabled_Click,
        ' MenuMove_Popup and ChangeMenuLayoutEdit all rely on that order.
        Dim MV As MenuItem = MenuMove
        MV.MenuItems.Add(Res_ClassLayout.Res_Enable, New EventHandler(AddressOf MoveEnabled_Click))
        MV.MenuItems.Add(Res_ClassLayout.Res_Disable, New EventHandler(AddressOf MoveEnabled_Click))
        AddHandler MenuMove.Popup, AddressOf MenuMove_Popup

        ' Left, center and right sit at indexes 0, 1 and 2, matched by AlignChange_Click and
        ' MenuAlign_Popup. The whole item is hidden when the control has no TextAlign.
        Dim ma As MenuItem = MenuAlign
        ma.MenuItems.Add(Res_ClassLayout.Res_AlignLeft, New EventHandler(AddressOf AlignChange_Click))
        ma.MenuItems.Add(Res_ClassLayout.Res_AlignCenter, New EventHandler(AddressOf AlignChange_Click))
        ma.MenuItems.Add(Res_ClassLayout.Res_AlignRight, New EventHandler(AddressOf AlignChange_Click))
        AddHandler ma.Popup, AddressOf MenuAlign_Popup
        ma.Visible = fHasTextAlign

        ' Parts bound to members get a two-entry colour submenu (normal, alarm) that writes into
        ' the ForeColor array. Other parts keep the plain fore colour item and hide the first
        ' three items: member change, its separator and member setting.
        If (IsAttribute(EnumAttribute.UseMeasMember) AndAlso Not IsAttribute(EnumAttribute.Disable2ForeColors)) Then '測定項目情報が必要なものは文字色に意味を持たせる
            Dim fc As MenuItem = MenuForeColor
            fc.Text = Res_ClassLayout.Res_MeasColor
            fc.MenuItems.Add(Res_ClassLayout.Res_ColorNormal, New EventHandler(AddressOf SetForeColor))
            fc.MenuItems.Add(Res_ClassLayout.Res_ColorAlarm, New EventHandler(AddressOf SetForeColor))
        Else
            Dim j As Integer
            For j = 0 To 2
                Menu1(j).Visible = False
            Next
        End If

        ' Items are added only after their submenus, texts and visibility are set.
        Context.MenuItems.AddRange(Menu1)

        AddHandler Context.Popup, AddressOf Context_Popup
        '--------

        '------
        'コントロールの初期化
        '------
        With LayoutControl
            '外観系初期化
            Dim fAutoSize As Boolean
            ' A restored part uses auto-size when its record says so or when its saved size is 0
            ' by 0. A new part uses it unless DisableAutoSize is set.
            If SaveData IsNot Nothing Then
                fAutoSize = SaveData.AutoSize OrElse SaveData.Size = New Size(0, 0)
            Else
                fAutoSize = Not IsAttribute(EnumAttribute.DisableAutoSize)
            End If

            ' Done before the control is shown. SetAutoSize also sets the Res_AutoSize check mark,
            ' so the menu starts in step with the control.
            SetAutoSize(fAutoSize, True) '----AutoSizeを自動調整する場合、先にAutoSizeをセット
            .Visible = True

            '操作系初期化
            .AllowDrop = True

            ' The mouse handlers drive move/resize editing and the context menu. The drag handlers
            ' accept member lists dropped onto the part.
            AddHandler .MouseDown, AddressOf Control_MouseDown
            AddHandler .MouseMove, AddressOf Control_MouseMove
            AddHandler .MouseUp, AddressOf Control_MouseUp
            AddHandler .MouseLeave, AddressOf Control_MouseLeave
            AddHandler .DragEnter, AddressOf Control_DragEnter
            AddHandler .DragDrop, AddressOf Control_DragDrop
            ' Click is hooked only for parts flagged EnableClickEvent; other parts never reach
            ' ControlClickFunc.
            If (IsAttribute(EnumAttribute.EnableClickEvent)) Then
                AddHandler CType(LayoutControl, Control).Click, AddressOf Control_Click
            End If
        End With


        '背面配置物
        If (IsAttribute(EnumAttribute.BackObject)) Then
            ' A back object is sent behind the other parts, and then the layout manager's
            ' SendToBack_LayoutPictureBox is called. MouseLeave repeats the same pair of calls.
            LayoutControl.SendToBack()
            LayManager.SendToBack_LayoutPictureBox()
        Else
            LayoutControl.BringToFront()
        End If

        'メニューの不可視項目
        DispMenuTredGraph(False)
    End Sub
    ''' <summary>
    ''' These helpers let a derived class show or hide single menu items after Init; they expect
    ''' Init to have created the items.
    ''' </summary>
    Protected Sub DispMenuMemberSetting(ByVal c As Boolean)
        MenuMemberSetting.Visible = c
    End Sub
    Protected Sub DispMenuTextAlign(ByVal c As Boolean)
        MenuAlign.Visible = c
    End Sub
    Protected Sub DispMenuAutoSize(ByVal c As Boolean)
        MenuAutoSize.Visible = c
    End Sub
    Protected Sub DispMenuFont(ByVal c As Boolean)
        MenuFont.Visible = c
    End Sub
    Protected Sub DispMenuForeColor(ByVal c As Boolean)
        MenuForeColor.Visible = c
    End Sub
    Protected Sub DispMenuBackColor(ByVal c As Boolean)
        MenuBackColor.Visible = c
    End Sub
    Protected Sub DispMenuColorBar(ByVal c As Boolean)
        MenuColorBar.Visible = c
    End Sub
    ''' <summary>
    ''' Shows or hides the trend item together with the Res_Dash entry right after it (index 15).
    ''' Init hides both by default.
    ''' </summary>
    Protected Sub DispMenuTredGraph(ByVal c As Boolean)
        MenuTrendGraph.Visible = c
        MenuBar.Visible = c
    End Sub

    ''' <summary>
    ''' 初期化前にコントロールのSizeを返す関数２
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>オーナードローにして自由にレイアウトを設計できる
    ''' コントロールのための関数</remarks>
    Protected Overridable Function InitControlSize() As Size
        ' Default for the size given to a new part.
        Return LayoutControl.Size
    End Function

    '======================================================================================================
    ' 更新関連
    '======================================================================================================
    Public Overridable Sub RefreshTimerFunc()

    End Sub

    '======================================================================================================
    ' 測定項目関連
    '======================================================================================================
    Protected ReadOnly Property MeasMember() As ClassMeasMember
        Get
            ' Returns the first bound item as a member, or Nothing when the list is empty or its
            ' first item is a module.
            If Me.MeasMemberList.Count = 0 Then
                Return Nothing
            Else
                Return TryCast(Me.MeasMemberList(0), ClassMeasMember)
            End If
        End Get
    End Property

    'MeasMember/MeasModuleイベントハンドラの紐付け
    Private Sub AddHandlerMeasMember(ByVal MemberList As List(Of ISaveLoadObject))
        ' Works in two modes. A list of exactly one ClassMeasMember is event driven: its
        ' UpdateMeasValue event calls ov_UpdateMeasValue. Any other non-empty list (several items,
        ' or one module) is polled: a one-second timer calls ov_UpdateMeasValue, and each item has
        ' only its setting and removal events hooked. An empty or Nothing list hooks nothing.
        If (MemberList Is Nothing OrElse MemberList.Count = 0) Then Exit Sub
        If (MemberList.Count = 1) AndAlso TypeOf MemberList(0) Is ClassMeasMember Then
            With CType(MemberList(0), ClassMeasMember)
                AddHandler .UpdateMeasValue, AddressOf _UpdateMeasValue
                AddHandler .UpdateSetting, AddressOf _UpdateSetting
                AddHandler .Removing, AddressOf MeasMemberRemoved
            End With
        Else
            ' The timer is created only once, even if this runs again while it exists.
            If (Timer1 Is Nothing) Then
                Timer1 = New Timer
                Timer1.Interval = 1000
                Timer1.Enabled = True
                AddHandler Timer1.Tick, AddressOf RaiseEventTimer_UpdateMeasValue
            End If

            For Each mem As ISaveLoadObject In MemberList
                If (TypeOf mem Is ClassMeasMember) Then
                    With CType(mem, ClassMeasMember)
                        AddHandler .UpdateSetting, AddressOf _UpdateSetting
                        AddHandler .Removing, AddressOf MeasMemberRemoved
                    End With
                ElseIf (TypeOf mem Is ClassMeasModule) Then
                    With CType(mem, ClassMeasModule)
                        AddHandler .UpdateSetting, AddressOf _UpdateSetting
                        AddHandler .Removing, AddressOf MeasModuleRemoved
                    End With
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Must see the same list contents as the matching AddHandlerMeasMember call, because the mode
    ''' is chosen again from the list. That is why callers detach before they change the list.
    ''' </summary>
    Private Sub RemoveHandlerMeasMember(ByVal MemberList As List(Of ISaveLoadObject))
        If (MemberList Is Nothing OrElse MemberList.Count = 0) Then Exit Sub
        If (MemberList.Count = 1) AndAlso TypeOf MemberList(0) Is ClassMeasMember Then
            With CType(MemberList(0), ClassMeasMember)
                RemoveHandler .UpdateMeasValue, AddressOf _UpdateMeasValue
                RemoveHandler .UpdateSetting, AddressOf _UpdateSetting
                RemoveHandler .Removing, AddressOf MeasMemberRemoved
            End With
        Else
            ' In polling mode the timer is stopped and released; the next attach in polling mode
            ' recreates it.
            If (Timer1 IsNot Nothing) Then
                RemoveHandler Timer1.Tick, AddressOf RaiseEventTimer_UpdateMeasValue
                Timer1.Enabled = False
                Timer1.Dispose()
                Timer1 = Nothing
            End If

            For Each mem As ISaveLoadObject In MemberList
                If (TypeOf mem Is ClassMeasMember) Then
                    With CType(mem, ClassMeasMember)
                        RemoveHandler .UpdateSetting, AddressOf _UpdateSetting
                        RemoveHandler .Removing, AddressOf MeasMemberRemoved
                    End With
                ElseIf (TypeOf mem Is ClassMeasModule) Then
                    With CType(mem, ClassMeasModule)
                        RemoveHandler .UpdateSetting, AddressOf _UpdateSetting
                        RemoveHandler .Removing, AddressOf MeasModuleRemoved
                    End With
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Forwards each value change from a single bound member to the derived class.
    ''' </summary>
    Private Sub _UpdateMeasValue(ByVal sender As ClassMeasMember, ByVal value As Single)
        ov_UpdateMeasValue()
    End Sub
    Protected Overridable Sub ov_UpdateMeasValue()

    End Sub

    ''' <summary>
    ''' A member whose Enabled turned False ends this part. Otherwise the derived class is told that
    ''' the setting changed.
    ''' </summary>
    Private Sub _UpdateSetting(ByVal sender As ClassMeasMember)
        If (Not sender.Enabled) Then
            Dispose()
            Exit Sub
        End If
        ov_UpdateSetting(sender)
    End Sub
    ''' <summary>
    ''' AddHandler selects this overload for module UpdateSetting events by its delegate signature.
    ''' Module setting changes leave the part as it is.
    ''' </summary>
    Private Sub _UpdateSetting(ByVal sender As ClassMeasModule, ByVal fMemberChanged As Boolean)
        'Disposeはしない
    End Sub
    Protected Overridable Sub ov_UpdateSetting(ByVal sender As ClassMeasMember)

    End Sub

    ''' <summary>
    ''' Removing any bound member or module removes the whole part, even when other items are still
    ''' bound.
    ''' </summary>
    Private Sub MeasMemberRemoved(ByVal sender As ClassMeasMember)
        Dispose()
    End Sub
    Private Sub MeasModuleRemoved(ByVal sender As Object)
        Dispose()
    End Sub

    ''' <summary>
    ''' Timer tick in polling mode, once per second.
    ''' </summary>
    Private Sub RaiseEventTimer_UpdateMeasValue(ByVal sender As Object, ByVal e As EventArgs)
        ov_UpdateMeasValue()
    End Sub

    'コンテキストメニュー表示時
    Protected Overridable Sub Context_Popup(ByVal sender As Object, ByVal e As EventArgs)
        If (IsAttribute(EnumAttribute.UseMeasMember)) Then
            Dim num As Integer = Me.MeasMemberList.Count
            If (num = 0) Then
                MenuMemberSetting.Text = Res_ClassLayout.Res_MemberSetting
                MenuMemberSettingDash.Visible = False
                MenuMemberSetting.Enabled = False
                MenuMemberSetting.Visible = False
            Else
                Dim member As ClassMeasMember = TryCast(Me.MeasMemberList.Item(0), ClassMeasMember)
                If (num = 1) AndAlso (member IsNot Nothing) Then
                    MenuMemberSetting.Text = String.Format(Res_ClassLayout.Res_Setting, member.Parent.ModuleComment)
                    MenuMemberSettingDash.Visible = False
                    MenuMemberSetting.Enabled = False
                    MenuMemberSetting.Visible = False
                Else
                    MenuMemberSetting.Text = Res_ClassLayout.Res_MemberSetting
                    MenuMemberSettingDash.Visible = False
                    MenuMemberSetting.Enabled = False
                    MenuMemberSetting.Visible = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The check marks follow MoveEnabled each time the submenu opens, because MoveEnabled also
    ''' changes through ChangeMenuLayoutEdit and FromControlSave.
    ''' </summary>
    Private Sub MenuMove_Popup(ByVal sender As Object, ByVal e As EventArgs)
        MenuMove.MenuItems(0).Checked = MoveEnabled
        MenuMove.MenuItems(1).Checked = Not MoveEnabled
    End Sub
    ''' <summary>
    ''' All three checks are cleared first, so a TextAlign outside the middle row, such as TopLeft,
    ''' leaves none checked.
    ''' </summary>
    Private Sub MenuAlign_Popup(ByVal sender As Object, ByVal e As EventArgs)
        MenuAlign.MenuItems(0).Checked = False
        MenuAlign.MenuItems(1).Checked = False
        MenuAlign.MenuItems(2).Checked = False
        Select Case Me.TextAlign
            Case ContentAlignment.MiddleLeft : MenuAlign.MenuItems(0).Checked = True
            Case ContentAlignment.MiddleCenter : MenuAlign.MenuItems(1).Checked = True
            Case ContentAlignment.MiddleRight : MenuAlign.MenuItems(2).Checked = True
        End Select
    End Sub
    ''' <summary>
    ''' Lets the user pick one member from all enabled members, with the current first member
    ''' preselected. That preselection is Nothing if the list is empty or starts with a module. On
    ''' OK the selection replaces the bound list, and the dialog is disposed however it closes.
    ''' </summary>
    Protected Overridable Sub ChangeMeasMember_Click(ByVal sender As Object, ByVal e As EventArgs)
        '単一module,member変更の場合
        Dim m As ClassMeasMember
        Dim num As Integer = Me.MeasMemberList.Count
        If (num = 0) Then
            m = Nothing
        Else
            m = TryCast(Me.MeasMemberList.Item(0), ClassMeasMember)
        End If

        Dim DL As New DialogLayoutButton(Nothing, LayManager.GetAllEnabledMeasMember, m)
        DL.ShowDialog()
        If (DL.DialogResult = Windows.Forms.DialogResult.OK) Then
            Dim li As New List(Of ISaveLoadObject)

            ' If the dialog gives Nothing, the list ends up empty, since _ChangedMeasMember skips
            ' Nothing entries.
            li.Add(DL.GetSelectMember)

            _ChangedMeasMember(li)
        End If
        DL.Dispose()

    End Sub

    '上から呼ばれる処理
    Private Sub _ChangedMeasMember(ByVal NewList As List(Of ISaveLoadObject), Optional ByVal fAppend As Boolean = False)
        ' Applies all changes to the bound items for the menu, drag-drop and ClearMeasMember.
        ' Nothing happens without UseMeasMember. Without UseMultiMeasMember, appending is turned
        ' off, and a list of more than one item, or the single member already bound, is refused.
        ' Without EnableComMeasModule, any non-member entry refuses the whole list. Example: bound
        ' [A], multi allowed, drop [A, B] with fAppend; A is skipped as a duplicate, the result is
        ' [A, B], and that switches to timer polling.
        If (IsAttribute(EnumAttribute.UseMeasMember) = False) Then Exit Sub
        If (IsAttribute(EnumAttribute.UseMultiMeasMember) = False) Then
            fAppend = False
            If NewList IsNot Nothing AndAlso
                (NewList.Count > 1 OrElse (NewList.Count = 1 AndAlso MeasMemberList.Count = 1 AndAlso NewList(0) Is MeasMemberList(0))) Then Exit Sub
        End If

        If (IsAttribute(EnumAttribute.EnableComMeasModule) = False AndAlso NewList IsNot Nothing) Then
            For Each m As ISaveLoadObject In NewList
                If (m IsNot Nothing) AndAlso (TypeOf m Is ClassMeasMember = False) Then Exit Sub
            Next
        End If

        ' Handlers are detached before editing, so the mode is decided from the old contents.
        RemoveHandlerMeasMember(MeasMemberList)

        If (fAppend = False) Then MeasMemberList.Clear()
        If (NewList IsNot Nothing) Then
            For i As Integer = 0 To NewList.Count - 1
                ' Nothing entries and items already in the list are skipped, so appending never
                ' duplicates an item.
                If (NewList(i) IsNot Nothing) AndAlso (MeasMemberList.IndexOf(NewList(i)) < 0) Then MeasMemberList.Add(NewList(i))
            Next
        End If

        AddHandlerMeasMember(MeasMemberList)

        ' The derived class sees the new list first, then gets an immediate value refresh without
        ' waiting for an event or timer tick.
        Me.ov_ChangedMeasMember()

        Me.ov_UpdateMeasValue()
    End Sub
    ''' <summary>
    ''' Passing Nothing empties the list (when UseMeasMember is set) and detaches every handler.
    ''' </summary>
    Public Sub ClearMeasMember()
        _ChangedMeasMember(Nothing)
    End Sub

    Protected Overridable Sub ov_ChangedMeasMember()

    End Sub

    ''' <summary>
    ''' Acts only with exactly one bound ClassMeasMember, and opens the setting form of the module
    ''' it belongs to.
    ''' </summary>
    Private Sub ModuleSetting_Click(ByVal sender As Object, ByVal e As EventArgs)
        If (MeasMemberList.Count <> 1) Then Exit Sub
        Dim m As ClassMeasMember = TryCast(MeasMemberList(0), ClassMeasMember)
        If (m Is Nothing) Then Exit Sub

        m.Parent.ShowSettingForm()
    End Sub

    ''' <summary>
    ''' Flags can change after Init; every IsAttribute check reads the current value.
    ''' </summary>
    Protected Sub SetEnumAttribute(ByVal Att As EnumAttribute)
        ControlAttribute = ControlAttribute Or Att
    End Sub
    Protected Sub ClearEnumAttribute(ByVal Att As EnumAttribute)
        ControlAttribute = ControlAttribute And (Not Att)
    End Sub

    ''' <summary>
    ''' Toggles auto-size from the current menu check. It is ignored when DisableAutoSize is set,
    ''' when a PictureBox has no image, or when editing is turned off.
    ''' </summary>
    Private Sub SizeAutoAdjust_Click(ByVal sender As Object, ByVal e As EventArgs)
        If (IsAttribute(EnumAttribute.DisableAutoSize)) Then Exit Sub
        If (TypeOf LayoutControl Is PictureBox) Then
            If (CType(LayoutControl, PictureBox).Image Is Nothing) Then Exit Sub
        End If
        If (MoveEnabled = False) Then Exit Sub

        SetAutoSize(Not MenuAutoSize.Checked, True)
    End Sub
    ''' <summary>
    ''' Turning auto-size on is refused under DisableAutoSize; turning it off always works. The size
    ''' is read before AutoSize changes, so switching off restores the size the control had at that
    ''' moment. When the call is not refused, the Res_AutoSize check mark is set to the requested
    ''' state.
    ''' </summary>
    Protected Sub SetAutoSize(ByVal c As Boolean, Optional ByVal forSizeCheck As Boolean = True)
        If (c) AndAlso (IsAttribute(EnumAttribute.DisableAutoSize)) Then Exit Sub

        With LayoutControl
            MenuAutoSize.Checked = c

            Dim sz As Size = .Size
            .AutoSize = c
            If (c) Then
                If TypeOf LayoutControl Is Button Then CType(LayoutControl, Button).AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
                '?AutoSizeの変更が縮小のときとAutoSizeに順序依存性がありますので、現在Grow/Shrinkで対応中。
                '?Grow/ShrinkだとAutoSizeが敏感すぎて困る場合は! Grow/ShrinkコードをGrowOnlyに書き換えて、Sizeの問題にも対処する必要あり。

                .Size = New Size(0, 0) 'Autosize true時点でSizeそのものは0だが、getSizeは適正値を返す。ゆえに0としないとまずいケースあり
            Else
                .Size = sz
            End If
        End With
    End Sub

    ''' <summary>
    ''' Duplicates this part by saving it, shifting the copy 5 pixels right and down (for example
    ''' (40, 60) becomes (45, 65)), and making it movable so it can be dragged off the original. The
    ''' layout manager builds the new part from that record.
    ''' </summary>
    Private Sub ControlCopy(ByVal sender As Object, ByVal e As EventArgs)
        Dim itm As ControlSave = ToControlSave()
        itm.Point = New Point(itm.Point.X + 5, itm.Point.Y + 5)
        itm.AllowMove = True
        LayManager.AddLayoutParts(itm)
    End Sub

    ''' <summary>
    ''' Asks the layout manager for a TrendGraph part at this part's location, built from the bound
    ''' items. Each item is treated as a ClassMeasMember.
    ''' </summary>
    Private Sub TrendGraph(ByVal sender As Object, ByVal e As EventArgs)
        Dim MemberList As List(Of ClassMeasMember) = New List(Of ClassMeasMember)
        For Each mem As ClassMeasMember In Me.MeasMemberList
            MemberList.Add(mem)
        Next
        Me.LayManager.AddLayoutParts(EnumLayoutPartsType.TrendGraph, MemberList, Nothing, LayoutControl.Location)

    End Sub

    ''' <summary>
    ''' The original font is kept so it can be restored if anything throws. A chosen font is applied
    ''' only if its Size is under 201, so 200 is taken and 201 ignored. Font size changes the text
    ''' size, so an auto-sized control is re-sized whenever the font object changed.
    ''' </summary>
    Private Sub Font_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim fd As FontDialog = New FontDialog
        Dim font As Font = LayoutControl.Font
        Try
            fd.Font = LayoutControl.Font
            If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                If fd.Font.Size < 201 Then LayoutControl.Font = fd.Font
            End If
            If LayoutControl.Font IsNot font AndAlso LayoutControl.AutoSize Then 'フォントサイズは文字列サイズに影響する→autosizeありなら調整
                SetAutoSize(True, True)
            End If
        Catch ex As Exception
            LayoutControl.Font = font

        End Try
        fd.Dispose()
    End Sub
    ''' <summary>
    ''' Edits the wrapped control's own fore colour and leaves the ForeColor array of member-bound
    ''' parts untouched.
    ''' </summary>
    Private Sub ForeColor_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim cd As ColorDialogEx = ColorDialogEx.Create
        cd.Color = LayoutControl.ForeColor
        If cd.ShowDialog = Windows.Forms.DialogResult.OK Then
            LayoutControl.ForeColor = cd.Color
        End If
    End Sub
    ''' <summary>
    ''' Overridable so a derived class can handle the background colour its own way.
    ''' </summary>
    Protected Overridable Sub BackColor_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim cd As ColorDialogEx = ColorDialogEx.Create
        cd.Color = LayoutControl.BackColor
        If cd.ShowDialog = Windows.Forms.DialogResult.OK Then
            LayoutControl.BackColor = cd.Color
        End If
    End Sub
    ''' <summary>
    ''' The clicked item's index decides: 0 (Enable) allows editing and 1 (Disable) blocks it. The
    ''' check marks and the enabling of the top-level items follow.
    ''' </summary>
    Private Sub MoveEnabled_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim m As MenuItem = CType(sender, MenuItem)
        If (m.Index = 0) Then
            MoveEnabled = True
        Else
            MoveEnabled = False
        End If
        m.Parent.MenuItems(0).Checked = MoveEnabled
        m.Parent.MenuItems(1).Checked = Not MoveEnabled

        Me.ChangeMenuEnabled(Me.MoveEnabled)
    End Sub
    ''' <summary>
    ''' Every top-level item is enabled or disabled with the editing state, except the move item.
    ''' That item stays usable so editing can be switched back on.
    ''' </summary>
    Private Sub ChangeMenuEnabled(ByVal c As Boolean)
        For Each mitem As MenuItem In Me.Context.MenuItems
            If (mitem Is Me.MenuMove) Then
                mitem.Enabled = True
            Else
                mitem.Enabled = c
            End If
        Next
    End Sub
    ''' <summary>
    ''' Submenu index 0, 1 or 2 maps to MiddleLeft, MiddleCenter or MiddleRight. The new value goes
    ''' through TextAlign, which ignores controls without that property.
    ''' </summary>
    Private Sub AlignChange_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim m As MenuItem = CType(sender, MenuItem)
        m.Parent.MenuItems(0).Checked = False
        m.Parent.MenuItems(1).Checked = False
        m.Parent.MenuItems(2).Checked = False

        Dim ct As ContentAlignment
        Select Case m.Index
            Case 0
                m.Parent.MenuItems(0).Checked = True
                ct = ContentAlignment.MiddleLeft
            Case 1
                m.Parent.MenuItems(1).Checked = True
                ct = ContentAlignment.MiddleCenter
            Case 2
                m.Parent.MenuItems(2).Checked = True
                ct = ContentAlignment.MiddleRight
        End Select
        Me.TextAlign = ct
    End Sub
    Private Sub Remove_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The submenu item's index selects the array slot: 0 is normal and 1 is alarm. The derived
    ''' class is told only when the dialog returns OK.
    ''' </summary>
    Private Sub SetForeColor(ByVal sender As Object, ByVal e As EventArgs)
        Dim mitem As MenuItem = CType(sender, MenuItem)

        Dim cd As ColorDialogEx = ColorDialogEx.Create
        cd.Color = Me.ForeColor(mitem.Index)

        If cd.ShowDialog = DialogResult.OK Then
            Me.ForeColor(mitem.Index) = cd.Color
            ov_ChangedForeColor()
        End If
    End Sub
    Protected Overridable Sub ov_ChangedForeColor()

    End Sub

    ''' <summary>
    ''' Public way to switch editing on or off, making the same updates as the move submenu.
    ''' </summary>
    Public Sub ChangeMenuLayoutEdit(ByVal c As Boolean)
        Me.MoveEnabled = c
        MenuMove.MenuItems(0).Checked = Me.MoveEnabled
        MenuMove.MenuItems(1).Checked = Not Me.MoveEnabled

        Me.ChangeMenuEnabled(Me.MoveEnabled)
    End Sub

    Public ReadOnly Property GetMenuLayoutEditStat() As Boolean
        Get
            Return Me.MoveEnabled
        End Get
    End Property

#Region "Move/Resize"
    ''' <summary>
    ''' Control does not declare TextAlign, so it is read and written through reflection on the
    ''' runtime type. Without it, the getter reports MiddleCenter and the setter does nothing, so
    ''' saving and restoring still work for such controls.
    ''' </summary>
    Private Property TextAlign() As ContentAlignment
        Get
            If fHasTextAlign Then
                Return CType(LayoutControl.GetType().InvokeMember(
                         TEXT_ALIGN, Reflection.BindingFlags.GetProperty, Nothing, LayoutControl, Nothing), _
                         System.Drawing.ContentAlignment)
            Else
                Return ContentAlignment.MiddleCenter
            End If
        End Get
        Set(ByVal value As ContentAlignment)
            If fHasTextAlign Then
                LayoutControl.GetType().InvokeMember( _
                    TEXT_ALIGN, Reflection.BindingFlags.SetProperty, Nothing, LayoutControl, _
                    New Object() {value})
            End If
        End Set

    End Property

    ''' <summary>
    ''' Dropping is allowed only in manage mode with editing on. Otherwise the effect is None, so
    ''' the cursor shows no drop and no DragDrop follows.
    ''' </summary>
    Protected Sub Control_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs)
        If MoveEnabled = False OrElse (ModuleAppSetting.IsManageMode() = False) Then
            e.Effect = DragDropEffects.None
        Else
            e.Effect = DragDropEffects.Move
        End If
    End Sub
    ''' <summary>
    ''' Only a List(Of ISaveLoadObject) payload is accepted. Its items are appended to the bound
    ''' list under the rules of _ChangedMeasMember.
    ''' </summary>
    Protected Overridable Sub Control_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If e.Data.GetDataPresent(GetType(List(Of ISaveLoadObject))) Then
            Dim m As List(Of ISaveLoadObject) = CType(e.Data.GetData(GetType(List(Of ISaveLoadObject))), List(Of ISaveLoadObject))

            _ChangedMeasMember(m, True)
        End If
    End Sub

    ''' <summary>
    ''' Skipped when the press turned into a drag, so moving a button does not also click it.
    ''' Otherwise the cursor clip from MouseDown is released and the drag state ended before the
    ''' derived hook runs.
    ''' </summary>
    Protected Sub Control_Click(ByVal sender As Object, ByVal e As EventArgs)
        If (ButtonClickDisable) Then Exit Sub
        SetMouseMoveArea(True)
        InDrag = False
        ControlClickFunc()
    End Sub
    Protected Overridable Sub ControlClickFunc()

    End Sub
    ''' <summary>
    ''' Right button: in manage mode the part comes to the front and its menu is made available;
    ''' outside manage mode any menu is removed. Left button, in manage mode with editing on:
    ''' records the grip, grab point, location and size, starts the drag and confines the cursor to
    ''' the parent's client area.
    ''' </summary>
    Protected Overridable Sub Control_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If (ModuleAppSetting.IsManageMode()) Then

                LayoutControl.BringToFront()
                ' A DataGridView gets the menu shown at the cursor at once. Other controls get it
                ' assigned as their ContextMenu for WinForms to show on the right click.
                If (TypeOf LayoutControl Is DataGridView) Then
                    Me.Context.Show(Me.LayoutControl, Me.LayoutControl.PointToClient(Control.MousePosition))
                Else
                    LayoutControl.ContextMenu = Context
                End If
            Else
                LayoutControl.ContextMenu = Nothing
            End If
        End If

        ' GripPos is taken here because the cursor shape can change before the first move. A
        ' DataGridView pressed in its interior while showing a non-default cursor is left to the
        ' grid instead of being dragged.
        If (e.Button = Windows.Forms.MouseButtons.Left AndAlso MoveEnabled AndAlso ModuleAppSetting.IsManageMode) Then
            'Mouse Down時にでもGripPos取得しないと、カーソル変化時に外れる
            GripPos = GetGripPosition()
            'DataGridView以外はクリックでドラッグ(及びリサイズ)開始
            '!DGVにてドラッグ開始位置がDGV内の場合はドラッグ操作にしないようにする
            If (TypeOf LayoutControl Is DataGridView) AndAlso GripPos = 0 AndAlso
                (System.Windows.Forms.Cursor.Current <> System.Windows.Forms.Cursors.Default) Then Exit Sub

            With LayoutControl
                .BringToFront()

                ' The grab offset is in control coordinates. The stored location and size are the
                ' reference for ChangeControlSize and the minimum-size rules.
                MouseDownPoint = .PointToClient(Control.MousePosition)
                MousePointForGrid = MouseDownPoint
                MouseDownCtrlLoc = .Location
                MouseDownCtrlSize = .Size
            End With
            ' Reset for each drag: the move counter restarts, and clicks stay allowed until a real
            ' move happens.
            MouseMoveCountInDrag = 0
            ButtonClickDisable = False
            InDrag = True

            ' Keeps the cursor inside the parent so the control cannot be dragged out of the
            ' layout. MouseUp and Control_Click release the clip.
            SetMouseMoveArea(False)
        End If
    End Sub

    ''' <summary>
    ''' Cursor.Clip is in screen coordinates, so the parent's client rectangle is converted first.
    ''' An empty rectangle lifts the restriction.
    ''' </summary>
    Private Sub SetMouseMoveArea(ByVal fFree As Boolean)
        If fFree Then
            'ポインタ開放
            System.Windows.Forms.Cursor.Clip = New Rectangle()
        Else
            'ポインタ制限
            With LayoutControl
                Dim rc As Rectangle = .Parent.ClientRectangle
                System.Windows.Forms.Cursor.Clip = .Parent.RectangleToScreen(rc)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Does nothing outside manage mode or with editing off. With no button held, only the cursor
    ''' shape is updated. With the left button during a drag, the control is moved (grip 0) or
    ''' resized (any edge or corner).
    ''' </summary>
    Protected Overridable Sub Control_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If (MoveEnabled = False OrElse (ModuleAppSetting.IsManageMode() = False)) Then Exit Sub
        If TypeOf sender Is Button Then CType(sender, Button).Select() 'ボタン上にカーソルが乗っているとき背景色が薄くなる件の対応
        ' With no button pressed, the cursor shows which edge a press would grab.
        If (CType(e.Button, System.Windows.Forms.MouseButtons) = 0) Then
            SetMouseForm(GetGripPosition)
        ElseIf (e.Button = Windows.Forms.MouseButtons.Left) AndAlso (InDrag) Then

            MouseMoveCountInDrag += 1
            If MouseMoveCountInDrag = 1 Then
                'すぐにUpが飛んでくることが多いので回避策(MouseMovesがマウスの押下から次のUp迄の間に連続して複数回来る前提による)
                Exit Sub
            End If

            ' From the second move on, the press counts as a drag.
            ButtonClickDisable = True
            If (GripPos = 0) Then
                Dim grid As Integer = LayManager.Grid

                ' p becomes the control's intended top-left in parent coordinates, then is rounded
                ' to the nearest grid step. Example with grid 10 and grab offset (5, 5): a cursor
                ' at (38, 21) gives (33, 16), which rounds to (30, 20) because (33+5)\10 = 3 and
                ' (16+5)\10 = 2.
                Dim p As Point = LayoutControl.Parent.PointToClient(Control.MousePosition)
                Dim fp As Boolean = False

                p.X -= MouseDownPoint.X
                p.Y -= MouseDownPoint.Y

                ' 'マウス座標=ダウン座標となり移動しないので+Grid_wide/2したうえで、
                ' Grid単位への「切り捨て丸め込み」を行う
                p.X = ((p.X + grid \ 2) \ grid) * grid
                p.Y = ((p.Y + grid \ 2) \ grid) * grid
                '    左上外への貼付は左上ぴったりへ
                If p.X < 0 Then p.X = 0 : fp = True
                ' Together with the line above, clamps positions left of or above the parent to 0
                ' and records that a clamp happened.
                If p.Y < 0 Then p.Y = 0 : fp = True

                LayoutControl.Location = p

                ' Only after a clamp, the cursor is put back at the grab point inside the control,
                ' so the cursor-to-control offset again equals MouseDownPoint for the next move.
                If fp Then Windows.Forms.Cursor.Position = LayoutControl.PointToScreen(MouseDownPoint)
            Else
                ' Any grip other than 0 resizes from the edge or corner grabbed at MouseDown.
                ChangeControlSize()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A resize drag gets one last ChangeControlSize at release; a move is already in place. The
    ''' clip is released and the drag flags reset. The null check covers a release that arrives
    ''' after Dispose.
    ''' </summary>
    Protected Overridable Sub Control_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If (LayoutControl Is Nothing) Then Exit Sub
        If InDrag AndAlso GripPos <> 0 Then
            ChangeControlSize()
        End If
        SetMouseMoveArea(True)
        InDrag = False
        ButtonClickDisable = False
    End Sub
    ''' <summary>
    ''' The resize cursor is reset when the pointer leaves. A back object that MouseDown brought
    ''' forward goes behind again once the pointer is really outside its client area.
    ''' </summary>
    Protected Overridable Sub Control_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        LayoutControl.Cursor = System.Windows.Forms.Cursors.Default

        If (ControlAttribute And EnumAttribute.BackObject) <> 0 Then
            Dim p As Point = LayoutControl.PointToClient(System.Windows.Forms.Cursor.Position)
            If Not LayoutControl.ClientRectangle.Contains(p) Then
                LayoutControl.SendToBack()
                LayManager.SendToBack_LayoutPictureBox()
            End If
        End If
    End Sub
    '-------------------------------------------
    'クリック地点のコントロール端部判断
    '-------------------------------------------
    '戻り値にてGripPos更新
    Private Function GetGripPosition() As Integer
        ' Classifies the cursor position inside the control into nine zones, numbered clockwise
        ' from the top-left corner: 1 NW, 2 N, 3 NE, 4 E, 5 SE, 6 S, 7 SW, 8 W, and 0 for the
        ' interior. Example: a 100 by 50 control with the cursor at (97, 25) is in the vertical
        ' middle and on the right band, since 100 - 4 = 96 <= 97, so it returns 4.
        Dim p As Point = LayoutControl.PointToClient(System.Windows.Forms.Cursor.Position)
        ' 'Const
        Dim NW As Integer '(North-west)
        Dim SS As Integer '(South)
        ' 'Var
        Dim GripPos As Integer
        Dim mx, my As Integer
        mx = p.X
        my = p.Y

        '現在の上下左右への感度を上書き(Auto)
        NW = SizeChangeIdLen
        ' NW is the band checked against the control's width and SS the band checked against its
        ' height. Each drops to SizeChangeIdLenS when its side is under 20 pixels.
        SS = SizeChangeIdLen
        If LayoutControl.Width < 20 Then
            NW = SizeChangeIdLenS
        End If
        If LayoutControl.Height < 20 Then
            SS = SizeChangeIdLenS
        End If

        ' The top band is tested first, so in a control shorter than both bands combined the top
        ' edge wins over the bottom.
        If my < SS Then
            'Upper (North-west/North/North-east)

            If mx < NW Then
                'Left (North-west)
                GripPos = 1
            ElseIf LayoutControl.Width - NW <= mx Then
                'Right (North-east)
                GripPos = 3
            Else
                'Middle (North)
                GripPos = 2
            End If
        ElseIf LayoutControl.Height - SS <= my Then
            'Lower (South-west/South/South-east)

            If mx < NW Then
                'Left (South-west)
                GripPos = 7
            ElseIf LayoutControl.Width - NW <= mx Then
                'Right (South-east)
                GripPos = 5
            Else
                'Middle (South)
                GripPos = 6
            End If
        Else
            'Middle (West/Middle/East)

            If mx < NW Then
                'Left (West)
                GripPos = 8
            ElseIf LayoutControl.Width - NW <= mx Then
                'Right (East)
                GripPos = 4
            Else
                'Middle
                GripPos = 0
            End If
        End If

        Return GripPos
    End Function

    ''' <summary>
    ''' Opposite zones resize along the same axis, so they share one cursor shape.
    ''' </summary>
    Private Sub SetMouseForm(ByVal p As Integer)
        '! 0←リサイズ用クリック領域外
        '! 1/3/5/7←角
        '! 2/6←上下
        '! 4/8←左右

        Select Case p
            Case 1, 5 : LayoutControl.Cursor = System.Windows.Forms.Cursors.SizeNWSE
            Case 2, 6 : LayoutControl.Cursor = System.Windows.Forms.Cursors.SizeNS
            Case 3, 7 : LayoutControl.Cursor = System.Windows.Forms.Cursors.SizeNESW
            Case 4, 8 : LayoutControl.Cursor = System.Windows.Forms.Cursors.SizeWE
            Case Else : LayoutControl.Cursor = System.Windows.Forms.Cursors.Default
        End Select
    End Sub

    '-------------------------------------------
    'サイズ変更(カーソル移動前にこの関数を呼ぶとバグる)
    '-------------------------------------------
    Private Sub ChangeControlSize()
        ' Resizes from the grabbed grip in four stages. First, it snaps the cursor to the grid in
        ' control coordinates and, when the snapped point is off the dragged edge, moves the real
        ' cursor onto it. Second, it turns that point into a new location and size. Third, it
        ' applies the fixed ratio. Fourth, it enforces the minimum width and height, re-anchoring
        ' the edge opposite the grip to where it was at MouseDown.
        Dim p As Point, c_loc As Point, c_size As Size
        Dim gd As Integer, cCals As Point, fGrid As Boolean, fFixed As Boolean
        Dim c_edge As Point

        ' 'Get states
        With Me.LayoutControl
            ' 'Var initialize
            p = .PointToClient(System.Windows.Forms.Cursor.Position)
            c_loc = p
            c_size = .Size
            gd = Me.LayManager.Grid
            ' Rounds to the nearest grid step on both sides of zero. With grid 10, -7 gives
            ' (-7-5)\10 = -1, so -10, and 7 gives (7+5)\10 = 1, so 10. The left and top edges
            ' therefore snap the same way outward and inward.
            If (c_loc.X < 0) Then
                c_loc.X = ((c_loc.X - (gd \ 2)) \ gd) * gd
            Else
                c_loc.X = ((c_loc.X + (gd \ 2)) \ gd) * gd
            End If
            If (c_loc.Y < 0) Then
                c_loc.Y = ((c_loc.Y - (gd \ 2)) \ gd) * gd
            Else
                c_loc.Y = ((c_loc.Y + (gd \ 2)) \ gd) * gd
            End If
            cCals = .PointToScreen(c_loc)
            c_edge.X = .Width
            c_edge.Y = .Height
            fGrid = False
            fFixed = False
        End With

        With c_edge
            ' c_edge is the dragged edge's current position in control coordinates: 0 for left or
            ' top, Width or Height for right or bottom. fGrid is set when the snapped point
            ' differs from it, so the cursor is moved onto the grid. fFixed covers a side that is
            ' one grid wide: a snapped point that would collapse it is pinned to the existing edge
            ' instead.
            Select Case GripPos
                'Upper
                Case 1
                    'To Upper-Left
                    .X = 0
                    .Y = 0
                    If (c_edge <> c_loc) Then fGrid = True

                    If 0 < c_loc.X AndAlso LayoutControl.Width = gd Then c_loc.X = 0 : fFixed = True
                    If 0 < c_loc.Y AndAlso LayoutControl.Height = gd Then c_loc.Y = 0 : fFixed = True
                Case 2
                    'To Upper
                    .Y = 0
                    If .Y <> c_loc.Y Then fGrid = True

                    If 0 < c_loc.Y AndAlso LayoutControl.Height = gd Then c_loc.Y = 0 : fFixed = True
                Case 3
                    'To Upper-Right
                    .Y = 0
                    If c_edge <> c_loc Then fGrid = True

                    If c_loc.X = 0 Then c_loc.X = .X : fFixed = True
                    If 0 < c_loc.Y AndAlso LayoutControl.Height = gd Then c_loc.Y = 0 : fFixed = True

                    'Right / Left
                Case 4
                    If .X <> c_loc.X Then fGrid = True

                    If c_loc.X = 0 Then c_loc.X = .X : fFixed = True

                    'Lower
                Case 5
                    'To Lower-Right
                    If c_edge <> c_loc Then fGrid = True

                    'Right / Left
                    If c_loc.X = 0 Then c_loc.X = .X : fFixed = True

                    'Upper / Lower
                    If c_loc.Y = 0 Then c_loc.Y = .Y : fFixed = True
                Case 6
                    'To Lower
                    If .Y <> c_loc.Y Then fGrid = True

                    'Upper / Lower
                    If c_loc.Y = 0 Then c_loc.Y = .Y : fFixed = True
                Case 7
                    'To Lower-Left

                    'Left
                    .X = 0
                    If c_edge <> c_loc Then fGrid = True

                    If 0 < c_loc.X AndAlso LayoutControl.Width = gd Then c_loc.X = 0 : fFixed = True

                    'Upper / Lower
                    If c_loc.Y = 0 Then c_loc.Y = .Y : fFixed = True
                Case 8
                    'To Left
                    .X = 0
                    If .X <> c_loc.X Then fGrid = True

                    If 0 < c_loc.X AndAlso LayoutControl.Width = gd Then c_loc.X = 0 : fFixed = True
            End Select
        End With

        ' 'Fix ratio
        If (ControlAttribute And EnumAttribute.FixedRatio) <> 0 Then
            ' With a fixed ratio, the cursor is left where it is for corner grips, and the size
            ' comes from RegulateControlSize rather than from the grid.
            Select Case GripPos
                Case 1, 3, 5, 7
                    fGrid = False
            End Select
        End If

        'Fix locate
        If (fFixed) Then cCals = LayoutControl.PointToScreen(c_loc)
        'Set MousePosition
        If (fGrid) Then System.Windows.Forms.Cursor.Position = New Point(cCals.X, cCals.Y)

        ' p now holds the snapped position of the dragged edge, and the rest is computed from the
        ' control's current location and size. Example for grip 1 with grid 10: a control at (100,
        ' 100) sized 80 by 40, with the cursor at (-12, 3), snaps to (-10, 0). That gives location
        ' (90, 100) and size 90 by 40, so the bottom-right corner stays put.
        p = c_loc
        c_loc = LayoutControl.Location
        c_size = LayoutControl.Size

        ' Auto-size is turned off before the new size is applied; otherwise the control would keep
        ' sizing itself.
        SetAutoSize(False, True)

        With c_loc
            Select Case GripPos
                Case 1
                    .X += p.X
                    .Y += p.Y
                    c_size.Width -= p.X
                    c_size.Height -= p.Y
                Case 2
                    .Y += p.Y
                    c_size.Height -= p.Y
                ' On the right or bottom side, the new size is just the snapped coordinate, so a
                ' snapped X of 120 gives width 120. On the left or top side, the offset moves the
                ' location and shrinks the size by the same amount.
                Case 3
                    .Y += p.Y
                    c_size.Width += (p.X - c_size.Width)
                    c_size.Height -= p.Y
                Case 4
                    c_size.Width += (p.X - c_size.Width)
                Case 5
                    c_size.Width += (p.X - c_size.Width)
                    c_size.Height += (p.Y - c_size.Height)
                Case 6
                    c_size.Height += (p.Y - c_size.Height)
                Case 7
                    .X += p.X
                    c_size.Width -= p.X
                    c_size.Height += (p.Y - c_size.Height)
                Case 8
                    .X += p.X
                    c_size.Width -= p.X
            End Select
        End With

        If 0 = gd Then
            'マウスクリック地点のout of Locationを考慮して計算
            With c_loc
                Select Case GripPos
                    Case 1
                        .X -= (MouseDownPoint.X)
                        .Y -= (MouseDownPoint.Y)
                        c_size.Width += (MouseDownPoint.X)
                        c_size.Height += (MouseDownPoint.Y)
                    Case 2
                        .Y -= (MouseDownPoint.Y)
                        c_size.Height += (MouseDownPoint.Y)
                    Case 3
                        .Y -= (MouseDownPoint.Y)
                        c_size.Width += (MouseDownCtrlSize.Width - MouseDownPoint.X)
                        c_size.Height += (MouseDownPoint.Y)
                    Case 4
                        c_size.Width += (MouseDownCtrlSize.Width - MouseDownPoint.X)
                    Case 5
                        c_size.Width += (MouseDownCtrlSize.Width - MouseDownPoint.X)
                        c_size.Height += (MouseDownCtrlSize.Height - MouseDownPoint.Y)
                    Case 6
                        c_size.Height += (MouseDownCtrlSize.Height - MouseDownPoint.Y)
                    Case 7
                        .X -= (MouseDownPoint.X)
                        c_size.Width += (MouseDownPoint.X)
                        c_size.Height += (MouseDownCtrlSize.Height - MouseDownPoint.Y)
                    Case 8
                        .X -= (MouseDownPoint.X)
                        c_size.Width += (MouseDownPoint.X)
                End Select
            End With
        End If

        ' 'Cal Fixed ratio size
        Dim f_size As Size
        ' Without FixedRatio the size passes through unchanged. When the ratio rule changes it,
        ' the location is rebuilt from the MouseDown state so the corner opposite the grip stays
        ' fixed. Grip 1 keeps the bottom-right corner, 3 the bottom-left, 7 the top-right, and 5
        ' keeps the MouseDown location.
        f_size = RegulateControlSize(c_size, MouseDownCtrlSize)
        If f_size.Width <> c_size.Width OrElse f_size.Height <> c_size.Height Then
            c_size = f_size
            Dim c_loc2 As Point
            c_loc2 = MouseDownCtrlLoc
            Select Case GripPos
                Case 1
                    c_loc2 = c_loc2 + MouseDownCtrlSize
                    c_loc2 = c_loc2 - f_size
                Case 3
                    c_loc2.Y += MouseDownCtrlSize.Height
                    c_loc2.Y -= f_size.Height
                Case 7
                    c_loc2.X += MouseDownCtrlSize.Width
                    c_loc2.X -= f_size.Width
            End Select
            c_loc = c_loc2
        End If

        ' The minimum is the larger of the grid and ControlMinLen: 10 pixels with grid 5, 20 with
        ' grid 20. When a left-side grip drives the width under it, the left edge is placed so the
        ' right edge stays where it was at MouseDown. With location X 100 and width 50, a minimum
        ' of 10 puts X at 140.
        Dim LimitWidth As Integer = GetControlMinWidth(Me.ControlMinLen)
        If (c_size.Width < LimitWidth) Then
            Select Case GripPos
                Case 1, 7, 8
                    c_loc.X = MouseDownCtrlLoc.X + MouseDownCtrlSize.Width - LimitWidth
            End Select
            c_size.Width = LimitWidth
        End If
        ' Same rule for the height: top grips keep the bottom edge from MouseDown, and bottom
        ' grips keep the top edge.
        Dim LimitHeight As Integer = GetControlMinHeight(Me.ControlMinLen)
        If (c_size.Height < LimitHeight) Then
            Select Case GripPos
                Case 1, 2, 3
                    c_loc.Y = MouseDownCtrlLoc.Y + MouseDownCtrlSize.Height - LimitHeight
                Case 5, 6, 7
            End Select
            c_size.Height = LimitHeight
        End If

        LayoutControl.Location = c_loc
        LayoutControl.Size = c_size

    End Sub

    '--------------------------------------
    'アスペクト比　制御
    '--------------------------------------
    ' 'Mouse Down時のSzieと現在のキー押下によって確定するサイズの乗的ratioにsizeを変換する関数
    Private Function RegulateControlSize(ByVal Size As Size, ByVal DownSize As Size) As Size
        ' Only corner grips keep the aspect ratio of the MouseDown size. The scale comes from the
        ' changed height, else the changed width, else the smaller of the two ratios. Example:
        ' with a MouseDown size of 100 by 50, a requested 130 by 50 has an unchanged height and a
        ' width ratio of 1.3, giving 130 by 65. A requested 120 by 60 takes 1.2 from the height
        ' and stays 120 by 60.
        If (ControlAttribute And EnumAttribute.FixedRatio) = 0 Then Return Size 'Do nothing

        Select Case GripPos
            Case 1, 3, 5, 7 'On角
                Dim ratio As Double
                If Size.Height <> DownSize.Height Then
                    ratio = Size.Height / DownSize.Height
                ElseIf Size.Width <> DownSize.Width Then
                    ratio = Size.Width / DownSize.Width
                Else
                    ratio = Size.Height / DownSize.Height
                    Dim ratiw As Double
                    ratiw = Size.Width / DownSize.Width
                    If ratio > ratiw Then ratio = ratiw
                End If
                Size.Width = CType(DownSize.Width * ratio, Integer)
                Size.Height = CType(DownSize.Height * ratio, Integer)
        End Select
        Return Size
    End Function

    ''' <summary>
    ''' Minimum width is the larger of the grid and the given length. It is overridable so a derived
    ''' part can return a different minimum.
    ''' </summary>
    Protected Overridable Function GetControlMinWidth(ByVal i As Integer) As Integer
        Dim Grid As Integer = Me.LayManager.Grid
        If Grid > i Then Return Grid Else Return i
    End Function
    ''' <summary>
    ''' Height counterpart of GetControlMinWidth, not overridable.
    ''' </summary>
    Private Function GetControlMinHeight(ByVal i As Integer) As Integer
        Dim Grid As Integer = Me.LayManager.Grid
        If Grid > i Then Return Grid Else Return i
    End Function

#End Region

#Region "iniファイルに保存"
    ''' <summary>
    ''' Takes a snapshot of the part for saving and copying: appearance, position, size, auto-size,
    ''' edit state, the control's text as LinkName, and the font as name, size in points, style,
    ''' unit and character set. Monitor colours and the MemberList built by MakeMeasMemberSaveLoad
    ''' are written only when something is bound. The derived class adds its own fields last through
    ''' ToControlSaveEach.
    ''' </summary>
    Public Function ToControlSave() As ControlSave
        Dim itm As New ControlSave
        With Me.LayoutControl
            itm.ControlType = Me.ControlType
            itm.AllowMove = Me.MoveEnabled
            itm.TextAlign = Me.TextAlign
            itm.BackgroundColor = .BackColor.ToArgb
            itm.FontColor = .ForeColor.ToArgb
            itm.FontSize = New ControlSave.FontSave
            itm.FontSize.GdiCharSet = .Font.GdiCharSet
            itm.FontSize.Name = .Font.Name
            itm.FontSize.Size = .Font.SizeInPoints
            itm.FontSize.Style = .Font.Style
            itm.FontSize.GraphicsUnit = .Font.Unit
            itm.LinkName = .Text
            itm.Point = .Location
            ' Init turns auto-size back on when the record stores AutoSize or a size of 0 by 0.
            itm.Size = .Size
            itm.AutoSize = .AutoSize
        End With

        If (Me.MeasMemberList.Count > 0) Then
            itm.Monitor = New MonitorItem
            With itm.Monitor
                .NormalColor = ForeColor(0).ToArgb
                .AlarmColor = ForeColor(1).ToArgb
            End With
            itm.MemberList = New List(Of MeasMemberSaveLoad)

            For i As Integer = 0 To Me.MeasMemberList.Count - 1
                itm.MemberList.Add(MakeMeasMemberSaveLoad(Me.MeasMemberList(i)))
            Next
        End If

        ToControlSaveEach(itm)

        Return itm
    End Function
    Protected Overridable Sub ToControlSaveEach(ByVal c As ControlSave)

    End Sub

    ''' <summary>
    ''' Restores what ToControlSave wrote. It runs inside Init before the menus and mouse handlers
    ''' exist, so it may touch only the control, the flags already set and the member list. Member
    ''' data is read only when Monitor is present: first the colours, then the single member
    ''' identified by fields on Monitor itself, then each MemberList entry. Any item the system
    ''' manager cannot resolve is skipped.
    ''' </summary>
    Private Sub FromControlSave(ByVal cs As ControlSave)
        Me.MoveEnabled = cs.AllowMove
        Me.TextAlign = cs.TextAlign
        With Me.LayoutControl
            .BackColor = Color.FromArgb(cs.BackgroundColor)
            .ForeColor = Color.FromArgb(cs.FontColor)
            .Font = New Font(cs.FontSize.Name, cs.FontSize.Size, cs.FontSize.Style, cs.FontSize.GraphicsUnit, cs.FontSize.GdiCharSet)
            .Text = cs.LinkName
            .Location = cs.Point
            .Size = cs.Size

            '測定項目情報
            If (cs.Monitor IsNot Nothing) Then
                Me.ForeColor(0) = Color.FromArgb(cs.Monitor.NormalColor)
                Me.ForeColor(1) = Color.FromArgb(cs.Monitor.AlarmColor)

                With cs.Monitor
                    Dim m As ClassMeasMember
                    Dim LoadItem As MeasMemberSaveLoad
                    LoadItem.InternalID = .InternalID
                    LoadItem.ComID = .ComID
                    LoadItem.ModuleID = .ModuleID
                    LoadItem.ModuleType = .ModuleType
                    LoadItem.MemberIndex = .MemberIndex
                    LoadItem.MaxMemberIndex = .MaxMemberIndex
                    m = Me.SysManager.GetMeasMember(LoadItem)

                    If m IsNot Nothing Then Me.MeasMemberList.Add(m)
                End With

                If (cs.MemberList IsNot Nothing) Then
                    For i As Integer = 0 To cs.MemberList.Count - 1
                        Dim m As ISaveLoadObject = Me.SysManager.GetSaveLoadObject(cs.MemberList.Item(i))
                        If m IsNot Nothing Then
                            Me.MeasMemberList.Add(m)
                        End If
                    Next
                End If
            End If

        End With
    End Sub

    Public Overridable Sub MaskLayoutItem(ByVal data As ControlSave)

    End Sub
#End Region

End Class
