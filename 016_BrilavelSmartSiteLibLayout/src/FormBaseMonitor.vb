' Hosts one measurement module's live display on a layout surface and leaves the actual drawing,
' refresh, resize, item change and back-colour work to subclasses that override DrawMonitor,
' RefreshMeasValue, MoniSizeChange, Item_Click, ChangeBackColor, Set_Monitor and SetEnabled. The
' main constructor stores the saved layout, the module and the layout manager, then subscribes to
' the module's value, setting and removal events. Load draws and does a first refresh; each value
' update refreshes and flashes MoniButton through Timer1; each setting update either closes the
' monitor when no channel is enabled or redraws it. In manage mode a left drag moves the form on a
' grid taken from the layout manager, clamped to the parent. SaveMonitor packs the form's colours,
' position, size state and channel states into a new MonitorSave, and ItemSetting loads them back
' from the one given at construction.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.LibBridge

Imports Brilavel.SmartSite.LibLayout.My.Resources

Public Class FormBaseMonitor

    'フォームのオートスケーリング設定
    <System.Diagnostics.DebuggerNonUserCode()> _
    Sub New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        InitResources()
    End Sub


#Region " Described Variable "

    ''' <summary>
    ''' Set once by the main constructor and cleared in the Disposed handler; every module event
    ''' handler and menu action reads it.
    ''' </summary>
    Protected MeasModule As ClassMeasModule  ' 測定モジュールの詳細定義

    ''' <summary>
    ''' Per-channel states copied to and from MonitorSave.ItemEnabled; ItemSetting sizes it from the
    ''' saved data, and SetSaveMonitor reads it, so it must be allocated before SaveMonitor is read.
    ''' </summary>
    Protected CHEnabled() As Integer                                ' Enabledの配列
    ''' <summary>
    ''' Slot 0 is the normal colour and slot 1 the alarm colour, matching NormalColor and AlarmColor
    ''' in MonitorSave and the menu item index used by MenuColors_Click.
    ''' </summary>
    Protected ForeColors(1) As System.Drawing.Color                 '  ラベルカラー配列
    ''' <summary>
    ''' Also used as a menu index: Size_Click stores the clicked size item's Index here and
    ''' MenuChecked uses it to tick MenuSize.
    ''' </summary>
    Protected NowMoniSize As Integer = WINDOW_SIZE_MIN         ' モニターのサイズ配列（初期化時必ず小にする）

    ''' <summary>
    ''' Created with the form and disposed and cleared in the Disposed handler.
    ''' </summary>
    Protected ModuleTip As New ControlToolTip()

#End Region

#Region " Local Variable "

    ''' <summary>
    ''' Size to return to when MoniButton is clicked while the monitor is at button size.
    ''' </summary>
    Private OldMoniSize As Integer                                          ' ボタンの前画面サイズ格納用
    Private MousePoint As System.Drawing.Point                              ' マウスポインタの位置記録
    Private MonitorData As MonitorSave                                      ' モニターセーブデータクラス
    'ｂ***********************************************************************
    'DB化 ADD 2012.12.10  間に合わせFREE設定可否
    'ｂ***********************************************************************
    Private AllowMove As Boolean = True                                    ' モニター移動許可
    ''' <summary>
    ''' Only Grid is read from it, to snap dragged positions.
    ''' </summary>
    Private LayoutManager As ClassLayoutManager
    ''' <summary>
    ''' Owned by this form: SetModuleCommentFont disposes the previous value whenever a new one is
    ''' set.
    ''' </summary>
    Private ModuleCommentFont As Font                                      ' the font LabModule shows, made by SetModuleCommentFont
    '//割り込み対応 140604
    Private MouseDownPoint As Drawing.Point
    ''' <summary>
    ''' Set by a qualifying left press and cleared on mouse up; mouse moves are treated as a drag
    ''' only while it is set.
    ''' </summary>
    Private InDrag As Boolean
    ''' <summary>
    ''' Set once a drag has really moved the form, so Button_Click ignores the click that ends the
    ''' drag; cleared on press and on mouse up.
    ''' </summary>
    Private ButtonClickDisable As Boolean
    ''' <summary>
    ''' Counts move events since the press; the first one is ignored so a plain click that reports a
    ''' single move does not shift the form.
    ''' </summary>
    Private MouseMoveCountInDrag As Integer
    '//割り込み対応 140604 ここまで

#End Region

#Region " Constructor "

    '---------------------------------------------------------------------------
    '　機能：コンストラクタ
    '　引数：
    '  戻値：
    '---------------------------------------------------------------------------
    Public Sub New(ByVal aLayoutManager As ClassLayoutManager, ByVal Meas As ClassMeasModule, ByVal LayoutData As MonitorSave)
        ' Scaling setup runs before InitializeComponent and the font and resource setup after it,
        ' in the same order as the parameterless constructor.
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()

        '2013.4.8 - SetResolution
        Call ModuleFormTool.DefaultFontSetting(Me)

        ' Menu captions come from FormBaseMonitor_Res and replace whatever InitializeComponent
        ' set.
        InitResources()
        ' セーブデータ
        MonitorData = LayoutData

        '測定ク群への参照を持つ
        MeasModule = Meas
        ' Needed before any drag, since Form_MouseMove reads LayoutManager.Grid.
        LayoutManager = aLayoutManager

        ' The module's full name is shown as the tooltip on the form and on each of its child
        ' controls.
        ModuleTip.SetToolTip(Me, MeasModule.FullName)
        ModuleTip.SetToolTips(Me.Controls, MeasModule.FullName)

        ' Caption and settings menu text must be set before Load draws anything.
        Call ModuleComment()

        ' These three subscriptions keep the module referencing this form; FormBaseMonitor_Closed
        ' removes the same three when the form is disposed.
        AddHandler MeasModule.UpdateMeasValue, AddressOf MeasModule_UpdateMeasValue
        AddHandler MeasModule.UpdateSetting, AddressOf MeasModule_UpdateSetting

        ' When the module is being removed, the handler disposes this form.
        AddHandler MeasModule.Removing, AddressOf MeasModule_Removing

        'ＯＰ１の場合　Sub ADD 2010/02/18
        If Module9768Option.IsOptionBMS = True Then
            MenuGraph.Visible = False
        End If

        ' These three items are hidden for every monitor whatever the option test above decided.
        MenuItem2.Visible = False
        MenuGraph.Visible = False
        MeasSettingMenu.Visible = False

    End Sub

#End Region

#Region " Proc : Form Load Event "

    '---------------------------------------------------------------------------
    '　機能：ロードじに初期化
    '　引数：なし
    '  戻値：なし
    '---------------------------------------------------------------------------
    Private Sub FormBaseMonitor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Skipped for forms made with the parameterless constructor, which have no module to draw.
        If MeasModule Is Nothing = False Then

            'ｂ***********************************************************************
            '2009/11/11
            'ADD　実行時にモニター表示を表に行わせる
            '
            'ｂ***********************************************************************
            Me.BringToFront()
            'ｂ***********************************************************************
            '2009/11/11　ここまで
            'ｂ***********************************************************************

            DrawMonitor()

            ' Gives the monitor its first values without waiting for the module's next
            ' UpdateMeasValue event.
            Call RefreshMeasValue()

        End If
    End Sub

#End Region

#Region " Proc : Init "

    '''--------------------------------------------------------------------------
    '''　機能：初期化処理
    '''　返値：
    '''　引数：
    ''' 【注意】フォーム類を作ったら必ず書き直すこと。
    '''--------------------------------------------------------------------------
    Protected Overridable Sub Init()

        ' 移動許可チェック初期リセット
        MenuChecked(0, MenuMove)

        ' サイズに関する初期チェック
        MenuChecked(NowMoniSize, MenuSize)

        '未制御時の色
        ForeColors(0) = Color.Lime
        ' Defaults used until ItemSetting loads saved colours or the colour menu changes them.
        ForeColors(1) = Color.Red

        '新入りは薄いグレ－にしとこかな（って、誰？）
        Me.BackColor = Color.Gainsboro

    End Sub

#End Region

#Region " Proc : Form Closing Event "

    '---------------------------------------------------------------------------
    '　機能：クローズのハンドルをはずす
    '　引数：なし
    '  戻値：なし
    '  備考：これがないとモジュールが解放されない
    '---------------------------------------------------------------------------
    Private Sub FormBaseMonitor_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Disposed

        ' Runs on Disposed, whether it came from the close menu, from the module's Removing event
        ' or from elsewhere; unhooking here lets the module stop referencing this form.
        If MeasModule Is Nothing = False Then
            RemoveHandler MeasModule.UpdateMeasValue, AddressOf MeasModule_UpdateMeasValue
            RemoveHandler MeasModule.UpdateSetting, AddressOf MeasModule_UpdateSetting
            RemoveHandler MeasModule.Removing, AddressOf MeasModule_Removing
        End If

        ' The field is cleared after unhooking, so later reads of MeasModule on this form see
        ' Nothing.
        MeasModule = Nothing

        ' The tooltip is disposed and then dropped, so ModuleTip must not be used after disposal.
        ModuleTip.Dispose()

        ModuleTip = Nothing

    End Sub

    ''' <summary>Shows the module comment in NewFont and disposes the font it replaces.</summary>
    Protected Sub SetModuleCommentFont(ByVal NewFont As Font)
        ' The old font is kept until LabModule has switched to the new one, so the label never
        ' shows a disposed font.
        Dim oldFont As Font = ModuleCommentFont
        ModuleCommentFont = NewFont
        LabModule.Font = NewFont
        If oldFont IsNot Nothing Then oldFont.Dispose()
    End Sub

