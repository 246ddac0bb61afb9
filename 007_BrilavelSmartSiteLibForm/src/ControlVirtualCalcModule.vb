' Edits the settings of one channel of a virtual calculation module. The user can switch the
' channel on, pick one of three modes (an arithmetic expression, dew point from a temperature
' member and a humidity member, or a sum of the selected members) and map identifiers M1, M2 and
' so on to enabled measurement members. LoadSetting rebuilds MeasMemberList, which feeds the
' grid's combo column and both dew-point combos, and then fills the controls from the stored
' channel setting. CheckSetting validates the input and, in sum mode, writes the generated
' expression into TextBox1. SaveSetting writes mode, expression, unit and member references back.
' Grid cells hold indices into MeasMemberList, with -1 for none, so LoadSetting must run before
' the other two.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibForm.My.Resources
Imports Res_Common = Brilavel.SmartSite.MainObject.My.Resources.Res_Common

Class ControlVirtualCalcModule
    Inherits System.Windows.Forms.UserControl
    Private SystemManager As ClassSystemManager
    Private MeasModule As ClassVirtualCalcModule
    ''' <summary>
    ''' Rebuilt by InitCalcMember. The grid's member cells and SaveSetting both index into it, so it
    ''' must not change between loading and saving.
    ''' </summary>
    Private MeasMemberList As New List(Of ClassMeasMember)
    Private CHIndex As Integer
    ''' <summary>
    ''' Expression checker used by CheckSetting instead of CheckExpression when UseAdvancedCalc is
    ''' checked.
    ''' </summary>
    Private ClassRPN As New LibRPN.RPNCalc

    Private Const ROW_NUM As Integer = 0
    ''' <summary>
    ''' The grid is padded with empty rows up to this count, so at least M1 to M40 are offered.
    ''' </summary>
    Private Const MAX_ROW As Integer = 40

    ''' <summary>
    ''' Unit suggestions for ComboStrUnit. SaveSetting reads the combo's Text, so a typed unit is
    ''' stored as well.
    ''' </summary>
    Private ItemString() As String = {"W", "V", "A", ControlVirtualCalcModule_Res.Res_Centigrade, "%rh", "Hz"}

#Region "通常処理(モード選択、中央四演算、露点、値保存)"
#Region "モード一覧"
    ''' <summary>
    ''' Display names in the same order as ModeValueArray. InitComboMode pairs the two arrays by
    ''' position, so they must stay the same length.
    ''' </summary>
    Private Shared ModeStrArray As String() = {
        ControlVirtualCalcModule_Res.Res_ModeCalc, _
        ControlVirtualCalcModule_Res.Res_ModeDewPoint, _
        ControlVirtualCalcModule_Res.Res_SumAll
    }

    ''' <summary>
    ''' The values compared throughout: 0 is the arithmetic expression, 1 is dew point and 2 is the
    ''' sum of all selected members.
    ''' </summary>
    Private Shared ModeValueArray As Integer() = {0, 1, 2}
#End Region 'モード一覧
    Public Sub New(ByVal a_MeasModule As ClassVirtualCalcModule)
        Call AutoScaleModeSetting(Me)
        Call InitializeComponent()
        Call DefaultFontSetting(Me)
        Call InitResources()
        MeasModule = a_MeasModule
        SystemManager = MeasModule.GetSystemManager()

        Call FormTool.ComItemSet(ItemString, ComboStrUnit)

        ' Places the dew-point panel at a fixed spot inside GroupBox2, so
        ' ComboMode_SelectedIndexChanged can switch between it and PanelCalc by visibility alone.
        Me.GroupBox2.Controls.Add(PanelDewPoint)
        With PanelDewPoint
            .Location = New System.Drawing.Point(8, 47)
            .Size = New System.Drawing.Size(516, 327)
        End With
        Call InitComboMode(ComboMode)
    End Sub
    Private Sub InitComboMode(ByVal c As ComboBox)
        Dim dt As New DataTable
        dt.Columns.Add("Index", GetType(Integer))
        dt.Columns.Add("Member", GetType(String))

        For i As Integer = 0 To ModeStrArray.GetUpperBound(0)
            dt.Rows.Add(ModeValueArray(i), ModeStrArray(i))
        Next i

        ' With ValueMember bound to the Index column, SelectedValue yields the integer 0 to 2 that
        ' the Select Case statements test, while the user sees the localized name.
        c.ValueMember = dt.Columns(0).ColumnName
        c.DisplayMember = dt.Columns(1).ColumnName
        c.DataSource = dt
    End Sub

    ''' <remarks>チャネル表示フラグ</remarks>
    Public ReadOnly Property ChEnabled As Boolean
        Get
            ' Reports the check box as it stands now, not the value that was loaded or saved.
            Return CheckUse.Checked
        End Get
    End Property


    Private Sub CheckUse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckUse.CheckedChanged
        ' Hides every channel setting while the channel is unused. CheckSetting and SaveSetting
        ' skip their work in that state as well.
        GroupBox2.Visible = CheckUse.Checked
    End Sub

