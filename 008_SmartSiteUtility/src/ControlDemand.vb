' A Windows Forms user control that edits a list of demand-control entries in a grid, one row per
' entry. The grid runs in one of three communication modes, and the mode decides which columns
' show: a mail address with generation and recovery flags, an IP address with generation and
' recovery commands, or a measurement member picked from a combo. LoadSetting must run first: it
' keeps the caller's list, gathers the candidate members, sets up the columns through ModeChange
' and fills the rows through SetDemandSetting. The DGV_fChange cell of each row is the shared
' in-use marker. RowsAdded and ErrChecker set it to Nothing for unused rows, and GetDemandSetting
' and OutPutItemCount read it. ErrChecker validates and marks the rows before GetDemandSetting
' rebuilds the caller's list from them.
Imports Brilavel.SmartSite.MainObject.SysDefine
Imports Brilavel.SmartSite.MainObject.Module2354
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib

Public Class ControlDemand
#Region "      変数定義"
    ''' <summary>
    ''' Candidate measurement members, in the order Init2342List found them; a member's position
    ''' here is the integer value stored in the DGV_2342SET combo cells.
    ''' </summary>
    Private List2342 As List(Of ClassMeasMember)

    ''' <summary>
    ''' Cast to ClassComModule wherever the system manager is needed, so LoadSetting must set it
    ''' before any list building.
    ''' </summary>
    Private ComModule As Class235x

    ''' <summary>
    ''' The caller's list from LoadSetting. GetDemandSetting clears this same list object and
    ''' refills it.
    ''' </summary>
    Private Setting As List(Of Class2354DemandSetting.ClassControlDemand)

    '0:通信モード無し/1:Systemモード/2:SubSystemモード
    Private fMode As Integer

    ''' <summary>
    ''' Grid helper that ModeChange replaces on each call, disposing the previous one.
    ''' </summary>
    Private Plus As ClassDataGridViewPlus

    Private f2use As Boolean

    ''' <summary>
    ''' Prefix that marks a member as not selectable in the combo. GetDemandSetting finds it by
    ''' searching the displayed text.
    ''' </summary>
    Private Const StringOFF As String = "[使用不可] "

#End Region

#Region "      定数定義"
    ''' <summary>
    ''' Grid column indexes. The mode values 0, 1 and 2 equal DGV_MAIL, DGV_IP and DGV_2342SET, and
    ''' ErrChecker uses fMode directly as the index of the row's key column.
    ''' </summary>
    Private Const DGV_MAIL = 0
    Private Const DGV_IP = 1
    Private Const DGV_2342SET = 2
    Private Const DGV_GENERATION = 3
    Private Const DGV_RECOVERY = 4
    Private Const DGV_CMDGENERATION = 5
    Private Const DGV_CMDRECOVERY = 6
    Private Const DGV_2342SEL = 7
    Private Const DGV_LV = 8
    Private Const DGV_Demand1 = 9
    Private Const DGV_Demand2 = 10
    Private Const DGV_fChange = 11


    ''' <summary>
    ''' Last row index to pad to, so ModeChange fills an empty grid to 20 rows.
    ''' </summary>
    Private Const MaxShowRows As Integer = 19
    Private Const MaxRows As Integer = 79