#End Region

#Region " Proc : Close Monitor "

    '---------------------------------------------------------------------------
    '　機能：クローズスイッチ
    '　引数：なし
    '  戻値：なし
    '---------------------------------------------------------------------------
    Public Sub MeasModule_Removing(ByVal sender As Object)

        ' Disposing raises Disposed, which runs FormBaseMonitor_Closed and removes the module
        ' handlers.
        MyBase.Dispose()

    End Sub

#End Region

#Region " Proc : Draw TextBox "

    '---------------------------------------------------------------------------
    '　機能：テキストボックス生成
    '　引数：なし
    '  戻値：なし
    ' ※機能が全て異なる為、基本クラスからすべて継承する
    ' ※継承した場合は、汎用性がなくなるのでOverridesで上書きする
    '---------------------------------------------------------------------------
    Protected Overridable Sub DrawMonitor()

        ' The base version only shows a message; each subclass is expected to build its own
        ' controls here, and it is called again on every setting update.
        AppMsgBox("DrawMonitorをOverridesしてね")

    End Sub


#End Region

#Region " Meas : Refresh Data "

    '---------------------------------------------------------------------------
    '　機能：  CH数分のデータ部分の色の設定（遅くなるから変えるな）
    '  戻値：False:測定レート <= 1.5秒
    '        True:測定レート > 1.5秒    '※戻り値ちょっとトリッキー
    ' ※機能が全て異なる為、基本クラスからすべて継承する
    ' ※継承した場合は、汎用性がなくなるのでOverridesで上書きする
    '---------------------------------------------------------------------------
    Protected Overridable Function RefreshMeasValue() As Boolean

        ' The base version only shows a message and returns the default False, which
        ' MoniButtonColor shows as the normal colour; overrides return True to show the alarm
        ' colour.
        AppMsgBox("RefreshMeasValueをOverridesしてね")

    End Function

    '---------------------------------------------------------------------------
    '　機能：データ更新時コールバック
    '  戻値：
    '---------------------------------------------------------------------------
    Private Sub MeasModule_UpdateMeasValue(ByVal sender As ClassMeasModule)
        ' 測定レート < 1.5秒でボタンをチカチカさせる
        MoniButtonColor(RefreshMeasValue())
    End Sub