#Region "モード変更"

    ''' <summary>
    ''' 設定されていた演算式をコンボボックスの選択に応じて表示する。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ComboMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboMode.SelectedIndexChanged
        ' Mode 1 shows the dew-point panel, and modes 0 and 2 share the calculation panel. The
        ' expression box is editable only in mode 0, because in mode 2 CheckSetting generates the
        ' expression.
        Select Case CInt(ComboMode.SelectedValue)
            Case 1  'DewPoint
                PanelCalc.Visible = False
                PanelDewPoint.Visible = True
            Case Else
                PanelCalc.Visible = True
                PanelDewPoint.Visible = False

                '通常の演算モードの場合
                '演算式入力窓の表示
                TextBox1.Enabled = CBool(CInt(ComboMode.SelectedValue) = 0)
                Label18.Enabled = TextBox1.Enabled
        End Select

    End Sub
#End Region 'モード変更

#Region "設定読み込み"
    ''' <summary>
    ''' The MeasModule parameter shadows the field, so only the recording check here uses the
    ''' argument. InitCalcMember must run before ChangeViewEnabled, because a checked advanced
    ''' option forces the mode back to 0 after the stored mode is applied.
    ''' </summary>
    Public Sub LoadSetting(ByVal MeasModule As ClassVirtualCalcModule, _
                           ByVal Member As ModuleMeasMember.ClassMeasMemberSetting, _
                           ByVal Setting As ModuleCALC.ClassSettingCALC.ClassCHSetting, _
                           ByVal a_CHIndex As Integer)
        CHIndex = a_CHIndex

        CheckUse.Checked = Member.Enabled

        ' If assigning the stored mode throws, the control falls back to arithmetic mode 0.
        Try
            ComboMode.SelectedValue = Setting.Mode
        Catch ex As Exception
            ComboMode.SelectedValue = 0
        End Try

        '演算式
        If Setting.CalcExpression IsNot Nothing Then
            ' When no expression is stored, the box keeps the text it already has.
            TextBox1.Text = Setting.CalcExpression
        End If

        '単位記号
        ComboStrUnit.Text = Member.Disp.UnitWithoutExp

        'Visibleには関係なく、設定に記録された測定項目を選択された状態にする。
        Call InitCalcMember(Setting)


        '中央演算オプションで四則演算のみ使用可または式を使用可
        If Module9768Option.IsOptionAdvancedCalc Then
            ' Only when the advanced-calculation option is licensed is the stored flag honoured.
            ' Otherwise the box is forced off and hidden, and SaveSetting stores False to match.
            Me.UseAdvancedCalc.Checked = Setting.UseAdvancedCalc

            '可能な関数の説明をラベルに設定
            Const ToolTipStrPrefix As String = _
"以下の関数が使用可能" & _
            Chr(&HD) & Chr(&HA) & " sin(x), cos(x), tan(x), PI " & _
            Chr(&HD) & Chr(&HA) & " x^y, sqrt(x)" & _
            Chr(&HD) & Chr(&HA) & " log10(x), ln(x), exp(x)" & _
            Chr(&HD) & Chr(&HA) & " abs(x), int(x)"

            ' A new tooltip is made on every load with the option on. It is registered with the
            ' components container when one exists.
            Dim Tool As System.Windows.Forms.ToolTip
            If Me.components IsNot Nothing Then
                Tool = New System.Windows.Forms.ToolTip(Me.components)
            Else
                Tool = New System.Windows.Forms.ToolTip()
            End If

            Tool.InitialDelay = 500 '表示開始するまでの時間(ミリ秒)
            Tool.ReshowDelay = 1000 '１つめのツールチップ表示後、２つめに表示できるまでの時間
            Tool.AutoPopDelay = 5000 '表示し続ける時間（ミリ秒）
            Tool.ShowAlways = True   '非アクティブ時にも表示するか

            '表示するコントロールとメッセージを設定する
            Call Tool.SetToolTip(UseAdvancedCalc, ToolTipStrPrefix)
        Else
            Me.UseAdvancedCalc.Checked = False
            Me.UseAdvancedCalc.Visible = False
        End If
        ' Applies the advanced view: when checked, the mode is forced to arithmetic and ComboMode
        ' is locked.
        Call ChangeViewEnabled(UseAdvancedCalc.Checked)

        ' While the module records, the settings are shown but locked against change.
        If MeasModule.IsRecording() = True Then
            Me.CheckUse.Enabled = False
            Me.GroupBox2.Enabled = False
            Me.UseAdvancedCalc.Enabled = False
        End If

        Return

    End Sub
#End Region


#Region "演算式チェック"
    ''' <summary>
    ''' 演算式のチェック
    ''' </summary>
    ''' <returns>チェックエラーの有無</returns>
    Public Function CheckSetting() As Boolean

        ' An unused channel passes without any check.
        If CheckUse.Checked = False Then Return True

        Dim ErrMsg As String = ""

        Select Case CInt(ComboMode.SelectedValue)
            Case 0
                '****通常演算モード

                Dim ExpText As String
                ' Upper-casing makes an identifier typed as m3 match the "M" search below, and it
                ' is the same form that SaveSetting stores.
                ExpText = TextBox1.Text.ToUpper

                '入力されていない場合はエラーとする
                If String.IsNullOrEmpty(ExpText) Then
                    '演算式が入力されていません
                    ErrMsg = ControlVirtualCalcModule_Res.Res_SettingError1
                    GoTo ERROR_EXIT
                End If

                ' Advanced expressions go to the RPN checker. Plain ones are evaluated by the
                ' DataTable expression engine in CheckExpression.
                If Me.UseAdvancedCalc.Checked Then
                    '演算式が正常に動作するか確認する。
                    If ClassRPN.CheckExpression(ExpText, ErrMsg) = False Then
                        GoTo ERROR_EXIT
                    End If
                Else
                    '演算式が正常に動作するか確認する。
                    If CheckExpression(ExpText, ErrMsg) = False Then
                        GoTo ERROR_EXIT
                    End If
                End If

                '測定項目が記載されているのに、測定項目が選択されていないときはエラーとする。
                For i As Integer = DataGridView1.Rows.Count To 1 Step -1
                    'ビューの行はイコールでなく１ずれているから -1 する
                    Dim Search As String = "M" & i.ToString

                    ' The loop counts down, so longer identifiers are found and removed before
                    ' their prefixes. For M12+M3, i=12 removes M12 and leaves "+M3", and when i
                    ' reaches 1, "M1" no longer matches, so row M1 need not be selected.
                    If ExpText.IndexOf(Search, 0) >= 0 Then
                        '演算式が存在した場合
                        If CInt(DataGridView1.Rows(i - 1).Cells(1).Value) = -1 Then
                            '選択されていない場合はエラーとする
                            ErrMsg = String.Format(ControlVirtualCalcModule_Res.Res_SettingError2, i.ToString)
                            ' The message carries the number of the identifier that is used
                            ' without a member.
                            GoTo ERROR_EXIT
                        Else
                            '選択されていた場合は問題ない。

                            '式の確認用に置き換える。
                            ExpText = ExpText.Replace(Search, "")
                        End If
                    End If
                Next i

            ' The grid is turned into an expression. If rows M1 and M4 are selected, the result is
            ' "M1+M4". It is written into TextBox1 because SaveSetting stores that text, so
            ' SaveSetting must follow a successful CheckSetting.
            Case 2
                '************全加算モード

                '全加算処理(設定されていた測定項目を繋げて演算式に落とし込む)
                Dim Exp As String = Nothing
                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    If CInt(DataGridView1.Rows(i).Cells(1).Value) <> -1 Then
                        If Exp Is Nothing Then
                            Exp = "M" & (i + 1).ToString
                        Else
                            Exp &= "+M" & (i + 1).ToString
                        End If
                    End If
                Next
                If Exp IsNot Nothing Then
                    '式が成立した
                    TextBox1.Text = Exp
                Else
                    ErrMsg = "測定項目を選択してください"
                    GoTo ERROR_EXIT
                End If

            ' Both dew-point members are required, since SaveSetting converts both selected items.
            Case 1
                '****湿度演算モード
                If ComboTemp.SelectedIndex = -1 Then
                    ErrMsg = ControlVirtualCalcModule_Res.Res_ErrorTemp
                    GoTo ERROR_EXIT
                End If
                If ComboHum.SelectedIndex = -1 Then
                    ErrMsg = ControlVirtualCalcModule_Res.Res_ErrorHum
                    GoTo ERROR_EXIT
                End If

            ' An unknown mode fails with no message box.
            Case Else
                '該当モードが存在しない場合、エラーとする
                Return False
        End Select

        Return True

' Shared failure exit: shows the message that was collected and reports failure.
ERROR_EXIT:
        MsgBox(ErrMsg, MsgBoxStyle.Exclamation)
        Return False

    End Function

    ''' <summary>
    ''' 演算式が使用できるかチェックする
    ''' </summary>
    ''' <param name="Expression"></param>
    ''' <param name="ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckExpression(ByVal Expression As String, ByRef ErrMsg As String) As Boolean
        ' Builds a one-row table with a Single column named M1 to Mn for each grid row, plus a
        ' RESULT column that holds the expression, then evaluates it once. Any parse or evaluation
        ' exception becomes the error text.
        Dim DataTableCalc As New DataTable
        Dim fOK As Boolean = True

        '演算用のテーブルを生成
        '測定項目用の列生成
        Dim NewColumn As System.Data.DataColumn
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            NewColumn = DataTableCalc.Columns.Add("M" & (i + 1).ToString)
            NewColumn.DataType = GetType(Single)
        Next
        '演算式の結果を格納する列を追加する
        NewColumn = DataTableCalc.Columns.Add("RESULT")
        NewColumn.DataType = GetType(Single)

        Dim ResultSingle As Single

        Try
            ' Setting Expression parses it, so syntax errors and unknown names such as M41 with 40
            ' rows throw here.
            NewColumn.Expression = Expression
            DataTableCalc.Rows.Add()
            '計算しやすくするため、1を入れる(0だと0除算を行ってしまう可能性がある)
            For j As Integer = 0 To DataTableCalc.Columns.Count - 2
                DataTableCalc.Rows(0)(j) = 1
            Next j

            '実際に値を計算する。
            ResultSingle = Convert.ToSingle(DataTableCalc.Rows(0)("RESULT"))

        Catch ex As Exception
            ErrMsg = ControlVirtualCalcModule_Res.Res_ExpressionError1 & vbCrLf & vbCrLf & _
            ControlVirtualCalcModule_Res.Res_ExpressionError2 & vbCrLf & _
            ex.Message
            fOK = False

        Finally
            Call DataTableCalc.Dispose()
        End Try


        Return fOK

    End Function