#End Region

    Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' f is the mode (0, 1 or 2) and Demand2Use shows or hides both demand checkbox columns.
    ''' </summary>
    Sub LoadSetting(ByVal f As Integer, ByVal _ComModule As Class235x, ByVal Demand2Use As Boolean, ByVal s As List(Of Class2354DemandSetting.ClassControlDemand))
        Setting = s
        ComModule = _ComModule
        ' Runs after ComModule is assigned, because Init2342List reaches the system manager
        ' through it.
        List2342 = Init2342List()
        ' Clearing first lets ModeChange pad the grid with fresh rows, each given its defaults by
        ' RowsAdded.
        DemandGridView.Rows.Clear()
        f2use = Demand2Use
        '2342リスト生成
        '取得したデータを描画する
        ModeChange(f, List2342, Demand2Use)
        SetDemandSetting()
    End Sub
    Private Sub ModeChange(ByVal _fMode As Integer, ByVal MeasMember As List(Of ClassMeasMember), ByVal Demand2Use As Boolean)
        fMode = _fMode
        ' Array positions 0 to 4 become the combo values, so level value 0 is the "all levels"
        ' entry that RowsAdded sets as the default.
        Dim Demand = {"全レベル", "レベル1", "レベル2", "レベル3", "レベル4"}
        Dim DemandTable = New DataTable
        DemandTable.Columns.Add("Index", GetType(Integer))
        DemandTable.Columns.Add("Obj", GetType(String))
        With DemandTable
            Dim i As Integer
            For i = 0 To Demand.GetUpperBound(0)
                .Rows.Add(i, Demand(i))
            Next
            ' Only mode 2 offers the extra time-limited choice, with value 5.
            If fMode = 2 Then
                .Rows.Add(5, "時限(0分, 30分)")
                ComboDemandLV.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            End If
        End With

        With ComboDemandLV
            .ValueMember = DemandTable.Columns(0).ColumnName
            .DisplayMember = DemandTable.Columns(1).ColumnName
            .DataPropertyName = "index"
            .DataSource = DemandTable
        End With


        ChangeDemandUseColumn(Demand2Use)

        fChange.Visible = False

        ' Hides the columns that belong to the other modes. Any mode value outside 0 to 2 hides
        ' the whole grid.
        Select Case fMode
            Case 0
                IPAdr.Visible = False
                ChkGeneration.ReadOnly = True
                CMDGeneration.Visible = False
                CMDRecovery.Visible = False
                Combo2342Select.Visible = False
                Butt2342Setting.Visible = False
                ChkDemandL.HeaderText = "デマンド値1で送信する"
                ChkDemandH.HeaderText = "デマンド値2で送信する"
            Case 1
                MailAdr.Visible = False
                ChkGeneration.Visible = False
                ChkRecovery.Visible = False
                Combo2342Select.Visible = False
                Butt2342Setting.Visible = False
                ChkDemandL.HeaderText = "デマンド値1で制御する"
                ChkDemandH.HeaderText = "デマンド値2で制御する"
            Case 2
                MailAdr.Visible = False
                ChkGeneration.Visible = False
                ChkRecovery.Visible = False
                IPAdr.Visible = False
                CMDGeneration.Visible = False
                CMDRecovery.Visible = False
                ChkDemandL.HeaderText = "デマンド値1で制御する"
                ChkDemandH.HeaderText = "デマンド値2で制御する"
                ' Uses the List2342 field, which LoadSetting has just filled, to build the member
                ' choices.
                CreateComboBoxColumn(List2342, Combo2342Select)
            Case Else
                DemandGridView.Visible = False
        End Select

        ' Pads only as far as needed. For example, with 0 existing rows the loop runs i = 0 to 19
        ' and adds 20 rows; with 20 or more rows it adds none.
        For i = DemandGridView.Rows.Count To MaxShowRows
            DemandGridView.Rows.Add()
        Next

        If Plus IsNot Nothing Then
            Plus.Dispose()
        End If
        Plus = New ClassDataGridViewPlus(Me.DemandGridView)
    End Sub
    ''' <summary>
    ''' The value of each combo entry is the member's index in MemberList and its text is the full
    ''' name. A member that is disabled, or that MakeSetting2342 reports as already set, gets the
    ''' StringOFF prefix but stays in the table, so the indexes stay aligned with List2342.
    ''' </summary>
    Private Sub CreateComboBoxColumn(ByVal MemberList As List(Of ClassMeasMember), ByVal Col As DataGridViewColumn)
        '2342選択コンボボックスにモジュールのフルネームを格納
        '設定済みまたは無効のものは使用不可として表示する
        Dim comb As DataGridViewComboBoxColumn = Col
        Dim list2342Table As New DataTable
        list2342Table.Columns.Add("Index", GetType(Integer))
        list2342Table.Columns.Add("FullName", GetType(String))
        For i = 0 To MemberList.Count - 1
            '2342の設定がすでにされている場合は除く
            If MemberList(i).Enabled AndAlso Not MakeSetting2342(MemberList(i)) Then
                list2342Table.Rows.Add(i, MemberList(i).FullName)
            Else
                list2342Table.Rows.Add(i, StringOFF & MemberList(i).FullName)
            End If
        Next
        comb.ValueMember = list2342Table.Columns(0).ColumnName
        comb.DisplayMember = list2342Table.Columns(1).ColumnName
        comb.DataPropertyName = "Index"
        comb.DataSource = list2342Table
    End Sub

    ''' <summary>
    ''' Loads the parent module's settings into fresh objects and returns IsWatchModule for this
    ''' member's channel. True means the member is already in use, so the combo marks it
    ''' unavailable.
    ''' </summary>
    Private Function MakeSetting2342(ByVal member As ClassMeasMember) As Boolean
        Dim record = New H2300.ClassRecord
        Dim work235xSetting = New Module2342.ClassSetting2342
        Dim meas As ModuleMeasMember.ClassMeasMemberSetting() = New ModuleMeasMember.ClassMeasMemberSetting() {}
        CType(member.Parent, Class2342).GetSetting(record, work235xSetting, meas)

        Return work235xSetting.CH(member.MeasMemberIndex).IsWatchModule
    End Function

    ''' <summary>
    ''' Walks every communication module of types 9 and 16. From each, it collects all members of
    ''' the measurement modules whose type equals DGV_fChange (value 11), appending them in
    ''' encounter order.
    ''' </summary>
    Private Function Init2342List() As List(Of ClassMeasMember)
        Dim ComList = CType(ComModule, ClassComModule).GetSystemManager.GetAllComModule
        Dim member As New List(Of ClassMeasMember)
        For Each mod1 As ClassComModule In ComList
            If mod1.ModuleType = 9 Or mod1.ModuleType = 16 Then
                Dim MeasMods = mod1.GetAllMeasModule
                For Each mod2 As ClassMeasModule In MeasMods
                    If mod2.ModuleType = DGV_fChange Then
                        For i = 0 To mod2.MeasMember.GetUpperBound(0)
                            member.Add(mod2.MeasMember(i))
                        Next
                    End If
                Next
            End If
        Next
        Return member
    End Function

    ''' <summary>
    ''' Row r is filled from Setting(r), so the grid must already hold at least Setting.Count rows;
    ''' ModeChange pads it to 20.
    ''' </summary>
    Private Sub SetDemandSetting()
        If Setting Is Nothing OrElse Setting.Count = 0 Then
            Exit Sub
        End If
        'Demand設定を行いグリッド表示する
        Dim fCombo As Boolean = False
        For r = 0 To Setting.Count - 1
            fCombo = False
            If fMode = 0 Then
                DemandGridView.Rows(r).Cells(DGV_MAIL).Value = Setting(r).MailAdr
                DemandGridView.Rows(r).Cells(DGV_GENERATION).Value = Setting(r).Generation
                DemandGridView.Rows(r).Cells(DGV_RECOVERY).Value = Setting(r).Recovery
            ElseIf fMode = 1 Then
                DemandGridView.Rows(r).Cells(DGV_IP).Value = Setting(r).IP
                DemandGridView.Rows(r).Cells(DGV_CMDGENERATION).Value = Setting(r).CMD(0)
                DemandGridView.Rows(r).Cells(DGV_CMDRECOVERY).Value = Setting(r).CMD(1)
            ElseIf fMode = 2 Then
                ' If the saved reference does not resolve to a measurement member, the whole row
                ' is skipped. Its level and demand cells keep their defaults and DGV_fChange stays
                ' Nothing, so the row counts as unused.
                If CType(CType(ComModule, ClassComModule).GetSystemManager.GetSaveLoadObject(Setting(r).Setting2342), ClassMeasMember) Is Nothing Then Continue For

                ' Converts the saved member into its List2342 index, which is the value the combo
                ' column binds to. If no member matches, fCombo stays False.
                For i = 0 To List2342.Count - 1
                    If List2342(i).Equals(CType(CType(ComModule, ClassComModule).GetSystemManager.GetSaveLoadObject(Setting(r).Setting2342), ClassMeasMember)) Then
                        DemandGridView.Rows(r).Cells(DGV_2342SET).Value = i
                        fCombo = True
                    End If
                Next
            End If
            DemandGridView.Rows(r).Cells(DGV_LV).Value = Setting(r).DemandLV
            DemandGridView.Rows(r).Cells(DGV_Demand1).Value = Setting(r).DemandValue1
            DemandGridView.Rows(r).Cells(DGV_Demand2).Value = Setting(r).DemandValue2

            ' In mode 2 a row is marked in use only when its member was found in the list; in the
            ' other modes every loaded row is marked in use.
            If fMode = 2 Then
                DemandGridView.Rows(r).Cells(DGV_fChange).Value = fCombo
            Else
                DemandGridView.Rows(r).Cells(DGV_fChange).Value = True
            End If

        Next
    End Sub

    ''' <summary>
    ''' Builds one entry per row whose DGV_fChange is not Nothing. Rows marked False by ErrChecker
    ''' are still included, so ErrChecker's result should be checked first. Setting must already be
    ''' non-Nothing, as set by LoadSetting.
    ''' </summary>
    Public Function GetDemandSetting() As List(Of Class2354DemandSetting.ClassControlDemand)
        Setting.Clear()
        For i = 0 To DemandGridView.RowCount - 1
            If DemandGridView.Rows(i).Cells(DGV_fChange).Value Is Nothing Then Continue For
            Dim work As New Class2354DemandSetting.ClassControlDemand

            With work
                .MailAdr = Trim(RTrim(DemandGridView.Rows(i).Cells(DGV_MAIL).Value))
                .Generation = CBool(DemandGridView.Rows(i).Cells(DGV_GENERATION).Value)
                .Recovery = CBool(DemandGridView.Rows(i).Cells(DGV_RECOVERY).Value)
                .IP = Trim(RTrim(DemandGridView.Rows(i).Cells(DGV_IP).Value))
                .CMD(0) = Trim(RTrim(DemandGridView.Rows(i).Cells(DGV_CMDGENERATION).Value))
                .CMD(1) = Trim(RTrim(DemandGridView.Rows(i).Cells(DGV_CMDRECOVERY).Value))

                ' Outside mode 2, or when there are no candidate members, no member reference is
                ' stored.
                If fMode <> 2 OrElse (List2342 Is Nothing Or List2342.Count = 0) Then
                    '2354,2334Cの場合
                    .Setting2342 = Nothing
                Else
                    '2354の場合
                    If InStrRev(DemandGridView.Rows(i).Cells(DGV_2342SET).FormattedValue, StringOFF) <> 0 Then
                        ' A row whose displayed choice carries the StringOFF prefix is left out of
                        ' the result entirely.
                        Continue For
                    End If
                    ' The cell value is the member's index into List2342, and that member is
                    ' turned into a save/load reference.
                    .Setting2342 = MakeMeasMemberSaveLoad(CType(List2342(DemandGridView.Rows(i).Cells(DGV_2342SET).Value), ISaveLoadObject))
                End If

                .DemandLV = DemandGridView.Rows(i).Cells(DGV_LV).Value
                ' Without the second demand value, the columns are hidden, and every entry is
                ' fixed to use demand value 1 only.
                If f2use Then
                    .DemandValue1 = CType(DemandGridView.Rows(i).Cells(DGV_Demand1).Value, Boolean)
                    .DemandValue2 = CType(DemandGridView.Rows(i).Cells(DGV_Demand2).Value, Boolean)
                Else
                    .DemandValue1 = True
                    .DemandValue2 = False
                End If
                Setting.Add(work)
            End With
        Next
        '取得した値をListに保存
        Return Setting
    End Function
    ''' <summary>
    ''' Rebuilds List2342 and the combo entries so the availability prefixes reflect the members'
    ''' current settings. The cells keep their integer values, which then index into the rebuilt
    ''' list.
    ''' </summary>
    Private Sub Reset2342Combo()
        Dim listMeasMember As New List(Of ClassMeasMember)
        For Each row As DataGridViewRow In DemandGridView.Rows
            If row.Cells(DGV_2342SET).Value Is Nothing Then
                listMeasMember.Add(Nothing)
            Else
                listMeasMember.Add(List2342(CType(row.Cells(DGV_2342SET).Value, Integer)))
            End If
        Next
        List2342.Clear()
        List2342 = Init2342List()
        CreateComboBoxColumn(List2342, Combo2342Select)
    End Sub

    ''' <summary>
    ''' Only in mode 1 and on a row with an IP address: when an edit ends on either command column
    ''' and the generation command is blank, it warns that the warning light will not act when a
    ''' demand alarm occurs.
    ''' </summary>
    Private Sub DemandGridView_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DemandGridView.CellEndEdit
        If fMode = 1 _
            AndAlso Trim(DemandGridView.Rows(e.RowIndex).Cells(DGV_IP).Value) <> "" Then
            If DemandGridView.CurrentCellAddress.X = DGV_CMDGENERATION Or DemandGridView.CurrentCellAddress.X = DGV_CMDRECOVERY Then
                If Trim(DemandGridView.Rows(e.RowIndex).Cells(DGV_CMDGENERATION).Value) = "" Then
                    MsgBox("現在の設定ではデマンド警報発生時に" & vbCrLf & "警告灯が動作しません")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Defaults for a newly added row. The generation flag is forced on and greyed, level 0 is
    ''' chosen, only demand value 1 is checked, and DGV_fChange is Nothing so the row counts as
    ''' unused.
    ''' </summary>
    Private Sub DemandGridView_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DemandGridView.RowsAdded
        '追加時に行選択不能にする:チェックできない
        DemandGridView.Rows(e.RowIndex).Cells(DGV_GENERATION).Value = True
        DemandGridView.Rows(e.RowIndex).Cells(DGV_GENERATION).Style.BackColor = Color.LightGray
        DemandGridView.Rows(e.RowIndex).Cells(DGV_GENERATION).Style.SelectionBackColor = Color.Gray
        DemandGridView.Rows(e.RowIndex).Cells(DGV_RECOVERY).Value = True
        DemandGridView.Rows(e.RowIndex).Cells(DGV_2342SEL).Value = "変更"
        DemandGridView.Rows(e.RowIndex).Cells(DGV_LV).Value = 0
        DemandGridView.Rows(e.RowIndex).Cells(DGV_Demand1).Value = True
        DemandGridView.Rows(e.RowIndex).Cells(DGV_Demand2).Value = False
        DemandGridView.Rows(e.RowIndex).Cells(DGV_fChange).Value = Nothing

    End Sub

    ''' <summary>
    ''' Clicking the change-button column of a row that has a member chosen opens the settings form
    ''' of that member's parent module.
    ''' </summary>
    Private Sub DemandGridView_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DemandGridView.CellClick
        If DemandGridView.CurrentCellAddress.X = DGV_2342SEL Then
            If DemandGridView.CurrentRow.Cells(DGV_2342SET).Value Is Nothing Then
                Exit Sub
            End If

            For fcnt = 0 To List2342.Count - 1
                ' The match checks whether the full name appears anywhere in the displayed text,
                ' so an entry with the StringOFF prefix still matches.
                If InStrRev(DemandGridView.CurrentRow.Cells(DGV_2342SET).FormattedValue, List2342(fcnt).FullName) Then
                    'フォームを表示する
                    CType(List2342(fcnt).Parent, IModule).ShowSettingForm()
                End If
            Next

            ' Refreshes the list after the form call so the availability prefixes are recomputed.
            Reset2342Combo()
        End If

    End Sub

    ''' <summary>
    ''' Adds one row back per removal event, which keeps the grid at its padded size when rows are
    ''' deleted one at a time.
    ''' </summary>
    Private Sub DemandGridView_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DemandGridView.RowsRemoved
        DemandGridView.Rows.Add()
    End Sub

    ''' <summary>
    ''' Validates every row and returns False if any used row fails. Each row's key column is
    ''' Cells(fMode). A row with an empty key, or with -1 in mode 2, is marked unused. A failing row
    ''' gets an error text and DGV_fChange False; a passing row gets True.
    ''' </summary>
    Function ErrChecker() As Boolean
        With DemandGridView
            Dim fCheck As Boolean = True
            Dim ErrCheck As Boolean = True
            Dim RowCheck As Boolean = True
            Dim fDemand1 As Boolean = True
            Dim fMailCheck As Boolean = True

            Dim dm As New List(Of Integer)
            For r = 0 To .RowCount - 1
                If fMode <> 2 Then
                    If .Rows(r).Cells(fMode).Value Is Nothing OrElse Trim(.Rows(r).Cells(fMode).Value) = "" Then
                        .Rows(r).Cells(DGV_fChange).Value = Nothing
                        Continue For
                    End If
                Else
                    If .Rows(r).Cells(fMode).Value Is Nothing OrElse CType(.Rows(r).Cells(fMode).Value, Integer) = -1 Then
                        .Rows(r).Cells(DGV_fChange).Value = Nothing
                        Continue For
                    End If

                    ' Mode 2 only: dm collects the chosen member indexes, and choosing the same
                    ' member on two rows fails the later row.
                    If dm.Count = 0 Then
                        dm.Add(CType(.Rows(r).Cells(fMode).Value, Integer))
                    Else
                        For Each i As Integer In dm
                            If i = CType(.Rows(r).Cells(fMode).Value, Integer) Then
                                ErrCheck = False
                                GoTo isError
                            End If
                        Next
                        dm.Add(CType(.Rows(r).Cells(fMode).Value, Integer))
                    End If
                End If

                ' Resets the per-row flags, because they carry over from the previous row.
                ErrCheck = True
                fDemand1 = True
                fMailCheck = True
                For c = 0 To .ColumnCount - 1
                    With .Rows(r).Cells(c)
                        ' Hidden columns are not checked, so only the current mode's columns
                        ' count.
                        If .Visible = False Then Continue For
                        ' Any visible blank cell fails the row except the two command cells. The
                        ' generation command is checked first, because its column index is lower.
                        If .Value Is Nothing OrElse Trim(.Value.ToString) = "" Then
                            If .ColumnIndex = DGV_CMDGENERATION Then
                                '発生時CMDが空白の場合、
                                fMailCheck = False
                            ' A blank recovery command fails the row only if the generation
                            ' command was also blank. For example, generation "A" with a blank
                            ' recovery passes, and both blank fails. A blank generation with a
                            ' filled recovery passes.
                            ElseIf .ColumnIndex = DGV_CMDRECOVERY Then
                                '復旧時CMDがあいている場合、
                                ErrCheck = fMailCheck
                            Else
                                ErrCheck = False
                                GoTo isError
                            End If
                        End If
                        ' Demand1 is read before Demand2 because it has the lower column index. If
                        ' these columns are hidden, fDemand1 stays True and no pairing check runs.
                        If .ColumnIndex = DGV_Demand1 Then
                            fDemand1 = .Value
                        ElseIf .ColumnIndex = DGV_Demand2 Then
                            ' Mode 2 requires exactly one of the two demand values to be checked.
                            ' The other modes require at least one, so both True passes and both
                            ' False fails.
                            If fMode = 2 Then
                                If CBool(.Value) = fDemand1 Then ErrCheck = False
                            Else
                                If Not CBool(.Value) And Not fDemand1 Then
                                    ErrCheck = False
                                End If
                            End If
                        ElseIf .ColumnIndex = DGV_MAIL Then
                            If Not ModuleString.CheckMailAddressString(.Value) Then
                                ErrCheck = False
                                GoTo isError
                            End If
                        ElseIf .ColumnIndex = DGV_IP Then
                            If Not ModuleString.CheckIpAddress(.Value, False) Then
                                ErrCheck = False
                                GoTo isError
                            End If
                        End If
                    End With
                Next
isError:
                ' Every row that reaches this point had a key value and is marked True or False,
                ' never Nothing. Rows skipped earlier keep Nothing.
                If ErrCheck = False Then
                    .Rows(r).ErrorText = "入力内容が正しくないセルがあります"
                    .Rows(r).Cells(DGV_fChange).Value = False
                    RowCheck = False
                Else
                    .Rows(r).ErrorText = Nothing
                    .Rows(r).Cells(DGV_fChange).Value = True
                End If
            Next
            Return RowCheck
        End With
    End Function

    ''' <summary>
    ''' Counts rows whose DGV_fChange is True or False, which includes rows that failed validation.
    ''' </summary>
    Function OutPutItemCount() As Integer
        With DemandGridView
            Dim cntRow As Integer = 0
            For i = 0 To .Rows.Count - 1
                If .Rows(i).Cells(DGV_fChange).Value IsNot Nothing Then
                    cntRow += 1
                End If
            Next
            Return cntRow
        End With
    End Function

    ''' <summary>
    ''' Public, so the demand checkbox columns can be toggled after loading. The flag
    ''' GetDemandSetting uses (f2use) is set only by LoadSetting.
    ''' </summary>
    Sub ChangeDemandUseColumn(ByVal f2Use As Boolean)
        ChkDemandL.Visible = f2Use
        ChkDemandH.Visible = f2Use
    End Sub
End Class