#End Region

#Region " Meas : Update Setting "

    '---------------------------------------------------------------------------
    '　機能：設定更新時コールバック
    '  戻値：
    '---------------------------------------------------------------------------
    Private Sub MeasModule_UpdateSetting(ByVal sender As ClassMeasModule, ByVal fMemberChanged As Boolean)

        ' With no enabled channel the module is asked to close the monitor and nothing is redrawn.
        If CheckCHNothing() Then
            MeasModule.CloseMonitor()
            Exit Sub
        End If

        ' Comment and controls are rebuilt from the module's current settings after every setting
        ' change that leaves a channel enabled.
        Call ModuleComment()

        Call DrawMonitor()

    End Sub

#End Region

#Region " Meas : Set ModuleComment "

    '---------------------------------------------------------------------------
    '　機能：モジュールコメントの設定
    '  戻値：なし
    '---------------------------------------------------------------------------
    Private Sub ModuleComment()

        ' The settings menu caption is the resource format string filled with the module comment,
        ' and the label shows the comment alone.
        MeasSettingMenu.Text = String.Format(FormBaseMonitor_Res.Res_Set, MeasModule.ModuleComment)
        LabModule.Text = MeasModule.ModuleComment

    End Sub

#End Region

#Region " CHチェック "

    '---------------------------------------------------------------------------
    '　機能: ＣＨがエナブルじゃなかったら閉じる
    '　引数:
    '　返値:
    '  備考:
    '---------------------------------------------------------------------------
    Private Function CheckCHNothing() As Boolean

        ' Counts enabled members across the whole MeasMember array; for example, states False,
        ' True, False give 1, so the function returns False and the monitor stays open.
        Dim ChEnableTotal As Integer = 0 ' ＥＮＡＢＬＥＤの数を保持するテンポラリ
        CheckCHNothing = False

        ' An empty MeasMember array has upper bound -1, so the loop does not run, the count stays
        ' 0 and the function returns True.
        For i As Integer = 0 To MeasModule.MeasMember.GetUpperBound(0)
            If MeasModule.MeasMember(i).Enabled = True Then
                ChEnableTotal += 1
            End If
        Next

        ' Any single enabled member is enough to keep the monitor.
        If ChEnableTotal < 1 Then
            CheckCHNothing = True
        End If

    End Function