#End Region

#Region "設定保存"
    ''' <summary>
    ''' 設定の保存処理を行う
    ''' </summary>
    ''' <param name="MeasModule">設定を保存する測定モジュール設定オブジェクト</param>
    ''' <param name="fUse">測定項目を使用するフラグ</param>
    ''' <remarks></remarks>
    Public Sub SaveSetting(ByVal MeasModule As ClassVirtualCalcModule, _
                           ByRef fUse As Boolean, _
                           ByVal Setting As ModuleCALC.ClassSettingCALC.ClassCHSetting, _
                           ByVal Member As ModuleMeasMember.ClassMeasMemberSetting)

        ' fUse is returned through ByRef. When it is False nothing else is written, and Setting
        ' keeps its earlier contents.
        fUse = CheckUse.Checked
        If fUse = False Then Return

        With Setting
            .Mode = CInt(ComboMode.SelectedValue)

            ' Same licensing rule as LoadSetting: without the option the flag is always saved as
            ' False.
            If Module9768Option.IsOptionAdvancedCalc Then
                .UseAdvancedCalc = UseAdvancedCalc.Checked
            Else
                .UseAdvancedCalc = False
            End If

            Select Case .Mode
                Case 0, 2
                    ' In mode 2 this is the expression that CheckSetting just generated.
                    .CalcExpression = TextBox1.Text.ToUpper

                    Dim ChNum As Integer

                    With Member.Disp
                        ' The default unit is always updated, while the shown unit follows it only
                        ' in automatic scale mode.
                        .DefUnitWithoutExp = Trim(ComboStrUnit.Text)
                        If .ScaleMode = eScaleMode.auto Then
                            .UnitWithoutExp = .DefUnitWithoutExp
                        End If
                    End With

                    '有効なチャネル数の最大値を求める。
                    '一度に登録する測定項目は先頭から連続して有効でないと登録数が減る可能性がある。
                    ChNum = -1
                    ' ChNum ends as the index of the last selected row, or -1 when none is
                    ' selected, in which case nothing is added. The cast needs each cell value to
                    ' be a boxed Integer, which holds for values from Rows.Add, IndexOf and the
                    ' combo's Integer column.
                    For i As Integer = 0 To DataGridView1.Rows.Count - 1
                        If DirectCast(DataGridView1.Rows(i).Cells(1).Value, Integer) <> -1 Then
                            ChNum = i
                        End If
                    Next i

                    .CHSettingCALCModule.Clear()
                    ' Gaps before the last selected row are kept as entries with InternalID 0, so
                    ' list position i still matches identifier M(i+1). With M1 and M4 selected,
                    ' four entries are stored: member, empty, empty, member.
                    For i As Integer = 0 To ChNum
                        Dim MemberIndex As Integer = DirectCast(DataGridView1.Rows(i).Cells(1).Value, Integer)
                        Dim tmp As New Brilavel.SmartSite.MainObject.SysDefine.MeasMemberSaveLoad
                        If MemberIndex = -1 Then
                            tmp.InternalID = 0
                        Else
                            ' MemberIndex points into the MeasMemberList built during LoadSetting.
                            tmp = SysDefine.MakeMeasMemberSaveLoad(MeasMemberList(MemberIndex))
                        End If
                        .CHSettingCALCModule.Add(tmp)
                    Next
                ' Dew point stores no expression, a fixed ℃ unit and exactly two entries,
                ' temperature then humidity. InitCalcMember reads them back in that same order.
                Case 1
                    .CalcExpression = String.Empty
                    With Member.Disp
                        .DefUnitWithoutExp = "℃"
                        If .ScaleMode = eScaleMode.auto Then
                            .UnitWithoutExp = .DefUnitWithoutExp
                        End If
                    End With

                    .CHSettingCALCModule.Clear()
                    .CHSettingCALCModule.Add(SysDefine.MakeMeasMemberSaveLoad(TryCast(ComboTemp.SelectedItem, ClassMeasMember)))
                    .CHSettingCALCModule.Add(SysDefine.MakeMeasMemberSaveLoad(TryCast(ComboHum.SelectedItem, ClassMeasMember)))
            End Select
        End With
    End Sub

