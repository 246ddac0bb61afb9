' Binds a list of setting objects to DataGridView1 and lets each row pick a measurement member,
' either from a combo column or by dragging a member node from TreeView1 onto a member cell.
' LoadSetting must run first. It builds MemberList from the given module, fills ComboDispMember
' (whose selection change rebuilds the tree) and binds the grid. Both combo columns store integer
' positions in their member lists rather than member objects, with -1 meaning no member.
' CheckSetting reports whether any grid row currently carries an error text.
Option Strict On
Option Explicit On

Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject


Partial Friend Class Control2300Mail
    Inherits System.Windows.Forms.UserControl

    '*****************************************************************************
    '
    '　定数定義
    '
    '*****************************************************************************
    Private Const Res_DispAlarmEnabled As String = "アラーム設定されている測定項目のみ表示"
    Private Const Res_DispAll As String = "すべての測定項目を表示"
    Private Const Res_DispAll2 As String = "すべてを表示"

    ''' <summary>
    ''' Prefixed to entries in Column2342 whose member is disabled or whose Class2342 parent is not
    ''' in PC control mode for that member index; such entries are still listed.
    ''' </summary>
    Private Const Res_Warning2342 As String = "[使用不可] "

    '*****************************************************************************
    '
    '　変数定義
    '
    '*****************************************************************************
    '　コンボ選択元のべースになっている　　所属するすべての測定項目
    Private MemberList As List(Of ClassMeasMember)
    ''' <summary>
    ''' Helper attached to DataGridView1 that delivers custom drops to DataGridView_CustomDragDrop;
    ''' it is recreated on every InitDataGridView call.
    ''' </summary>
    Private Plus As ClassDataGridViewPlus


    ''' <summary>
    ''' The auto-scale mode is set before InitializeComponent creates the designer controls, and the
    ''' default font is set after it.
    ''' </summary>
    Sub New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)
    End Sub

    '*****************************************************************************
    '
    '　LoadSetting  ( 設定画面　呼び出し )
    '
    '*****************************************************************************
    Public Sub LoadSetting(ByVal ComModule As Brilavel.SmartSite.MainObject.Class235x, ByVal SettingList As List(Of Brilavel.SmartSite.MainObject.Module235x.ClassMailMemberSetting))

        '　Default Member List
        MemberList = InitMemberList(ComModule)

        '　1)　コンボボックスの表示設定
        InitComboBox_MeasMemberMode()

        '　3)　データグリッドの初期化
        InitDataGridView(ComModule, MemberList, SettingList)
    End Sub

    ''' <summary>
    ''' Returns False as soon as any row has a non-empty ErrorText, so an empty grid counts as
    ''' valid.
    ''' </summary>
    Public Function CheckSetting() As Boolean
        For Each row As DataGridViewRow In DataGridView1.Rows
            If ModuleString.IsNullOrEmpty(row.ErrorText) = False Then
                Return False
            End If
        Next
        Return True
    End Function

    '-----------------------------------------------------------------------------
    '
    '　コンボボックスイベントハンドラ
    '　
    '-----------------------------------------------------------------------------
    Private Sub ComboDispMember_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboDispMember.SelectedIndexChanged
        ' Index 1 is Res_DispAll, which shows every member; index 0 shows only members with
        ' IntAlarmEnabled.
        InitTreeView_MeasMemberMode(ComboDispMember.SelectedIndex = 1)
    End Sub

    '-----------------------------------------------------------------------------
    '
    '　初期化処理
    '
    '-----------------------------------------------------------------------------
    Private Sub InitDataGridView(ByVal ComModule As Class235x, ByVal mList As List(Of ClassMeasMember), ByVal SettingList As List(Of Module235x.ClassMailMemberSetting))
        Dim ix As Integer
        Dim DtMember As New DataTable   '  Index - MeasMember
        DtMember.Columns.Add("Index", GetType(System.Int32))
        DtMember.Columns.Add("Disp", GetType(System.String))
        ' The -1 entry shows " - " for a cell with no member; the drop handler also yields -1 when
        ' a dropped member is not in MemberList.
        DtMember.Rows.Add(-1, " - ")
        For ix = 0 To mList.Count - 1
            ' The value is the member's position in mList, which is MemberList when called from
            ' LoadSetting. DataGridView_CustomDragDrop relies on this when it stores
            ' MemberList.IndexOf. For example, the third member gets value 2.
            DtMember.Rows.Add(ix, "(" & mList(ix).IDString & ")  " & mList(ix).Comment)
        Next  'ix
        With ColumnMember
            .ValueMember = DtMember.Columns(0).ColumnName
            .DisplayMember = DtMember.Columns(1).ColumnName
            .DataSource = DtMember
        End With
        '----------------------------------------------------------------------------------------
        '   2342 コンボボックス設定　
        '
        '----------------------------------------------------------------------------------------
        Dim mList2342 As List(Of ClassMeasMember) = Make2342List(ComModule)
        ' A second table with the same Index/Disp layout is built for Column2342 from members of
        ' other communication modules.
        DtMember = New DataTable   '  Index - MeasMember
        DtMember.Columns.Add("Index", GetType(System.Int32))
        DtMember.Columns.Add("Disp", GetType(System.String))
        DtMember.Rows.Add(-1, " - ")
        ix = 0
        For Each member In mList2342
            ' The cast relies on Make2342List collecting members only from TYPE_ALARM_LAN2342
            ' modules, whose parent is taken to be Class2342.
            If member.Enabled AndAlso CType(member.Parent, Class2342).IsPcControlMode(member.MeasMemberIndex) Then
                DtMember.Rows.Add(ix, member.FullName)
            Else
                DtMember.Rows.Add(ix, Res_Warning2342 & member.FullName)
            End If
            ' ix advances for every member, flagged or not, so each value stays equal to the
            ' member's position in mList2342.
            ix += 1
        Next
        With Column2342
            .ValueMember = DtMember.Columns(0).ColumnName
            .DisplayMember = DtMember.Columns(1).ColumnName
            .DataSource = DtMember
        End With


        '-----------------------------------------------------------------------------------------
        '
        '  DataGridView 設定
        '
        '-----------------------------------------------------------------------------------------
        Dim ListBind As New List(Of ClassMailSettingForBind)
        For ix = 0 To SettingList.Count - 1
            ' Settings are wrapped in SettingList order, so grid row n is bound to the wrapper for
            ' SettingList(n).
            ListBind.Add(New ClassMailSettingForBind(ComModule.GetSystemManager, mList, mList2342, SettingList(ix)))

        Next
        DataGridView1.DataSource = ListBind

        For ix = 0 To DataGridView1.Rows.Count - 1

            ' Row headers are numbered from 1: row index 0 shows "1".
            DataGridView1.Rows.Item(ix).HeaderCell.Value = (ix + 1).ToString

        Next

        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = SystemColors.Control

        '　クラスの初期化
        If Plus IsNot Nothing Then Plus.Dispose()

        ' Any previous helper is disposed just before this line, so repeated LoadSetting calls
        ' keep only one helper for the grid.
        Plus = New ClassDataGridViewPlus(Me.DataGridView1)

        '　カスタムドラッグ＆ドロップ登録
        If mList IsNot Nothing AndAlso mList.Count > 0 Then
            ' Drop registration is skipped when MemberList is empty. Otherwise a one-element list
            ' holding the first member is passed together with the drop handler.
            Dim mObj As New List(Of Object)
            mObj.Add(mList(0))
            Plus.EntryCustomDragDrop(mObj, AddressOf DataGridView_CustomDragDrop)
        End If


    End Sub

    ''' <summary>
    ''' Collects members of TYPE_ALARM_LAN2342 measurement modules found on every other
    ''' communication module of a multi-channel type, in module order.
    ''' </summary>
    Private Function Make2342List(ByVal ComModule As Class235x) As List(Of ClassMeasMember)
        Dim retMember As New List(Of ClassMeasMember)
        Dim ComModuleList() As ClassComModule = ComModule.GetSystemManager.GetAllComModule
        For Each ModuleOne1 In ComModuleList
            ' The module being edited is excluded by reference, so only 2342 modules on other
            ' communication modules are offered.
            If ModuleOne1 IsNot ComModule Then
                If (ModuleOne1.ModuleType = ModuleType.TYPE_MULTI_CHANNEL) Or (ModuleOne1.ModuleType = ModuleType.TYPE_MULTI_CHANNEL_2) Then
                    Dim mModuleList() As ClassMeasModule = ModuleOne1.GetAllMeasModule
                    For Each mm In mModuleList
                        If mm.ModuleType = ModuleType.TYPE_ALARM_LAN2342 Then
                            Dim i2342 As Integer
                            ' Every member is added, enabled or not; InitDataGridView only marks
                            ' unusable ones with Res_Warning2342.
                            For i2342 = 0 To mm.MeasMember.GetUpperBound(0)
                                retMember.Add(mm.MeasMember(i2342))
                            Next
                        End If
                    Next
                End If
            End If
        Next

        Return retMember
    End Function
    '-----------------------------------------------------------------------------
    '
    '　コンボボックス初期化
    '
    '-----------------------------------------------------------------------------
    Private Sub InitComboBox_MeasMemberMode()
        ' Items.Clear resets SelectedIndex to -1, so setting it to 0 always changes the index.
        ' That raises SelectedIndexChanged, which builds the tree in alarm-only mode on every
        ' LoadSetting call.
        With Me.ComboDispMember
            .Items.Clear()
            .Items.Add(Res_DispAlarmEnabled)
            .Items.Add(Res_DispAll)
            .SelectedIndex = 0
        End With
    End Sub

    '-----------------------------------------------------------------------------
    '
    '  MeasMemberの一覧を生成　
    '
    '-----------------------------------------------------------------------------
    Private Shared Function InitMemberList(ByVal ComModule As Brilavel.SmartSite.MainObject.Class235x) As List(Of Brilavel.SmartSite.MainObject.ClassMeasMember)

        '　Build MemberList
        Dim retMember As New List(Of Brilavel.SmartSite.MainObject.ClassMeasMember)

        '　メンバを並べていく
        Dim Modulelist() As Brilavel.SmartSite.MainObject.ClassMeasModule = ComModule.GetAllMeasModule

        ' Members are appended module by module in member-index order. InitTreeView_MeasMemberMode
        ' depends on this, because it starts a new root node each time the parent changes.
        For Each m1 In Modulelist
            '　CT 1210 以外
            If m1.ModuleType <> Brilavel.SmartSite.MainObject.ModuleType.TYPE_DI_2311 Then

                For ix = 0 To m1.MeasMember.GetUpperBound(0)
                    If m1.MeasMember(ix).Enabled Then

                        '　温度(2321)の場合は１ＣＨ、２ＣＨのみを選択できるようにする
                        If m1.ModuleType = Brilavel.SmartSite.MainObject.ModuleType.TYPE_TA Then
                            ' For TYPE_TA modules only the two members at
                            ' Class2321.GetMainMemberIndex(0) and (1) are offered, and only if
                            ' enabled; other modules contribute every enabled member.
                            If ix = Brilavel.SmartSite.MainObject.Class2321.GetMainMemberIndex(0) OrElse ix = Brilavel.SmartSite.MainObject.Class2321.GetMainMemberIndex(1) Then
                                retMember.Add(m1.MeasMember(ix))
                            End If
                        Else
                            retMember.Add(m1.MeasMember(ix))
                        End If
                    End If
                Next
            End If
        Next
        Return retMember
    End Function

    '*****************************************************************************
    '
    '　TreeView 生成 ( Member Mode )
    '
    '*****************************************************************************
    Private Sub InitTreeView_MeasMemberMode(ByVal fDispAllMember As Boolean)

        ' m1 tracks the module of the previous member; comparing by reference starts a new root
        ' node when the parent changes.
        Dim m1 As ClassMeasModule = Nothing

        Dim nodroot1 As TreeNode = Nothing

        TreeView1.BeginUpdate()

        TreeView1.Nodes.Clear()
        TreeView1.ImageList = SysDefine.GetImageList_16x16Module

        For Each member In MemberList

            '　Module
            If m1 IsNot member.Parent Then
                m1 = CType(member.Parent, ClassMeasModule)
                nodroot1 = TreeView1.Nodes.Add(SysDefine.MakeViewText(m1))

                ' Root nodes carry no Tag, so TreeViewMember_MouseDown refuses to start a drag
                ' from them.
                nodroot1.Tag = Nothing
                nodroot1.ImageIndex = SysDefine.GetImageIndex(m1.ModuleType)
                nodroot1.SelectedImageIndex = nodroot1.ImageIndex

            End If
            '--------------------------
            Dim b As Boolean
            ' TYPE_TA members are always shown, even in alarm-only mode. A module whose members
            ' are all filtered out still gets an empty root node.
            If fDispAllMember OrElse m1.ModuleType = ModuleType.TYPE_TA Then
                b = True
            Else
                b = member.IntAlarmEnabled
            End If

            If b Then
                '　アラーム定義されているメンバを登録
                Dim nod1 As TreeNode = nodroot1.Nodes.Add(member.Comment)

                ' The Tag is the object handed to DoDragDrop and later matched against MemberList
                ' in the drop handler.
                nod1.Tag = member

                nod1.ImageIndex = 15
                nod1.SelectedImageIndex = nod1.ImageIndex
            End If

        Next


        With TreeView1
            .EndUpdate()
            .ExpandAll()
            ' The first root node is selected when the tree is not empty.
            If .Nodes.Count > 0 Then
                .SelectedNode = .Nodes(0)
            End If
        End With


    End Sub