#End Region

#Region " Monitor Button Stop "

    '---------------------------------------------------------------------------
    '　機能：チカチカ
    '　出力：AlarmColor-Falseなら未制御  -Trueならアラーム
    '  戻り値:なし
    '---------------------------------------------------------------------------
    Private Sub MoniButtonColor(ByVal AlarmColor As Boolean)

        ' The Boolean from RefreshMeasValue picks the colour: False gives lime and True gives red.
        Dim MoniColor As System.Drawing.Color = Color.Lime
        If AlarmColor = True Then MoniColor = Color.Red

        ' リフレッシュするたびにタイマーをリセットする（測定レートより遅い場合、動作しない）
        Timer1.Start()
        ' Refresh repaints the button at once instead of waiting for the next paint cycle.
        MoniButton.BackColor = MoniColor
        MoniButton.Refresh()

    End Sub

    '---------------------------------------------------------------------------
    '　機能：チカチカタイマー
    '　出力：
    '  戻り値:なし
    '---------------------------------------------------------------------------
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' 通常時の色にする
        MoniButton.BackColor = SystemColors.Control
        ' Stopping here makes each flash last one timer interval after the latest refresh; if
        ' updates arrive faster than that interval the button stays coloured.
        Timer1.Stop()

    End Sub

#End Region

#Region "IMainLayout Interface"

    '---------------------------------------------------------------------------
    '　機能：マウスダウンイベント（一番上に来る）
    '　引数：
    '  戻値：
    '---------------------------------------------------------------------------
    Protected Sub Form_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LabModule.MouseDown, Me.MouseDown, MoniButton.MouseDown

        ' 一番上へ
        If Allow.Checked = True Then
            ' Bringing the form to the front on a press depends on the Allow menu item being
            ' checked, not on the AllowMove field.
            Me.BringToFront()
        End If

        '2010.01.08
        'Buttonにフォーカスをもってくる
        If TypeOf sender Is Button Then
            ' Focus goes to the pressed button, or to MoniButton when the press was on the form or
            ' its label.
            DirectCast(sender, Button).Focus()
        Else
            MoniButton.Focus()
        End If

        '---------- ドラッグフラグを初期化
        If e.Button = MouseButtons.Right Then
            ' The context menu is attached only in manage mode; outside it a right click shows no
            ' menu.
            If ModuleAppSetting.IsManageMode() Then
                Me.ContextMenu = ConMoni
            Else
                Me.ContextMenu = Nothing
            End If
        End If

        ' 設定管理用（マウスドラッグ）
        If e.Button = MouseButtons.Left AndAlso AllowMove AndAlso ModuleAppSetting.IsManageMode() Then
            '---------------- レイアウトの移動可能範囲をきめてやる
            MouseDownPoint = Me.PointToClient(Control.MousePosition)
            ' Resetting the count and click suppression here starts each drag fresh even if an
            ' earlier mouse up was missed.
            MouseMoveCountInDrag = 0
            ButtonClickDisable = False
            InDrag = True
            ' Keeps the cursor inside the parent's client area for the whole drag; Form_MouseUp
            ' releases it.
            SetMouseMoveArea(False)
        End If
    End Sub
    '---------------------------------------------------------------------------
    '　機能：マウスドラッグ範囲制御関数(Microsoftヘルプより)
    '　引数：
    '  戻値：
    '---------------------------------------------------------------------------
    Private Sub SetMouseMoveArea(ByVal fFree As Boolean)
        ' Setting Cursor.Clip to an empty rectangle removes the cursor restriction.
        If fFree Then
            'ドラッグ制約解除
            Cursor.Clip = New System.Drawing.Rectangle()
        Else
            'マウス移動可能範囲
            Dim rc As Drawing.Rectangle
            ' The parent's client rectangle is turned into screen coordinates because Cursor.Clip
            ' uses screen coordinates; the form must have a parent here.
            rc = Me.Parent.ClientRectangle
            Cursor.Clip = Me.Parent.RectangleToScreen(rc)
        End If
    End Sub

    '---------------------------------------------------------------------------
    '　機能：マウスムーブイベント
    '　引数：
    '  戻値：
    '---------------------------------------------------------------------------
    Protected Sub Form_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LabModule.MouseMove, Me.MouseMove, MoniButton.MouseMove

        ' Only left-button moves after a drag-starting press are handled; other moves do nothing.
        If e.Button = MouseButtons.Left AndAlso InDrag Then

            MouseMoveCountInDrag += 1

            ' The first move after the press is skipped; from the second on, the form moves and
            ' the ending click is suppressed.
            If MouseMoveCountInDrag <> 1 Then

                '---------------- ここにドラッグ処理記入
                ButtonClickDisable = True

                ' Cursor position is taken in the parent's client coordinates so that subtracting
                ' the press offset gives the form's new top-left corner.
                Dim Grid As Integer = LayoutManager.Grid
                Dim MovePoint As Drawing.Point = Me.Parent.PointToClient(Control.MousePosition)
                Dim Hitted As Boolean = False

                ' Example: cursor at (137, 64) in the parent and pressed at (12, 8) in the form
                ' gives a raw position of (125, 56).
                MovePoint.X -= MouseDownPoint.X
                MovePoint.Y -= MouseDownPoint.Y

                '---------------- カーソルを移動できるマス目に合わせてみる
                MovePoint.X = ((MovePoint.X + (Grid \ 2)) \ Grid) * Grid
                MovePoint.Y = ((MovePoint.Y + (Grid \ 2)) \ Grid) * Grid

                '---------------- カーソルを親から外れないように制御する
                If MovePoint.X < 0 Then
                    MovePoint.X = 0
                    Hitted = True
                End If
                If MovePoint.Y < 0 Then
                    MovePoint.Y = 0
                    Hitted = True
                End If

                '---------------- 移動を実体にする
                Me.Location = MovePoint

                ' When an edge was hit, the cursor is put back on the original grip point of the
                ' now pinned form so further moves start from a consistent offset.
                If Hitted = True Then
                    Cursor.Position = Me.PointToScreen(MouseDownPoint)
                End If

            End If
            '------------- ここまで
        End If

    End Sub

    '---------------------------------------------------------------------------
    '　機能：マウスアップイベント
    '　引数：
    '  戻値：
    '---------------------------------------------------------------------------
    Protected Sub Form_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LabModule.MouseUp, Me.MouseUp, MoniButton.MouseUp
        '-------------- 測定値移動制御を無効にする
        SetMouseMoveArea(True)
        ' Ending the drag also re-enables button clicks, so clicks after this mouse up work again.
        InDrag = False
        ButtonClickDisable = False
    End Sub