#End Region

#Region "測定項目："
    ''' <summary>
    ''' Only enabled members of modules that are not virtual calculation modules are offered, so one
    ''' calculation channel cannot reference another's members.
    ''' </summary>
    Private Sub InitCalcMember(ByVal Setting As ModuleCALC.ClassSettingCALC.ClassCHSetting)
        '演算モジュール以外の有効な測定項目を一覧にする
        MeasMemberList = New List(Of ClassMeasMember)
        Dim Modules As ClassMeasModule() = SystemManager.GetAllMeasModule()
        For i As Integer = 0 To Modules.GetUpperBound(0)
            If Not SysDefine.IsModuleTypeVirtualCalc(Modules(i).ModuleType) Then
                For Each Item As ClassMeasMember In Modules(i).MeasMember
                    If Item.Enabled Then
                        MeasMemberList.Add(Item)
                    End If
                Next
            End If
        Next i

        DataGridView1.Rows.Clear()
        Call CreateComboBoxColumn(MeasMemberList, ColumnMeasMember)

        With ComboTemp
            .Items.Clear()
            .DisplayMember = "FullName"
            ' Each combo gets its own copy of the list, so the two do not share one binding
            ' position and move together.
            .DataSource = New List(Of ClassMeasMember)(MeasMemberList)
            .SelectedIndex = -1
        End With
        With ComboHum
            .Items.Clear()
            .DisplayMember = "FullName"
            .DataSource = New List(Of ClassMeasMember)(MeasMemberList)
            .SelectedIndex = -1
        End With

        If Setting.Mode = 1 Then
            ' If the two stored members cannot be read, the error is swallowed and both combos
            ' stay unselected, so CheckSetting will ask for them.
            Try
                Dim MemberA, MemberB As ClassMeasMember
                MemberA = SystemManager.GetMeasMember(Setting.CHSettingCALCModule(0))
                MemberB = SystemManager.GetMeasMember(Setting.CHSettingCALCModule(1))
                ComboTemp.SelectedItem = MemberA
                ComboHum.SelectedItem = MemberB
            Catch ex As Exception

            End Try
        Else
            '記録されているメンバの設定を行う。
            If Setting.CHSettingCALCModule IsNot Nothing Then
                ' Each stored entry becomes one row in order. An entry that cannot be resolved, or
                ' whose member is no longer in MeasMemberList (IndexOf gives -1), becomes an empty
                ' row that keeps its position.
                For i As Integer = 0 To Setting.CHSettingCALCModule.Count - 1
                    Dim Member As ClassMeasMember = SystemManager.GetMeasMember(Setting.CHSettingCALCModule(i))
                    If Member Is Nothing Then
                        Call DataGridView1.Rows.Add("", -1)
                    Else
                        Call DataGridView1.Rows.Add("", MeasMemberList.IndexOf(Member))
                    End If
                Next i
            End If
        End If

        '空いている行を追加する。
        For i As Integer = DataGridView1.Rows.Count + 1 To MAX_ROW
            ' Pads to MAX_ROW. If more entries were stored, none are dropped and no padding is
            ' added.
            Call DataGridView1.Rows.Add("", -1)
        Next i


        '一括して行名を求める
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Identifiers follow row position, matching how SaveSetting and CheckSetting number
            ' them.
            DataGridView1.Rows(i).Cells(0).Value = "M" & (i + 1).ToString
        Next i
    End Sub

    ''' <summary>
    ''' コンボボックス表示用DataSourceの編集
    ''' </summary>
    ''' <param name="MemberList"></param>
    ''' <param name="Col"></param>
    ''' <remarks></remarks>
    Private Sub CreateComboBoxColumn(ByVal MemberList As List(Of ClassMeasMember), ByVal Col As DataGridViewColumn)
        ' The column's items are (-1, blank) followed by (i, FullName) for each member. With two
        ' members the rows are (-1," "), (0,A) and (1,B), so cell values are list indices.
        Dim ComCol As DataGridViewComboBoxColumn = DirectCast(Col, DataGridViewComboBoxColumn)

        Dim dt As New DataTable
        dt.Columns.Add("Index", GetType(Integer))
        dt.Columns.Add("Member", GetType(String))
        dt.Rows.Add(-1, " ")

        For i As Integer = 0 To MemberList.Count - 1
            dt.Rows.Add(i, MemberList(i).FullName)
        Next i

        ComCol.ValueMember = dt.Columns(0).ColumnName
        ComCol.DisplayMember = dt.Columns(1).ColumnName

        ComCol.DataSource = dt
    End Sub

    ' Under Mono the item picked in the combo column never reaches the cell's Value, which
    ' CheckSetting and SaveSetting read, so the pick is written to the cell when it is committed,
    ' and the edit is ended there by CancelEdit, which keeps that Value: Mono's EndEdit parses the
    ' shown name as the index, fails, and keeps the cell in edit, so no click reaches another row.
    ' Nor does Mono look up the item of the cell's Value (the member's index): the drop-down is
    ' opened on it, and the cell shows its Member.
    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        ' The editing combo can be reused across edits. Removing the handler first keeps it from
        ' being attached more than once, which would write the pick several times.
        RemoveHandler CType(e.Control, ComboBox).SelectionChangeCommitted, AddressOf MemberCombo_SelectionChangeCommitted
        AddHandler CType(e.Control, ComboBox).SelectionChangeCommitted, AddressOf MemberCombo_SelectionChangeCommitted
        CType(e.Control, ComboBox).SelectedValue = DataGridView1.CurrentCell.Value
    End Sub
    Private Sub MemberCombo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs)
        DataGridView1.CurrentCell.Value = CType(sender, ComboBox).SelectedValue
        DataGridView1.CancelEdit()
    End Sub
    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        ' A cell value of 1 selects the row "Index = 1" and shows the second member's FullName,
        ' and -1 shows the blank entry. Every cell value must exist in the column's table, or
        ' indexing the result throws.
        If e.ColumnIndex = ColumnMeasMember.Index Then e.Value = CType(ColumnMeasMember.DataSource, DataTable).Select("Index = " & CInt(e.Value))(0)("Member")
    End Sub
