' Lets the user pair alarm measurement members with output members and saves those pairs to the
' alarm manager. On load it gets the two candidate member lists from the alarm manager and binds
' each to a combo box column whose stored value is the member's position in its list. It then adds
' one grid row per pairing already held. OK checks every row and rebuilds the pairing list from
' those positions, so both member lists must keep their order while the form is open. The number
' column is rewritten whenever rows are added or removed.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib
Partial Friend Class FormOut2342Setting

#Region "Fields"
    Private SystemManager As ClassSystemManager
    ''' <summary>
    ''' Filled together with OutputMemberList by GetOut2342ValidMember during Load; the order of
    ''' each list defines the integer values held in the grid's combo cells.
    ''' </summary>
    Private AlarmMemberList As New List(Of ClassMeasMember)
    Private OutputMemberList As New List(Of ClassMeasMember)

    'DataGrid行
    Private Const ROW_NUM As Integer = 0                 '番号
    ''' <summary>
    ''' These are column indexes into a grid row, used with Cells(); ROW_NUM is the display number
    ''' column rewritten by SetRowNumber.
    ''' </summary>
    Private Const ROW_MEMBER As Integer = 1              '測定項目
    Private Const ROW_2342 As Integer = 2                '2342
#End Region

#Region "Methods"
    Public Sub New(ByVal a_SystemManager As ClassSystemManager)
        ' フォント設定と自動スケール設定
        ModuleFormTool.AutoScaleModeSetting(Me)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' 画面初期化

        ' フォント設定（WinXP、Win7対策）
        ModuleFormTool.DefaultFontSetting(Me)

        '言語切り替え(Resouceファイルに変数を追加したとき"LanguageText.Designer.vb"ファイルに定義が無いエラーが出た場合LanguageText.resxを上書きすると解消される)
        InitResources()

        SystemManager = a_SystemManager

    End Sub

    Private Sub FormDatagrid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '出力可能な測定項目を取得
        SystemManager.GetAlarmManager().GetOut2342ValidMember(AlarmMemberList, OutputMemberList)
        ' With no output members no row can be completed, so OK is disabled and only Cancel closes
        ' the form.
        If OutputMemberList.Count = 0 Then
            ButOK.Enabled = False

        End If

        With DataGridView1

            ' The columns are bound before any rows are added, so the position values in the added
            ' rows can be shown as member names.
            CreateComboBoxColumn(AlarmMemberList, ColumnMember)
            CreateComboBoxColumn(OutputMemberList, Column2342)

            '現在保持されているリストを取得
            Dim A2342list As List(Of ClassAlarmOut2342) = SystemManager.GetAlarmManager().GetOut2342List()

            For Each item As ClassAlarmOut2342 In A2342list
                ' Each row stores positions in the two lists, not the member objects; the leading
                ' 0 is replaced by SetRowNumber through the RowsAdded event.
                .Rows.Add(0, AlarmMemberList.IndexOf(item.AlarmMember), OutputMemberList.IndexOf(item.OutputMember))
            Next

        End With

    End Sub

    Private Sub CreateComboBoxColumn(ByVal MemberList As List(Of ClassMeasMember), ByVal Col As DataGridViewColumn)

        Dim MyComboCol As DataGridViewComboBoxColumn = CType(Col, DataGridViewComboBoxColumn)

        Dim dt As New DataTable()
        dt.Columns.Add("Index", GetType(Integer))
        dt.Columns.Add("Member", GetType(String))

        ' For example, the member at position 2 becomes row (2, FullName); with ValueMember set to
        ' Index the cell holds 2 and shows FullName.
        For index As Integer = 0 To MemberList.Count - 1
            dt.Rows.Add(index, MemberList(index).FullName)
        Next

        MyComboCol.ValueMember = dt.Columns(0).ColumnName
        MyComboCol.DisplayMember = dt.Columns(1).ColumnName

        MyComboCol.DataSource = dt

    End Sub

    ''' <summary>
    '''   キャンセルボタンが押されました
    ''' </summary>
    Private Sub ButCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    '''    OKボタンが押されました
    ''' </summary>
    Private Sub ButOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButOK.Click

        ' Nothing means a row failed the check; the form stays open with the offending cell
        ' selected.
        Dim list As List(Of ClassAlarmOut2342) = CheckAndSaveCell()
        If list IsNot Nothing Then
            SystemManager.GetAlarmManager.SetOut2342List(list)
            Me.Close()
        End If

    End Sub


    Private Function CheckAndSaveCell() As List(Of ClassAlarmOut2342)

        Dim ret As New List(Of ClassAlarmOut2342)

        With DataGridView1

            ' A row whose two cells are both empty, such as a blank trailing row, adds nothing and
            ' raises no error.
            For i As Integer = 0 To .RowCount - 1

                Dim member As Object = .Rows(i).Cells(ROW_MEMBER).Value
                Dim selected As Object = .Rows(i).Cells(ROW_2342).Value

                ' A row with only one cell filled stops the whole save; messages give 1-based row
                ' numbers, so i = 0 is reported as row 1.
                If selected IsNot Nothing OrElse member IsNot Nothing Then
                    If member Is Nothing Then
                        MsgBox(String.Format(My.Resources.FormOut2342Setting_Res.Res_CellMemberError, (i + 1).ToString), MsgBoxStyle.Exclamation)
                        .CurrentCell = .Rows(i).Cells(ROW_MEMBER)
                        .CurrentCell.Selected = True
                        Return Nothing
                    Else
                        If selected Is Nothing Then
                            MsgBox(String.Format(My.Resources.FormOut2342Setting_Res.Res_Cell2342Error, (i + 1).ToString), MsgBoxStyle.Exclamation)
                            .CurrentCell = .Rows(i).Cells(ROW_2342)
                            .CurrentCell.Selected = True
                            Return Nothing
                        Else
                            Dim item As New ClassAlarmOut2342

                            ' The cell value is the Index from the bound DataTable, so CInt turns
                            ' it back into a list position; a value of 2 picks AlarmMemberList(2).
                            item.AlarmMember = AlarmMemberList(CInt(member))
                            item.OutputMember = OutputMemberList(CInt(selected))

                            ret.Add(item)

                        End If
                    End If
                End If

            Next
        End With

        ' When every row is blank this list is empty, and ButOK_Click passes it to SetOut2342List
        ' as it is.
        Return ret

    End Function


#Region "Datagrid Row Number"

    ''' <summary>
    ''' データグリッドビュー1行追加
    ''' </summary>        
    Private Sub DataGridView1_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        Try

            ' The number cell keeps the control color when selected so it looks like a header
            ' rather than data.
            DataGridView1.Rows(e.RowIndex).Cells(ROW_NUM).Style.SelectionBackColor = SystemColors.Control
        Catch ex As Exception
            MsgBox("DataGridView1_RowsAdded: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

        ' All rows are renumbered, not just the new one, because a row can be inserted between
        ' others.
        SetRowNumber()

    End Sub

    ''' <summary>
    ''' データグリッドビュー行削除
    ''' </summary>
    Private Sub DataGridView1_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        ' Removing a row shifts the rows below it up, so their numbers are rewritten.
        SetRowNumber()
    End Sub

    ''' <summary>
    ''' 番号設定
    ''' </summary>
    Private Sub SetRowNumber()

        Try

            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                ' Numbers start at 1, matching the row numbers shown in the CheckAndSaveCell
                ' messages.
                DataGridView1.Rows(i).Cells(ROW_NUM).Value = i + 1
            Next

        Catch ex As Exception
            MsgBox("SetRowNumber: " & ex.Message, MsgBoxStyle.Exclamation)

        End Try


    End Sub

#End Region

    ''' <summary>
    ''' 言語切り替え関係処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitResources()
        '言語切り替え(Resouceファイルに変数を追加したとき"LanguageText.Designer.vb"ファイルに定義が無いエラーが出た場合LanguageText.resxを上書きすると解消される)

        ColumnRowNo.ToolTipText = My.Resources.FormOut2342Setting_Res.Res_RowNoToolTip
        ColumnMember.HeaderText = My.Resources.FormOut2342Setting_Res.Res_AlarmItem
        Column2342.HeaderText = My.Resources.FormOut2342Setting_Res.Res_2342

        Label3.Text = My.Resources.FormOut2342Setting_Res.Res_Explain1
        Label1.Text = My.Resources.FormOut2342Setting_Res.Res_Explain2
        Label5.Text = My.Resources.FormOut2342Setting_Res.Res_Explain3
        Label4.Text = My.Resources.FormOut2342Setting_Res.Res_Explain4

        MenuDelete.Text = My.Resources.FormOut2342Setting_Res.Res_DeleteRow
        Button2.Text = My.Resources.FormOut2342Setting_Res.Res_AddRow
        Button3.Text = My.Resources.FormOut2342Setting_Res.Res_SelectRowDelete
        Label2.Text = My.Resources.FormOut2342Setting_Res.Res_Comment

        ' The Cancel caption comes from the shared common resources, not from this form's own
        ' resource set.
        ButCancel.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel
        Me.Text = My.Resources.FormOut2342Setting_Res.Res_Title
    End Sub

#End Region

End Class