#End Region

#Region " Proc : Form Change Event "

#Region "Proc :Monitor Move"

    '---------------------------------------------------------------------------
    '　機能：画面移動モード
    '　引数：なし
    '  戻値：なし
    '---------------------------------------------------------------------------
    Private Sub MenuMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Allow.Click, NotAllow.Click

        ' The item's position picks the mode: index 0 allows moving and index 1 forbids it, so the
        ' menu order must stay Allow then NotAllow.
        Dim Item As System.Windows.Forms.MenuItem = DirectCast(sender, System.Windows.Forms.MenuItem)

        Select Case Item.Index
            Case 0 : AllowMove = True
            Case 1 : AllowMove = False
        End Select

        Call MenuChecked(Item.Index, Item.Parent)

    End Sub

#End Region

#Region "Proc :Change Item"

    '---------------------------------------------------------------------------
    '　機能：測定項目の変更を行う
    '　引数：なし
    '  戻値：なし
    '---------------------------------------------------------------------------
    Private Sub ChangeItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeItem.Click

        ' Routed through the overridable Item_Click so each subclass supplies its own item change.
        Call Item_Click()

    End Sub

    ''' <summary>
    ''' The base version only shows a message; subclasses are expected to override it.
    ''' </summary>
    Protected Overridable Sub Item_Click()

        AppMsgBox("Item_ClickをOverridesしてね")

    End Sub

#End Region

#Region "Proc :Meas Setting"

    '---------------------------------------------------------------------------
    '　機能：此処に測定設定を変更するダイアログを動かす
    '　引数：
    '  戻値：
    '---------------------------------------------------------------------------
    Private Sub MeasSettingMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeasSettingMenu.Click

        ' The settings dialog belongs to the module, so this form only forwards the request.
        MeasModule.ShowSettingForm()

    End Sub

#End Region

#Region "Proc :Close"

    '---------------------------------------------------------------------------
    '　機能：閉じる
    '　引数：なし
    '  戻値：なし
    '---------------------------------------------------------------------------
    Private Sub ExitMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConClose.Click

        ' Uses the same path as the module's Removing event, so closing from the menu also
        ' disposes the form and unhooks it.
        Call MeasModule_Removing(sender)

    End Sub

#End Region

#Region "Proc :Graph"

    '---------------------------------------------------------------------------
    '　機能：測定データのグラフ表示
    '　引数：なし
    '  戻値：なし
    '---------------------------------------------------------------------------
    Private Sub MenuGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuGraph.Click

        ' The graph dialog is modal and disposed as soon as it closes.
        Dim dlg As New DialogGraph(MeasModule)
        dlg.ShowDialog()
        dlg.Dispose()

    End Sub

#End Region

#Region "Proc :Change Color"

    '---------------------------------------------------------------------------
    '　機能：色変更
    '　出力：
    '  戻り値:なし
    '---------------------------------------------------------------------------
    Private Sub MenuColors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuNormal.Click, MenuAlarm.Click

        ' The clicked item's Index selects the ForeColors slot, so the normal item must sit at
        ' index 0 and the alarm item at index 1.
        Dim Item As System.Windows.Forms.MenuItem = DirectCast(sender, System.Windows.Forms.MenuItem)
        ' The dialog opens on the slot's current colour and the slot is changed only when OK is
        ' pressed.
        Dim CDL As [Lib].ColorDialogEx = [Lib].ColorDialogEx.Create()

        '------------------- 第一引数のところに色見本を作り
        CDL.Color = ForeColors(Item.Index)

        ' RefreshMeasValue runs after the dialog even when it was cancelled, so the display always
        ' redraws with the current colours.
        If CDL.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ForeColors(Item.Index) = CDL.Color
        End If

        '------------------- 色に関する手動アップデート一回目（遅すぎ？）
        Call RefreshMeasValue()

    End Sub

#End Region

#Region "Proc :Change BackColor"

    '---------------------------------------------------------------------------
    '　機能：背景色の変更
    '　出力：なし
    '  戻り値:なし
    '---------------------------------------------------------------------------
    Private Sub MenuBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuBackColor.Click

        ' The dialog starts from the current back colour, which is replaced only on OK.
        Dim CDL As [Lib].ColorDialogEx = [Lib].ColorDialogEx.Create()

        '------------------- 第一引数のところに色見本を作り
        CDL.Color = Me.BackColor

        ' ChangeBackColor is called whether or not the colour changed, so subclasses can recolour
        ' their own controls.
        If CDL.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.BackColor = CDL.Color
        End If

        '------------------- 色に関する手動アップデート二回目（遅すぎ？）
        Call ChangeBackColor()

    End Sub

    ''' <summary>
    ''' The base version only shows a message; subclasses are expected to override it.
    ''' </summary>
    Protected Overridable Sub ChangeBackColor()

        AppMsgBox("ChangeBackColorをOverridesしてね")

    End Sub