#Region "Drag & Drop Processing for TreeView1 => DataGrid1"
    '***********************************************************************************************
    '
    '   Drag & Drop Processing for TreeView1 => DataGrid1
    '
    '***********************************************************************************************
    '----------------------------------------------------------------------------
    '   変数定義
    '----------------------------------------------------------------------------
    Private TreeViewMouseDownPoint As System.Drawing.Point = Drawing.Point.Empty
    '----------------------------------------------------------------------------
    '　マウス押し下げイベントハンドラ 
    '----------------------------------------------------------------------------
    Private Sub TreeViewMember_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        If e.Button.Equals(Windows.Forms.MouseButtons.Left) = False Then Return

        ' The node is located from the current screen cursor position converted to tree
        ' coordinates, not from e.X and e.Y.
        Dim nod1 As TreeNode = TreeView1.GetNodeAt(TreeView1.PointToClient(New Point(Windows.Forms.Control.MousePosition.X, Windows.Forms.Control.MousePosition.Y)))

        If nod1 Is Nothing Then Return
        '　パラメータが設定されていなければ　ドラッグ処理を行わない
        If nod1.Tag Is Nothing Then Return

        ' Recording a non-empty point arms the drag; TreeViewMember_MouseMove does nothing until
        ' this is set.
        TreeViewMouseDownPoint = New System.Drawing.Point(e.X, e.Y)
        TreeView1.SelectedNode = nod1
    End Sub
    '----------------------------------------------------------------------------
    '　マウス移動中( in Pushing State )に発生
    '　　関連ワード：　Drag Distance ( 用語が不明だったので Export MSDN Magazinen 資料から引用） 
    '　　ClassDragDrop.vb 参照
    '----------------------------------------------------------------------------
    Private Sub TreeViewMember_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseMove
        ' A missing press point, no selected node or a released left button disarms the drag by
        ' clearing the point.
        If (TreeViewMouseDownPoint.IsEmpty Or TreeView1.SelectedNode Is Nothing Or e.Button <> Windows.Forms.MouseButtons.Left) Then
            TreeViewMouseDownPoint = System.Drawing.Point.Empty
            Return
        End If
        ' The rectangle is the system drag size centred on the press point. For example, a 4x4
        ' drag size and a press at (100,50) give x 98, y 48, width 4, height 4, so moving to
        ' (102,50) starts the drag.
        Dim rr As New System.Drawing.Rectangle(TreeViewMouseDownPoint.X - CInt(System.Windows.Forms.SystemInformation.DragSize.Width / 2), _
                                               TreeViewMouseDownPoint.Y - CInt(System.Windows.Forms.SystemInformation.DragSize.Height / 2), _
                                               System.Windows.Forms.SystemInformation.DragSize.Width, _
                                               System.Windows.Forms.SystemInformation.DragSize.Height)
        If rr.Contains(e.X, e.Y) = False Then
            ' DoDragDrop returns only when the drop ends or is cancelled; the cursor and press
            ' point are then reset so the next move does not start another drag.
            TreeView1.DoDragDrop(TreeView1.SelectedNode.Tag, Windows.Forms.DragDropEffects.All)

            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            TreeViewMouseDownPoint = System.Drawing.Point.Empty
        End If
    End Sub
    '----------------------------------------------------------------------------
    '  カーソル設定　　TreeViewMember_QueryContinueDrag でも動作可能
    '----------------------------------------------------------------------------
    Private Sub TreeViewMember_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles TreeView1.GiveFeedback
        ' A hand cursor replaces the default drag cursors for the whole drag.
        e.UseDefaultCursors = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Hand
    End Sub
    '----------------------------------------------------------------------------
    '   Dragイベント中に発生　　を使用すればドロップすべき場所を制御できる
    '----------------------------------------------------------------------------
    Private Sub TreeViewMember_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles TreeView1.QueryContinueDrag
        ' Pressing Escape cancels the drag, so no drop reaches the grid.
        If e.EscapePressed Then e.Action = Windows.Forms.DragAction.Cancel
    End Sub

#End Region

    '***********************************************************************************************
    '
    '   DataGrid1.ColumnMemver  Cell へのドロップ処理
    '
    '***********************************************************************************************
    Private Sub DataGridView_CustomDragDrop(ByVal Cell As System.Windows.Forms.DataGridViewCell, ByVal Obj As Object)
        ' Drops on cells of other columns, or of objects that are not ClassMeasMember, are
        ' ignored.
        If Cell.OwningColumn Is ColumnMember Then
            If TypeOf Obj Is ClassMeasMember Then

                ' IndexOf returns -1 for a member not in MemberList, which selects the " - " entry
                ' of ColumnMember.
                Cell.Value = MemberList.IndexOf(CType(Obj, ClassMeasMember))

            End If
        End If
    End Sub

 End Class