#End Region

#End Region 'GUI設定関係

    ''' <summary>
    ''' Keeps the mode controls in step with the advanced check box as it changes.
    ''' </summary>
    Private Sub UseExtarnalCalc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseAdvancedCalc.CheckedChanged
        Call ChangeViewEnabled(UseAdvancedCalc.Checked)
    End Sub

    ''' <summary>
    ''' 外部演算ON/OFF時にGUIのコントロールの使用可能時の作成
    ''' </summary>
    ''' <param name="checked"></param>
    ''' <remarks>ONの時算術モード以外使用不可とする</remarks>
    Private Sub ChangeViewEnabled(ByVal [checked] As Boolean)
        ' Forcing index 0 selects arithmetic mode and raises the mode change that shows PanelCalc.
        ' The label then lists the functions allowed.
        If [checked] Then
            Me.ComboMode.SelectedIndex = 0
            Me.Label18.Text = "四則演算, sin, cos, tan, PI, ^, sqrt, log10, ln, exp, abs, int が使用可能"
        Else
            Me.Label18.Text = ControlVirtualCalcModule_Res.Res_CalcFomula
        End If
        Me.ComboMode.Enabled = Not [checked]
        Me.LabelDewPoint.Enabled = Not [checked]
    End Sub

    ''' <summary>
    ''' Replaces designer text with localized strings. It runs in the constructor after
    ''' InitializeComponent has created the controls.
    ''' </summary>
    Private Sub InitResources()
        'ラベルへの代入
        '[設定]

        GroupBox2.Text = ControlVirtualCalcModule_Res.Res_CalcSet '演算内容

        LabelStr.Text = Res_Common.Res_Unit '単位

        ItemSimpleName.HeaderText = ControlVirtualCalcModule_Res.Res_ItemSimpleName '識別子
        ColumnMeasMember.HeaderText = ControlVirtualCalcModule_Res.Res_MeasMember '対応する測定項目

        Label18.Text = ControlVirtualCalcModule_Res.Res_CalcFomula '演算式
        Label17.Text = ControlVirtualCalcModule_Res.Res_MeasMemberSet '演算式で測定項目を表す識別子の設定

        CheckUse.Text = Res_Common.Res_Use '使用する

        LabelDewPoint.Text = ControlVirtualCalcModule_Res.Res_DewPoint '露点演算する測定項目の設定

        LabelTemp.Text = ControlVirtualCalcModule_Res.Res_Temp '温度
        LabelHum.Text = ControlVirtualCalcModule_Res.Res_Hum '湿度
    End Sub

End Class