#End Region

#Region "Proc :Copy"
    ''' <summary>
    ''' The copy starts from a full snapshot of this monitor's current state.
    ''' </summary>
    Private Sub Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copy.Click
        ' Reading SaveMonitor builds a new MonitorSave each time, so changing the copy below does
        ' not affect this form.
        Dim MonitorSaveData As MonitorSave = SaveMonitor                              ' このモニターの設定内容抽出

        '(200, 300)->(205, 305) 131125
        MonitorSaveData.Point = New Point(MonitorSaveData.Point.X + 5, MonitorSaveData.Point.Y + 5)

        'コピーするフォームは画面移動は自由にやらせる 131125
        MonitorSaveData.AllowMove = True

        ' The module creates the new monitor from the shifted snapshot, which is always movable.
        MeasModule.ShowMonitor(MonitorSaveData)                                       ' モニター表示コマンド
    End Sub
#End Region

#End Region

#Region " Proc : Change Monitor Size Event "

    '---------------------------------------------------------------------------
    '　機能：サイズ変更（ボタン）
    '　引数：なし
    '  戻値：なし
    '---------------------------------------------------------------------------
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoniButton.Click, Size_Button.Click

        '以下、DragAndDrop対応時の制御 2014.06.04
        If ButtonClickDisable = True Then
            ' Ignores the click that ends a drag, so dropping a dragged monitor does not resize
            ' it.
            Exit Sub
        End If

        ' ボタンか否かで計算
        If NowMoniSize = WINDOW_SIZE_BUTTON And TypeOf sender Is Button Then
            ' A Button click while at button size restores the size saved before shrinking.
            NowMoniSize = OldMoniSize
        Else
            ' Any other case shrinks to button size, saving the current size first; when already
            ' at button size the saved size is kept, so repeated shrink requests do not lose it.
            If NowMoniSize <> WINDOW_SIZE_BUTTON Then OldMoniSize = NowMoniSize
            NowMoniSize = WINDOW_SIZE_BUTTON
        End If

        ' The subclass applies the new size before the menu tick is updated.
        Call MoniSizeChange()

        ' チェックを入れる
        Call MenuChecked(NowMoniSize, MenuSize)

    End Sub

    '---------------------------------------------------------------------------
    '　機能：サイズ変更（メニュー）
    '　引数：なし
    '  戻値：なし
    '---------------------------------------------------------------------------
    Private Sub Size_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Size_Max.Click, Size_Mdl.Click, Size_Min.Click, Size_ExrMin.Click

        ' The item's Index becomes the size value, so the size menu items must be ordered to match
        ' the size constants.
        Dim Item As System.Windows.Forms.MenuItem = DirectCast(sender, System.Windows.Forms.MenuItem)

        ' OldMoniSize is not changed here; it keeps whatever size the last shrink to button size
        ' recorded.
        NowMoniSize = Item.Index
        Call MoniSizeChange()

        Call MenuChecked(Item.Index, Item.Parent)

    End Sub

    ''' <summary>
    ''' The base version only shows a message; subclasses are expected to override it.
    ''' </summary>
    Protected Overridable Sub MoniSizeChange()

        AppMsgBox("FormSizeMoniをOverridesしてね")

    End Sub

#End Region

#Region " Monitor Save Data Setting "

    '---------------------------------------------------------------------------
    '　機能：クラスに保存データを詰める
    '　返値：
    '　引数：
    '---------------------------------------------------------------------------
    Private Function SetSaveMonitor() As MonitorSave

        ' Every call builds a new MonitorSave, so callers may change the result freely.
        SetSaveMonitor = New MonitorSave

        With SetSaveMonitor

            '色
            .NormalColor = ForeColors(0).ToArgb      ' 未制御色
            ' Colours are stored as ARGB integers, which ItemSetting turns back with
            ' Color.FromArgb.
            .AlarmColor = ForeColors(1).ToArgb       ' アラーム色
            .BackgroundColor = Me.BackColor.ToArgb   ' 

            'モニター位置
            .Point = Me.Location ' Me.MoniPoint

            'モニター状態
            .NowMonitorSize = NowMoniSize
            ' OldMoniSize is stored too, so a restored monitor at button size can still return to
            ' its previous size.
            .OldMonitosize = OldMoniSize
            ' AllowMove is stored as well, and Copy_Click overrides it for copies.
            .AllowMove = AllowMove

            'ＩＤ
            .InternalID = MeasModule.InternalID                 ' 内部ID
            ' These identifiers tie the saved monitor to its module.
            .ComID = MeasModule.ComID                           ' 測定器ID
            ' Taken from the module, as are the identifiers around it.
            .ModuleID = MeasModule.ModuleID                     ' 機種ID
            ' Also copied straight from the module.
            .ModuleType = MeasModule.ModuleType                 ' 機種に付与したID

            ' メンバ数
            .MaxMemberIndex = MeasModule.MeasMember.GetUpperBound(0)

            'セーブ用測定CH状態　
            ReDim .ItemEnabled(CHEnabled.GetUpperBound(0))
            ' CHEnabled is copied element by element into a fresh array of the same length rather
            ' than shared.
            For i As Integer = 0 To CHEnabled.GetUpperBound(0)
                ' Each element is copied over unchanged.
                .ItemEnabled(i) = CHEnabled(i)
            Next

            ' Subclasses supply this array through Set_Monitor; the base version gives Nothing,
            ' which ItemSetting then skips.
            .Item2332_Enabled = Set_Monitor() ' 2013.06.18 マクロテスト不具合対応

        End With

    End Function

    ''' <summary>
    ''' Pairs with SetEnabled: whatever an override returns here is handed back to SetEnabled when
    ''' the saved data is loaded.
    ''' </summary>
    Protected Overridable Function Set_Monitor() As Boolean()

        ' Nothing here means there is no extra item state to save.
        Return Nothing

    End Function

    '---------------------------------------------------------------------------
    '　機能：設定情期くらす出力プロパティ
    '　返値：MonitorOut_out
    '　引数：なし
    '---------------------------------------------------------------------------
    Public ReadOnly Property SaveMonitor() As MonitorSave
        Get
            ' Builds a fresh snapshot on every read rather than returning stored data.
            Return SetSaveMonitor()
        End Get
    End Property

    '---------------------------------------------------------------------------
    '　機能：各種設定
    '　返値：True-成功 False-失敗
    '　引数：なし
    '---------------------------------------------------------------------------
    Protected Function ItemSetting() As Boolean

        ' Returns True once every saved value has been copied onto the form, and False when there
        ' was no saved data.
        ItemSetting = True

        With Me

            ' With no MonitorData nothing is changed on the form.
            If MonitorData Is Nothing = True Then
                ItemSetting = False
                Exit Function
            End If

            ' 色
            .BackColor = System.Drawing.Color.FromArgb(MonitorData.BackgroundColor)
            ' Slot 0 gets the normal colour and slot 1 the alarm colour, the reverse of
            ' SetSaveMonitor.
            ForeColors(0) = System.Drawing.Color.FromArgb(MonitorData.NormalColor)
            ForeColors(1) = System.Drawing.Color.FromArgb(MonitorData.AlarmColor)

            ' 位置
            .Location = MonitorData.Point

            ' サイズ状態
            .NowMoniSize = MonitorData.NowMonitorSize
            ' Size values are copied as saved; MoniSizeChange is not called here, so the subclass
            ' has to apply the size itself.
            .OldMoniSize = MonitorData.OldMonitosize
            ' Restores the movement flag that gates dragging.
            .AllowMove = MonitorData.AllowMove

            'ＣＨ状態
            ReDim CHEnabled(MonitorData.ItemEnabled.GetUpperBound(0))
            ' Each saved state is copied into the resized array.
            For i As Integer = 0 To CHEnabled.GetUpperBound(0)
                ' Values are copied across unchanged.
                CHEnabled(i) = MonitorData.ItemEnabled(i)
            Next

            ' Allowed maps to menu index 0 and forbidden to 1, the same mapping MenuMove_Click
            ' uses.
            Call MenuChecked(IIf(AllowMove, 0, 1), MenuMove)
            ' Ticks the saved size in the size menu.
            Call MenuChecked(NowMoniSize, MenuSize)

            ' SetEnabled is called only when saved item states exist, so overrides never receive
            ' Nothing from here.
            If MonitorData.Item2332_Enabled Is Nothing = False Then
                ' The saved array is passed on to the subclass as it is.
                Call SetEnabled(MonitorData.Item2332_Enabled)
            End If

        End With

    End Function

    'ＯＫ３ 2009/12/01　3208のセーブデータ処理の場合はここにクラスを記述して頂きたく・・
    Protected Overridable Sub SetEnabled(ByVal Item As Boolean())

    End Sub

    ''' <summary>
    ''' Sets the flag and both check marks directly, without going through MenuChecked.
    ''' </summary>
    Public Sub ChangeMenuMove(ByVal c As Boolean)
        AllowMove = c
        ' Exactly one of the two items ends up checked.
        MenuMove.MenuItems(0).Checked = AllowMove
        ' The second item always shows the opposite of the first.
        MenuMove.MenuItems(1).Checked = Not AllowMove
    End Sub

    ''' <summary>
    ''' Reports the same flag that gates dragging in Form_MouseDown.
    ''' </summary>
    Public ReadOnly Property GetMenuMoveStat() As Boolean
        Get
            ' Returns the stored flag as it stands.
            Return AllowMove
        End Get
    End Property

#End Region

#Region " Proc : InitResources "

    ''' <summary>
    ''' Runs from both constructors right after InitializeComponent, so every caption here comes
    ''' from the resource file.
    ''' </summary>
    Private Sub InitResources()

        ' メニュー
        Me.ChangeItem.Text = FormBaseMonitor_Res.Res_Item
        '
        Me.MenuSize.Text = FormBaseMonitor_Res.Res_Size
        ' The size items get their captions in menu order.
        Me.Size_Max.Text = FormBaseMonitor_Res.Res_Max
        ' The caption comes from the resource file.
        Me.Size_Mdl.Text = FormBaseMonitor_Res.Res_Mdl
        ' The caption comes from the resource file.
        Me.Size_Min.Text = FormBaseMonitor_Res.Res_Min
        ' The caption comes from the resource file.
        Me.Size_ExrMin.Text = FormBaseMonitor_Res.Res_ExrMin
        ' The button-size item shares MoniButton's click handler.
        Me.Size_Button.Text = FormBaseMonitor_Res.Res_Button
        '
        Me.MenuMove.Text = FormBaseMonitor_Res.Res_Move
        ' Allow and NotAllow are the two move mode items, at indexes 0 and 1.
        Me.Allow.Text = FormBaseMonitor_Res.Res_Allow
        ' The caption comes from the resource file.
        Me.NotAllow.Text = FormBaseMonitor_Res.Res_NotAllow
        '
        Me.MenuForeColor.Text = FormBaseMonitor_Res.Res_ForeColor
        ' Normal and alarm colour items, whose indexes select ForeColors slots 0 and 1.
        Me.MenuNormal.Text = FormBaseMonitor_Res.Res_Normal
        ' The caption comes from the resource file.
        Me.MenuAlarm.Text = FormBaseMonitor_Res.Res_Alarm
        '
        Me.MenuBackColor.Text = FormBaseMonitor_Res.Res_BackColor
        '
        Me.Copy.Text = FormBaseMonitor_Res.Res_Copy
        '
        Me.MenuGraph.Text = FormBaseMonitor_Res.Res_Graph
        '
        Me.ConClose.Text = FormBaseMonitor_Res.Res_Close

    End Sub

#End Region

End Class
