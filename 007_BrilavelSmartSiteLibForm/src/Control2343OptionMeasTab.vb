' Edits the measurement settings of a configurable serial measurement module: the command text,
' the interval and wait, the parsing mode chosen in cboAnalyze, and a grid of read items.
' LoadSetting fills the controls from a ClassSetting2343. Check validates them with message boxes
' and may blank grid cells that the chosen mode does not use. SaveSettingAny writes everything
' back and builds Modbus RTU request frames when Modbus is chosen. The cboAnalyze index drives
' most behavior (0 and 1 ASCII, 2 and 3 binary, 4 Modbus RTU, 5 MEWTOCOL), selecting visible
' columns, header texts and validation rules, and a hidden import panel can replace the grid and
' commands from tab-separated text files.
Imports Brilavel.SmartSite.Lib

Public Class Control2343OptionMeasTab

    ''' <summary>
    ''' Column indexes of GridRecv. They also index the six-entry column arrays below, so their
    ''' order must match ColumnPropertyName, ColumnName, ColumnWidth and the four visibility arrays.
    ''' </summary>
    Private Enum enGridColumns
        INDEX
        READ_INDEX
        DATA_TYPE
        BIT
        COMMENT
        UNIT
    End Enum

    ''' <summary>
    ''' Upper limit on how many columns an import file may mark as used; a larger count undoes the
    ''' whole import.
    ''' </summary>
    Private Const MAX_MEMBER As Integer = 61

    ''' <summary>
    ''' Each column array below has one entry per enGridColumns value, in the same order, and
    ''' SetupGridView builds the grid columns from them.
    ''' </summary>
    Private ColumnPropertyName() As String = _
        {"opItemPosition", "opReadPosition", "opDataType", "opBitPosition", "opComment", "opUnit"}

    Private ColumnName() As String = _
        {My.Resources.Control2343OptionMeasTab_Res.Res_ItemPosition, _
         My.Resources.Control2343OptionMeasTab_Res.Res_ReadPosition, _
         My.Resources.Control2343OptionMeasTab_Res.Res_DataType, _
         My.Resources.Control2343OptionMeasTab_Res.Res_BitPosition, _
         My.Resources.Control2343OptionMeasTab_Res.Res_Comment, _
         Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Unit}

    Private ColumnWidth() As Integer = {72, 89, 70, 53, 133, 70}

    ''' <summary>
    ''' Column visibility for the ASCII modes and for any unmatched mode index: only item position,
    ''' comment and unit show. The next array, for binary modes, shows every column except item
    ''' position.
    ''' </summary>
    Private ColumnASCVisible() As Boolean = {True, False, False, False, True, True}
    Private ColumnBitVisible() As Boolean = {False, True, True, True, True, True}

    ''' <summary>
    ''' Modbus hides only the bit column, while MEWTOCOL shows all six.
    ''' </summary>
    Private ColumnModbusVisible() As Boolean = {True, True, True, False, True, True}
    Private ColumnMewtocolVisible() As Boolean = {True, True, True, True, True, True}

    ''' <summary>
    ''' Bit set of imported columns in use: bit (i Mod 8) of byte (i \ 8) stands for column i of the
    ''' import file. It is filled by ButtonFile_Click, copied in from the settings, saved back by
    ''' SaveSettingAny and cleared with the grid.
    ''' </summary>
    Private UsedMemberBitOnAsciiFloat() As Byte
    ''' <summary>
    ''' Initial commands from the fourth section of an import file; Nothing when no such commands
    ''' were read.
    ''' </summary>
    Private InitCommandList As List(Of String)

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Call MyBase.New()
        ' Scaling mode is set before InitializeComponent and fonts after it; only then are
        ' captions, combo contents and grid columns filled.
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()

        ModuleFormTool.DefaultFontSetting(Me)

        Call InitResources()
        Call Init()
    End Sub

    ''' <summary>
    ''' Fills the choice lists, builds the grid columns and lists the import files. MEWTOCOL is
    ''' appended only when enabled, so it can only be index 5, and without it index 5 cannot be
    ''' selected.
    ''' </summary>
    Private Sub Init()
        cboSeparate.Items.Clear()
        cboAnalyze.Items.Clear()
        cboSeparate.Items.AddRange(New String() {My.Resources.Control2343OptionMeasTab_Res.Res_Space, My.Resources.Control2343OptionMeasTab_Res.Res_tab, My.Resources.Control2343OptionMeasTab_Res.Res_other})
        cboAnalyze.Items.AddRange(New String() {My.Resources.Control2343OptionMeasTab_Res.Res_Asc1, My.Resources.Control2343OptionMeasTab_Res.Res_AscChar, My.Resources.Control2343OptionMeasTab_Res.Res_BinBig, My.Resources.Control2343OptionMeasTab_Res.Res_BinLittle, My.Resources.Control2343OptionMeasTab_Res.Res_ModbusRTU})

        If Module9768Option.Is2343MewtocolEnabled Then
            cboAnalyze.Items.Add("MEWTOCOL")
        End If

        ' グリッドビュー(受信データ)
        Call SetupGridView()
        ' These casts need SetupGridView to have run first, since the columns do not exist before
        ' it.
        CType(Me.GridRecv.Columns(enGridColumns.COMMENT), DataGridViewTextBoxColumn).MaxInputLength = 20
        CType(Me.GridRecv.Columns(enGridColumns.UNIT), DataGridViewTextBoxColumn).MaxInputLength = 10

        ' インポート機能
        Call InitSettingImport()
    End Sub

#Region " GridView "

    ''' <summary>
    ''' Display names for the data type combo. A name's position is the integer stored in the grid
    ''' and in the settings, so 0 is BIT and 7 is UINT32, and checks elsewhere compare against these
    ''' positions.
    ''' </summary>
    Private DataTypeString() As String = {"BIT", "BYTE", "UBYTE", "WORD", "UWORD", "INT32", "FLOAT", "UINT32"}

    ''' <summary>
    ''' Adds one column per entry of the column arrays, with sorting off so row order stays the
    ''' order items are read.
    ''' </summary>
    Private Sub SetupGridView()

        ' 列の追加
        Dim cNum As Integer = Me.ColumnName.GetUpperBound(0)
        For i As Integer = 0 To cNum

            Dim newColumn As DataGridViewColumn
            ' Only the data type column is a combo box; every other column takes free text.
            If i = enGridColumns.DATA_TYPE Then
                newColumn = New DataGridViewComboBoxColumn
                Call SetDataTypeCombo(DirectCast(newColumn, DataGridViewComboBoxColumn))
            Else
                newColumn = New DataGridViewTextBoxColumn
            End If
            newColumn.DataPropertyName = ColumnPropertyName(i)
            newColumn.Name = ColumnName(i)
            newColumn.Width = ColumnWidth(i)
            newColumn.SortMode = DataGridViewColumnSortMode.NotSortable

            Me.GridRecv.Columns.Add(newColumn)

        Next i

    End Sub

    ''' <summary>
    ''' The combo binds to a two-column table so the grid cell holds the integer index while showing
    ''' the name; for example a cell value of 3 shows WORD.
    ''' </summary>
    Private Sub SetDataTypeCombo(ByVal Column As DataGridViewComboBoxColumn)
        Dim TypeValueTable As New DataTable("DataTypeTable")
        TypeValueTable.Columns.Add("DataType", GetType(String))
        TypeValueTable.Columns.Add("SelectIndex", GetType(Integer))

        For i As Integer = 0 To Me.DataTypeString.GetUpperBound(0)
            TypeValueTable.Rows.Add(DataTypeString(i), i)
        Next i

        Column.DisplayMember = TypeValueTable.Columns(0).ColumnName
        Column.ValueMember = TypeValueTable.Columns(1).ColumnName
        Column.DataSource = TypeValueTable
    End Sub

#End Region

    ''' <summary>
    ''' Copies the settings into the controls. The bit set is cloned and the init list copied, so
    ''' edits in this control do not reach the settings until SaveSettingAny.
    ''' </summary>
    Public Sub LoadSetting(ByVal Setting2343 As MainObject.Module2343.ClassSetting2343)
        With Setting2343.SettingAny
            txtInterval.Text = Setting2343.Comm.Interval
            txtWait.Text = Setting2343.Comm.CommandWait
            Radio_Binary.Checked = .fInputBinHex
            Radio_ASC.Checked = Not .fInputBinHex

            Try
                ' Assigning the index raises cboAnalyze_SelectedIndexChanged, which sets column
                ' visibility and headers. An index the list lacks, such as 5 when MEWTOCOL is not
                ' added, throws and is ignored, leaving the previous selection.
                cboAnalyze.SelectedIndex = .AnalyzeType

            Catch ex As Exception

            End Try

            ' Choosing index 2 raises cboSeparate_SelectedIndexChanged, which empties txtSeparate,
            ' so the custom delimiter text has to be written after the index, as done here.
            If .SeparateChar = " " Then
                cboSeparate.SelectedIndex = 0
            ElseIf .SeparateChar = vbTab Then
                cboSeparate.SelectedIndex = 1
            Else
                cboSeparate.SelectedIndex = 2
                txtSeparate.Text = .SeparateChar
            End If

            ' Repeats the rule of cboAnalyze_SelectedIndexChanged, because the delimiter selection
            ' was set after that handler ran.
            If cboAnalyze.SelectedIndex = 1 And cboSeparate.SelectedIndex = 2 Then
                txtSeparate.Visible = True
            Else
                txtSeparate.Visible = False
            End If

            ' A new module has no command list yet; Mono's TextBox.Lines does not accept Nothing.
            TxtCommand.Lines = If(.CommandList, New String() {})

            Call SetReadDataRows(.AnalyzeType, .ReadList)

            If .UsedMemberBitOnAsciiFloat Is Nothing Then
                UsedMemberBitOnAsciiFloat = Nothing
            Else
                UsedMemberBitOnAsciiFloat = CType(.UsedMemberBitOnAsciiFloat.Clone, Byte())
            End If

            If .InitCommandList Is Nothing Then
                InitCommandList = Nothing
            Else
                InitCommandList = New List(Of String)(.InitCommandList)
            End If
        End With
    End Sub

#Region " Property "

    ''' <summary>
    ''' Refills the grid from the read list and keeps each item's MeasMember in the row Tag, so
    ''' MakeReadDataList can hand it back. A Nothing list leaves the grid unchanged.
    ''' </summary>
    Private Sub SetReadDataRows(ByVal AnalyzeType As Integer, _
                                ByVal Data As List(Of MainObject.Module2343.ClassSetting2343.Class2343_Any))

        If Data Is Nothing Then Exit Sub

        Me.GridRecv.Rows.Clear()

        For Each r As MainObject.Module2343.ClassSetting2343.Class2343_Any In Data

            Dim ItemPosition As String = CStr(r.ItemPosition)
            Dim ReadPosition As String = CStr(r.ReadPosition)

            ' Outside MEWTOCOL a position of 0 shows as an empty cell, which CheckIndex would
            ' refuse on save; MEWTOCOL keeps 0 because CheckMewtocol accepts address 0.
            If AnalyzeType <> 5 Then
                If r.ItemPosition = 0 Then ItemPosition = Nothing
                If r.ReadPosition = 0 Then ReadPosition = Nothing
            End If

            ' Non-BIT rows get "---" in the bit column, the same text
            ' GridCommand_R_CellValueChanged writes; the assignment also changes the item in the
            ' passed list.
            If Not r.DataType = Array.IndexOf(Me.DataTypeString, "BIT") Then
                r.BitPosition = "---"
            End If

            ' Rows.Add takes the values in column order, and the data type integer selects the
            ' combo entry of that index.
            Dim n As Integer = Me.GridRecv.Rows.Add(ItemPosition, _
                                                    ReadPosition, _
                                                    r.DataType, _
                                                    r.BitPosition, _
                                                    r.Comment, _
                                                    r.Unit)
            Me.GridRecv.Rows(n).Tag = r.MeasMember
        Next r

    End Sub

#End Region

    Private Sub cboAnalyze_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAnalyze.SelectedIndexChanged
        ' Delimiter controls show only for mode 1, and the free-text delimiter box only when
        ' "other" (index 2) is also chosen.
        If cboAnalyze.SelectedIndex = -1 Then Exit Sub

        Dim set_separate As Boolean = (cboAnalyze.SelectedIndex = 1)
        Me.labPause.Visible = set_separate
        Me.cboSeparate.Visible = set_separate
        If set_separate And Me.cboSeparate.SelectedIndex = 2 Then
            Me.txtSeparate.Visible = set_separate
        Else
            Me.txtSeparate.Visible = False
        End If

        Call AutoSelectViewItem(cboAnalyze.SelectedIndex)
    End Sub
    ''' <summary>
    ''' Sets column visibility, header texts and the bit column input limit for a parsing mode.
    ''' Modbus (4) and MEWTOCOL (5) disable the command text and its format buttons; CheckCommand
    ''' skips both modes, and Modbus frames are built in SaveSettingAny.
    ''' </summary>
    Private Sub AutoSelectViewItem(ByVal SelectedItem As Integer)

        Dim VisibleConfig() As Boolean = Nothing
        Select Case SelectedItem
            Case 2, 3
                VisibleConfig = ColumnBitVisible
            Case 4
                VisibleConfig = ColumnModbusVisible
            Case 5
                VisibleConfig = ColumnMewtocolVisible
            Case Else
                VisibleConfig = ColumnASCVisible
        End Select

        ' select visible column
        For i As Integer = 0 To VisibleConfig.GetUpperBound(0)
            GridRecv.Columns(i).Visible = VisibleConfig(i)
        Next i

        ' The attention label shows for the two binary modes and for MEWTOCOL.
        Dim attention_visible As Boolean = SelectedItem = 2 OrElse SelectedItem = 3 OrElse SelectedItem = 5

        Attention.Visible = attention_visible

        Dim En_enable As Boolean = (SelectedItem <> 4) AndAlso (SelectedItem <> 5)
        Label1.Enabled = En_enable
        TxtCommand.Enabled = En_enable
        Radio_ASC.Enabled = En_enable
        Radio_Binary.Enabled = En_enable

        ' Modes 0 to 3 use the item and read position headers, Modbus uses slave and data address,
        ' and MEWTOCOL a literal first header with the data address.
        If En_enable Then
            GridRecv.Columns(0).HeaderText = My.Resources.Control2343OptionMeasTab_Res.Res_ItemPosition
            GridRecv.Columns(1).HeaderText = My.Resources.Control2343OptionMeasTab_Res.Res_ReadPosition
        ElseIf SelectedItem = 4 Then

            GridRecv.Columns(0).HeaderText = My.Resources.Control2343OptionMeasTab_Res.Res_Slave2
            GridRecv.Columns(1).HeaderText = My.Resources.Control2343OptionMeasTab_Res.Res_DataAdr
        Else
            GridRecv.Columns(0).HeaderText = "送信先"
            GridRecv.Columns(1).HeaderText = My.Resources.Control2343OptionMeasTab_Res.Res_DataAdr
        End If

        ' MEWTOCOL allows four characters in the bit column, other modes two.
        If SelectedItem = 5 Then
            CType(GridRecv.Columns(3), DataGridViewTextBoxColumn).MaxInputLength = 4
        Else
            CType(GridRecv.Columns(3), DataGridViewTextBoxColumn).MaxInputLength = 2
        End If

    End Sub
    Private Sub cboSeparate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSeparate.SelectedIndexChanged
        If cboSeparate.SelectedIndex = -1 Then Exit Sub
        ' Choosing "other" empties the custom delimiter box so a new one is typed.
        txtSeparate.Visible = cboSeparate.SelectedIndex = 2
        If txtSeparate.Visible = True Then
            txtSeparate.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' When the data type becomes BIT (index 0) the bit cell is emptied for input; any other type
    ''' gets "---". Edits in other columns are ignored.
    ''' </summary>
    Private Sub GridCommand_R_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridRecv.CellValueChanged

        If e.ColumnIndex <> enGridColumns.DATA_TYPE Then Exit Sub

        If CInt(CType(sender, DataGridView).Item(enGridColumns.DATA_TYPE, e.RowIndex).Value) = 0 Then
            CType(Me.GridRecv.Item(enGridColumns.BIT, e.RowIndex), DataGridViewTextBoxCell).Value = ""
        Else
            CType(Me.GridRecv.Item(enGridColumns.BIT, e.RowIndex), DataGridViewTextBoxCell).Value = "---"
        End If

    End Sub

#Region " Check "

    ''' <summary>
    ''' Runs the checks in order and stops at the first failure, so only one message shows at a
    ''' time. A passing check can still change the grid, since CheckGridView blanks cells the mode
    ''' does not use.
    ''' </summary>
    Public Function Check() As Boolean
        Return CheckCom() AndAlso CheckGridView()
    End Function

    Private Function CheckCom() As Boolean
        Return CheckCommand() _
            AndAlso CheckNum(txtInterval.Text, My.Resources.Control2343OptionMeasTab_Res.Res_ComCycle) _
            AndAlso CheckNum(txtWait.Text, My.Resources.Control2343OptionMeasTab_Res.Res_MeasWait)

    End Function

    ''' <summary>
    ''' Modbus and MEWTOCOL need no typed command. Other modes need non-blank command text once the
    ''' grid has an item row, and binary input also needs every line to pass CheckBinaryCommand.
    ''' </summary>
    Private Function CheckCommand() As Boolean
        If cboAnalyze.SelectedIndex = 4 OrElse cboAnalyze.SelectedIndex = 5 Then
            Return True
        End If

        If GridRecv.RowCount > 1 AndAlso Trim(Replace(TxtCommand.Text, vbNewLine, " ")) = "" Then
            MsgBox(My.Resources.Control2343OptionMeasTab_Res.Res_CommandError1, MsgBoxStyle.Exclamation)
            Return False
        End If
        If Radio_Binary.Checked AndAlso Not CheckBinaryCommand() Then
            MsgBox(My.Resources.Control2343OptionMeasTab_Res.Res_CommandError2, MsgBoxStyle.Exclamation)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Accepts lines of hex byte pairs separated by single spaces: after trimming, every third
    ''' character must be a space and all others hex digits. For example "0A 1F" passes, while "0A
    ''' 1F" fails because its fourth character is a space. Empty lines are skipped.
    ''' </summary>
    Private Function CheckBinaryCommand() As Boolean
        Dim s() As String = TxtCommand.Lines
        For i = 0 To s.Length - 1

            If s(i) = "" Then
                Continue For
            End If

            s(i) = Trim(s(i))

            With s(i)
                For i2 = 0 To .Length - 1
                    If (i2 + 1) Mod 3 = 0 Then
                        If Not Mid(s(i), i2 + 1, 1) = " " Then
                            Return False
                        End If
                    Else
                        If Not ModuleString.CheckHex(Mid(s(i), i2 + 1, 1)) Then
                            Return False
                        End If

                    End If
                Next i2
            End With

        Next i

        Return True
    End Function

    ''' <summary>
    ''' The text must be numeric and convert to a Byte, so 0 to 255 pass; "300" fails the conversion
    ''' and its exception text is shown. CByte rounds fractions, so "2.4" also passes.
    ''' </summary>
    Private Function CheckNum(ByVal Value As String, ByVal ErrMs As String) As Boolean
        If Not IsNumeric(Value) Then
            MsgBox(String.Format(My.Resources.Control2343OptionMeasTab_Res.Res_CheckNumError1, ErrMs), MsgBoxStyle.Exclamation)
            Return False
        End If

        Try
            Dim CheckValue As Byte = CByte(Value)
        Catch ex As Exception
            MsgBox(String.Format(My.Resources.Control2343OptionMeasTab_Res.Res_CheckNumError2, ErrMs, ex.Message), MsgBoxStyle.Exclamation)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Checks every row but the last, the same row MakeReadDataList leaves out. Rules depend on the
    ''' mode; in all modes comment and unit must pass CheckCommentString, and UINT32 (index 7) is
    ''' refused unless the mode is MEWTOCOL.
    ''' </summary>
    Private Function CheckGridView() As Boolean
        If GridRecv.Rows.Count - 2 < 0 Then
            Return True
        End If

        For i = 0 To GridRecv.Rows.Count - 2
            Dim r As DataGridViewRow = GridRecv.Rows(i)

            Select Case Me.cboAnalyze.SelectedIndex
                Case 0, 1   ' ASC
                    If Not CheckIndex(CStr(r.Cells(enGridColumns.INDEX).Value), _
                                      i, _
                                      My.Resources.Control2343OptionMeasTab_Res.Res_Index) _
                    OrElse (Me.cboAnalyze.SelectedIndex = 1 AndAlso _
                           Not CheckPauseString(Me.cboSeparate.SelectedIndex, Me.txtSeparate.Text)) Then
                        Return False
                    End If

                    ' ASCII modes use neither read position nor bit, so those cells are cleared
                    ' here, and saving then stores 0 and Nothing for them.
                    r.Cells(enGridColumns.READ_INDEX).Value = Nothing
                    r.Cells(enGridColumns.BIT).Value = Nothing

                Case 2, 3   ' Binary
                    ' Binary modes need a positive read position, a data type, and for BIT rows a
                    ' positive hex bit position; the unused item position cell is then cleared.
                    If Not CheckIndex(CStr(r.Cells(enGridColumns.READ_INDEX).Value), _
                                      i, _
                                      My.Resources.Control2343OptionMeasTab_Res.Res_ReadIndex) _
                    OrElse Not CheckDataType(CStr(r.Cells(enGridColumns.DATA_TYPE).Value), i) _
                    OrElse (CInt(r.Cells(enGridColumns.DATA_TYPE).Value) = 0 AndAlso _
                            Not CheckBitIndex(CStr(r.Cells(enGridColumns.BIT).Value), i)) Then

                        Return False
                    End If
                    r.Cells(enGridColumns.INDEX).Value = Nothing
                Case 4 'modbus
                    If Not CheckModbus(Me.GridRecv.Rows(i)) Then Return False
                Case 5   ' Mewtocol
                    ' MEWTOCOL rows must pass CheckMewtocol, and BIT rows also need a positive hex
                    ' bit position.
                    If Not CheckMewtocol(Me.GridRecv.Rows(i)) OrElse _
                     (CInt(r.Cells(enGridColumns.DATA_TYPE).Value) = 0 AndAlso Not CheckBitIndex(CStr(r.Cells(enGridColumns.BIT).Value), i)) Then
                        Return False
                    End If
            End Select

            If Not ModuleString.CheckCommentString(CStr(r.Cells(enGridColumns.COMMENT).Value), True) OrElse _
           Not ModuleString.CheckCommentString(CStr(r.Cells(enGridColumns.UNIT).Value), True) Then

                Return False
            End If
            If cboAnalyze.SelectedIndex <> 5 Then
                If CInt(r.Cells(enGridColumns.DATA_TYPE).Value) = 7 Then
                    MsgBox("データ形式 「UInt32」 は設定できません", MsgBoxStyle.Exclamation)
                    Return False
                End If
            End If
        Next i

        ' 測定項目数制限 (5 Mewtocol)
        If cboAnalyze.SelectedIndex = 5 AndAlso _
           MainObject.Module2343.MAX_MEWTOCOL_MEMBER < (GridRecv.Rows.Count - 1) Then

            ' Over the MEWTOCOL limit only the message is shown here; control then reaches the
            ' final Return False.
            MsgBox("設定可能な測定項目数は " & MainObject.Module2343.MAX_MEWTOCOL_MEMBER.ToString & " までです", MsgBoxStyle.Exclamation)

        Else
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Validates one Modbus row: a slave of 0 to 255 in the item column, and a read position in the
    ''' 10001-19999, 30001-39999 or 40001-49999 block, which SaveSettingAny maps to function codes
    ''' 2, 4 and 3. Empty or non-integer cells fail with the row number.
    ''' </summary>
    Private Function CheckModbus(ByVal r As DataGridViewRow) As Boolean
        Dim Ad As Integer
        Dim Slave As Integer
        Dim dataType As Integer
        If r.Cells(enGridColumns.INDEX).Value Is Nothing OrElse r.Cells(enGridColumns.READ_INDEX).Value Is Nothing OrElse _
           r.Cells(enGridColumns.DATA_TYPE).Value Is Nothing OrElse _
          Not Integer.TryParse(CStr(r.Cells(enGridColumns.INDEX).Value), Slave) OrElse _
          Not Integer.TryParse(CStr(r.Cells(enGridColumns.READ_INDEX).Value), Ad) OrElse _
          Not Integer.TryParse(CStr(r.Cells(enGridColumns.DATA_TYPE).Value), dataType) Then
            MsgBox(String.Format(My.Resources.Control2343OptionMeasTab_Res.Res_IndexError1, "", (r.Index + 1).ToString), MsgBoxStyle.Exclamation)
            r.Cells(enGridColumns.INDEX).Selected = True
            Return False
        End If

        If Not ((10001 <= Ad AndAlso Ad <= 19999) OrElse _
                (30001 <= Ad AndAlso Ad <= 39999) OrElse _
                (40001 <= Ad AndAlso Ad <= 49999)) Then
            MsgBox(My.Resources.Control2343OptionMeasTab_Res.Res_ErrorAddress, MsgBoxStyle.Exclamation)
            r.Cells(enGridColumns.READ_INDEX).Selected = True
            Return False
        End If

        ' Register blocks need WORD or a larger type; for example 40005 with BYTE (index 1) fails
        ' here.
        If (30001 <= Ad AndAlso Ad <= 39999) OrElse (40001 <= Ad AndAlso Ad <= 49999) Then
            If dataType < 3 Then
                ' Builds the allowed list from DataTypeString entries 3 onward, WORD through
                ' UINT32, only for the message text.
                Dim MeasDataType(DataTypeString.GetUpperBound(0) - 3) As String
                For i As Integer = 0 To MeasDataType.GetUpperBound(0)
                    MeasDataType(i) = DataTypeString(i + 3)
                Next
                MsgBox(String.Format(My.Resources.Control2343OptionMeasTab_Res.Res_ErrorDataType, Join(MeasDataType, ",")), MsgBoxStyle.Exclamation)
                r.Cells(enGridColumns.DATA_TYPE).Selected = True
                Return False
            End If
        End If


        If Slave < 0 OrElse 255 < Slave Then
            MsgBox(My.Resources.Control2343OptionMeasTab_Res.Res_slave, MsgBoxStyle.Exclamation)
            r.Cells(enGridColumns.INDEX).Selected = True
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Validates one MEWTOCOL row: a destination of 1 to 99 in the item column, an address of 0 to
    ''' 99999 in the read column, and a data type among the five enDataTypeAny members listed.
    ''' </summary>
    Private Function CheckMewtocol(ByVal r As DataGridViewRow) As Boolean
        Dim Ad As Integer
        Dim Slave As Integer
        Dim dataType As Integer
        If r.Cells(enGridColumns.INDEX).Value Is Nothing OrElse r.Cells(enGridColumns.READ_INDEX).Value Is Nothing OrElse _
           r.Cells(enGridColumns.DATA_TYPE).Value Is Nothing OrElse _
          Not Integer.TryParse(CStr(r.Cells(enGridColumns.INDEX).Value), Slave) OrElse _
          Not Integer.TryParse(CStr(r.Cells(enGridColumns.READ_INDEX).Value), Ad) OrElse _
          Not Integer.TryParse(CStr(r.Cells(enGridColumns.DATA_TYPE).Value), dataType) Then
            MsgBox(String.Format(My.Resources.Control2343OptionMeasTab_Res.Res_IndexError1, "", (r.Index + 1).ToString), MsgBoxStyle.Exclamation)
            r.Cells(enGridColumns.INDEX).Selected = True
            Return False
        End If

        If Ad < 0 OrElse 99999 < Ad Then
            MsgBox("アドレスは0～99999の範囲で設定してください", MsgBoxStyle.Exclamation)
            r.Cells(enGridColumns.READ_INDEX).Selected = True
            Return False
        End If

        If Slave < 1 OrElse 99 < Slave Then
            MsgBox("送信先は1～99の範囲で設定してください", MsgBoxStyle.Exclamation)
            r.Cells(enGridColumns.INDEX).Selected = True
            Return False
        End If

        Select Case CType(dataType, MainObject.Module2343.enDataTypeAny)
            Case MainObject.Module2343.enDataTypeAny.Bit, MainObject.Module2343.enDataTypeAny.WordSign, MainObject.Module2343.enDataTypeAny.WordUnSign, MainObject.Module2343.enDataTypeAny.Double, MainObject.Module2343.enDataTypeAny.DoubleUnSign
            Case Else
                MsgBox("データ型は BIT WORD UWORD INT32 UINT32 のいずれかを設定してください", MsgBoxStyle.OkOnly)
                r.Cells(enGridColumns.DATA_TYPE).Selected = True
                Return False
        End Select

        Return True
    End Function
    ''' <summary>
    ''' Position cells must be numeric and above zero; the message names the column and the
    ''' one-based row.
    ''' </summary>
    Private Function CheckIndex(ByVal Value As String, ByVal Index As Integer, ByVal Err As String) As Boolean
        If ModuleString.CheckNumeric(Value) AndAlso CInt(Value) > 0 Then
            Return True
        Else
            MsgBox(String.Format(My.Resources.Control2343OptionMeasTab_Res.Res_IndexError1, Err, CStr(Index + 1)) & vbNewLine & _
                   My.Resources.Control2343OptionMeasTab_Res.Res_IndexError2, MsgBoxStyle.Exclamation)
            Return False
        End If
    End Function
    ''' <summary>
    ''' Only the "other" delimiter (index 2) needs text; empty, Nothing or a single space is
    ''' refused.
    ''' </summary>
    Private Function CheckPauseString(ByVal SelectedIndex As Integer, ByVal SepStr As String) As Boolean
        If SelectedIndex <> 2 Then
            Return True
        End If
        If SepStr = "" Or SepStr Is Nothing Or SepStr = " " Then
            MsgBox(My.Resources.Control2343OptionMeasTab_Res.Res_PauseStringError, MsgBoxStyle.Exclamation)
            Return False
        End If
        Return True
    End Function
    Private Function CheckDataType(ByVal Value As Object, ByVal Index As Integer) As Boolean
        If Not Value Is Nothing Then
            Return True
        End If

        MsgBox(String.Format(My.Resources.Control2343OptionMeasTab_Res.Res_DataTypeError, CStr(Index + 1)), MsgBoxStyle.Exclamation)
        Return False
    End Function

    ''' <summary>
    ''' The bit position is read as hex and must be above zero, so "A" (10) passes and "0" fails.
    ''' </summary>
    Private Function CheckBitIndex(ByVal Value As String, ByVal Index As Integer) As Boolean

        If ModuleString.CheckHex(Value) AndAlso Convert.ToInt32(Value, 16) > 0 Then
            Return True
        Else
            MsgBox(String.Format(My.Resources.Control2343OptionMeasTab_Res.Res_BitIndexError, CStr(Index + 1)) & vbNewLine & _
                   My.Resources.Control2343OptionMeasTab_Res.Res_IndexError2, MsgBoxStyle.Exclamation)
            Return False
        End If

    End Function

#End Region

#Region " CommPort Setting "
    ''' <summary>
    ''' Writes the controls into the caller's settings, passed ByRef so every assignment reaches the
    ''' caller's variable. The bit set and init list are stored as the same objects this control
    ''' holds.
    ''' </summary>
    Public Sub SaveSettingAny(ByRef SettingAny As MainObject.Module2343.ClassSetting2343.StructSettingAny)
        SettingAny.AnalyzeType = cboAnalyze.SelectedIndex

        If cboSeparate.SelectedIndex = 0 Then
            SettingAny.SeparateChar = " "
        ElseIf cboSeparate.SelectedIndex = 1 Then
            SettingAny.SeparateChar = vbTab
        Else
            SettingAny.SeparateChar = txtSeparate.Text
        End If

        SettingAny.fInputBinHex = Radio_Binary.Checked
        SettingAny.ReadList = MakeReadDataList()
        SettingAny.UsedMemberBitOnAsciiFloat = UsedMemberBitOnAsciiFloat
        SettingAny.InitCommandList = InitCommandList

        ' Modbus stores one empty command line and instead builds an 8-byte request per read item:
        ' slave, function code, start address high and low, register count high and low, then CRC
        ' low and high.
        If SettingAny.AnalyzeType <> 4 Then
            SettingAny.CommandList = TxtCommand.Lines
        Else
            SettingAny.CommandList = New String() {""}
            SettingAny.ModbusCommandList = New List(Of Byte())
            For i = 0 To SettingAny.ReadList.Count - 1
                Dim modbusCmd(7) As Byte
                modbusCmd(0) = CByte(SettingAny.ReadList(i).ItemPosition)
                Dim _Ad As Integer
                ' The block of the read position picks the function code and the zero-based
                ' offset; CheckModbus has limited positions to these blocks. For example 40010
                ' gives function 3 and offset 9, so bytes 2 and 3 become 0 and 9, and a discrete
                ' input also forces the item's type to BIT.
                Select Case SettingAny.ReadList(i).ReadPosition
                    Case < 20000
                        SettingAny.ReadList(i).DataType = 0
                        modbusCmd(1) = 2
                        _Ad = SettingAny.ReadList(i).ReadPosition - 10001
                    Case < 40000
                        modbusCmd(1) = 4
                        _Ad = SettingAny.ReadList(i).ReadPosition - 30001
                    Case < 50000
                        modbusCmd(1) = 3
                        _Ad = SettingAny.ReadList(i).ReadPosition - 40001
                End Select

                modbusCmd(2) = CByte(&HFF And _Ad >> 8)
                modbusCmd(3) = CByte(&HFF And _Ad)
                modbusCmd(4) = 0
                ' INT32 (5) and FLOAT (6) read two registers; every other type, and every discrete
                ' input read, reads one.
                If modbusCmd(1) = &H2 OrElse _
                    Not (SettingAny.ReadList(i).DataType = 5 OrElse SettingAny.ReadList(i).DataType = 6) Then
                    modbusCmd(5) = 1
                Else
                    modbusCmd(5) = 2
                End If
                MakeModbusCRC16(modbusCmd)
                SettingAny.ModbusCommandList.Add(modbusCmd)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Computes the Modbus CRC-16 over bytes 0 to 5 and writes it into bytes 6 and 7 of the same
    ''' array, low byte first. The register starts at FFFF, each byte is XORed in, and eight right
    ''' shifts follow, each XORing A001 when the bit shifted out was 1.
    ''' </summary>
    Private Sub MakeModbusCRC16(ByVal b() As Byte)
        Dim crc As UInt16 = &HFFFFUS
        For i = 0 To 5
            crc = crc Xor b(i)
            For j = 1 To 8
                Dim flag As Boolean
                flag = crc And 1
                crc >>= 1
                If flag Then crc = crc Xor &HA001US
            Next j
        Next i
        b(6) = CByte(&HFF And crc)
        b(7) = CByte(&HFF And (crc >> 8))
    End Sub

    ''' <summary>
    ''' Builds a new item list from all grid rows but the last, returning an empty list when only
    ''' that row exists. Empty number cells become 0, an empty comment or unit becomes an empty
    ''' string, and the row Tag carries back the MeasMember set by SetReadDataRows.
    ''' </summary>
    Private Function MakeReadDataList() As List(Of MainObject.Module2343.ClassSetting2343.Class2343_Any)
        Dim DataList As New List(Of MainObject.Module2343.ClassSetting2343.Class2343_Any)

        If GridRecv.Rows.Count - 2 < 0 Then Return DataList

        With GridRecv
            For i As Integer = 0 To GridRecv.Rows.Count - 2

                Dim r As New MainObject.Module2343.ClassSetting2343.Class2343_Any
                With .Rows(i)
                    r.ItemPosition = CInt(.Cells(enGridColumns.INDEX).Value)
                    r.ReadPosition = CInt(.Cells(enGridColumns.READ_INDEX).Value)
                    r.DataType = CInt(.Cells(enGridColumns.DATA_TYPE).Value)
                    r.BitPosition = CStr(.Cells(enGridColumns.BIT).Value)
                    If CType(.Cells(enGridColumns.COMMENT).Value, String) Is Nothing Then
                        r.Comment = ""
                    Else
                        r.Comment = CType(.Cells(enGridColumns.COMMENT).Value, String)
                    End If
                    If CType(.Cells(enGridColumns.UNIT).Value, String) Is Nothing Then
                        r.Unit = ""
                    Else
                        r.Unit = CType(.Cells(enGridColumns.UNIT).Value, String)
                    End If
                End With
                r.MeasMember = CType(GridRecv.Rows(i).Tag, MainObject.ModuleMeasMember.ClassMeasMemberSetting)
                DataList.Add(r)
            Next i
            Return DataList
        End With
    End Function

#End Region

    Public ReadOnly Property GetReadList() As List(Of MainObject.Module2343.ClassSetting2343.Class2343_Any)
        Get
            ' Each read of this property builds a fresh list from the current grid.
            Return MakeReadDataList()
        End Get
    End Property

#Region " Import "

    Private Function GetImportFolder() As String
        Return ModuleSystem.AppPathYen + "DefineFiles\2343"
    End Function

    ''' <summary>
    ''' The import panel stays hidden until this label is double-clicked.
    ''' </summary>
    Private Sub Label1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.DoubleClick
        PanelFile.Visible = True
    End Sub

    Private Sub cboAnalyze_SelectedIndexChanged2(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAnalyze.SelectedIndexChanged
        ' A second handler on the same event: importing is enabled only in parsing mode 0.
        PanelFile.Enabled = Me.cboAnalyze.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Lists the .txt files of the import folder by name without extension; if the folder cannot be
    ''' read the list stays empty. The extension test keeps exact .txt names, case-insensitive,
    ''' because the search pattern can also match longer extensions.
    ''' </summary>
    Private Sub InitSettingImport()
        ComboFile.Items.Clear()

        Dim File() As String
        Try
            File = IO.Directory.GetFiles(Me.GetImportFolder(), "*.txt")

        Catch ex As Exception
            Exit Sub
        End Try

        For i As Integer = 0 To File.GetUpperBound(0)
            If String.Compare(IO.Path.GetExtension(File(i)), ".txt", True) = 0 Then
                ComboFile.Items.Add(IO.Path.GetFileNameWithoutExtension(File(i)))
            End If
        Next i

    End Sub

    Private Sub ButtonClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClear.Click
        If MsgBox(My.Resources.Control2343OptionMeasTab_Res.Res_ClearMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            Call ClearSetting()
        End If
    End Sub

    ''' <summary>
    ''' Empties the command text, init commands, grid and bit set; mode, delimiter, interval and
    ''' wait stay as they are.
    ''' </summary>
    Private Sub ClearSetting()
        Me.TxtCommand.Text = ""
        InitCommandList = Nothing
        Me.GridRecv.Rows.Clear()
        UsedMemberBitOnAsciiFloat = Nothing
    End Sub

    ''' <summary>
    ''' Replaces the settings from a Shift_JIS text file of blank-line-separated sections: the first
    ''' is skipped, the second lists columns, the third holds command lines and the fourth init
    ''' commands. Lines starting with an apostrophe are skipped, and a line empty after trimming
    ''' ends its section.
    ''' </summary>
    Private Sub ButtonFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFile.Click
        If ComboFile.SelectedIndex = -1 Then Exit Sub

        If MsgBox(My.Resources.Control2343OptionMeasTab_Res.Res_ClearMsg2, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ClearSetting()

        Dim sr As IO.StreamReader = Nothing
        Dim listUsedColumn As New List(Of String)
        Dim listUsedColumnUnit As New List(Of String)
        Dim listIsUsed As New List(Of Boolean)
        Dim num As Integer
        Try
            Dim FullPath As String = IO.Path.Combine(Me.GetImportFolder(), Me.ComboFile.Text + ".txt")
            sr = New IO.StreamReader(FullPath, System.Text.Encoding.GetEncoding("shift_jis"))

            While Not sr.EndOfStream
                Dim Value As String = Trim(sr.ReadLine)
                If Value = String.Empty Then Exit While
            End While

            While Not sr.EndOfStream
                Dim Value As String = Trim(sr.ReadLine)
                If Value = String.Empty Then Exit While

                If Value(0) <> "'"c Then
                    Dim s() As String = Split(Value, vbTab)
                    ' A column line has three tab-separated fields: "1" marks it used, then name
                    ' and unit. A name failing CheckCommentString becomes XXXXX plus its one-based
                    ' column number, and a failing unit becomes empty; lines with another field
                    ' count are dropped.
                    If s.Length = 3 Then
                        If s(0) = "1" Then
                            listIsUsed.Add(True)
                            num += 1
                        Else
                            listIsUsed.Add(False)
                        End If
                        If ModuleString.CheckCommentString(s(1), False) Then
                            listUsedColumn.Add(s(1))
                        Else
                            listUsedColumn.Add("XXXXX" & (listUsedColumn.Count + 1).ToString)
                        End If
                        If ModuleString.CheckCommentString(s(2), False) Then
                            listUsedColumnUnit.Add(s(2))
                        Else
                            listUsedColumnUnit.Add("")
                        End If
                    End If
                End If
            End While

            While Not sr.EndOfStream
                Dim Value As String = Trim(sr.ReadLine)
                If Value = String.Empty Then Exit While

                If Value(0) <> "'"c Then
                    Me.TxtCommand.Text += Value & vbCrLf
                End If
            End While

            While Not sr.EndOfStream
                Dim Value As String = Trim(sr.ReadLine)
                If Value = String.Empty Then Exit While

                If Value(0) <> "'"c Then
                    If InitCommandList Is Nothing Then
                        InitCommandList = New List(Of String)
                    End If
                    InitCommandList.Add(Value)
                End If
            End While

            sr.Close()
        Catch ex As Exception
            ' On a read failure the message shows and the method ends, and whatever was already
            ' loaded stays in the controls.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        Finally
            If Not sr Is Nothing Then sr.Dispose()
        End Try

        ' Without column lines no grid rows are added, though any command lines already read are
        ' kept.
        If listUsedColumn.Count = 0 Then Exit Sub
        ' num counts used columns; above MAX_MEMBER the whole import is cleared again.
        If num > MAX_MEMBER Then
            MsgBox(String.Format(My.Resources.Control2343OptionMeasTab_Res.Res_SettingError, MAX_MEMBER.ToString), MsgBoxStyle.Exclamation)
            Call ClearSetting()
            Exit Sub
        End If

        ' One byte per eight columns, rounded up: 10 columns give (10 + 7) \ 8 = 2 bytes. Used
        ' columns 0 and 9 set byte 0 to 1 and byte 1 to 2, and get grid rows numbered 1 and 2 in
        ' the item position.
        ReDim UsedMemberBitOnAsciiFloat(((listUsedColumn.Count + 7) \ 8) - 1)
        num = 0
        For i As Integer = 0 To listIsUsed.Count - 1
            If listIsUsed(i) Then
                UsedMemberBitOnAsciiFloat(i \ 8) += CByte(1 << (i Mod 8))
                num += 1
                Dim index As Integer = GridRecv.Rows.Add(num.ToString)
                With GridRecv.Rows(index)

                    .Cells(enGridColumns.COMMENT).Value = listUsedColumn(i)
                    .Cells(enGridColumns.UNIT).Value = listUsedColumnUnit(i)
                End With
            End If
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Captions come from resources here, while the grid headers are set by SetupGridView and
    ''' AutoSelectViewItem.
    ''' </summary>
    Private Sub InitResources()
        GroupBox1.Text = My.Resources.Control2343OptionMeasTab_Res.Res_SendSetting
        Label3.Text = My.Resources.Control2343OptionMeasTab_Res.Res_MeasWait
        Label2.Text = My.Resources.Control2343OptionMeasTab_Res.Res_ComCycle
        Radio_Binary.Text = My.Resources.Control2343OptionMeasTab_Res.Res_Binary
        Radio_ASC.Text = My.Resources.Control2343OptionMeasTab_Res.Res_ASC
        Label1.Text = My.Resources.Control2343OptionMeasTab_Res.Res_MeasCommand
        GroupBox2.Text = My.Resources.Control2343OptionMeasTab_Res.Res_ReceiveSttring
        Attention.Text = My.Resources.Control2343OptionMeasTab_Res.Res_Attention
        labPause.Text = My.Resources.Control2343OptionMeasTab_Res.Res_Delimiter
        Label6.Text = My.Resources.Control2343OptionMeasTab_Res.Res_MeasItemSetting
        GroupBox3.Text = My.Resources.Control2343OptionMeasTab_Res.Res_Settring

        ButtonClear.Text = My.Resources.Control2343OptionMeasTab_Res.Res_Clear
        ButtonFile.Text = My.Resources.Control2343OptionMeasTab_Res.Res_Read

    End Sub

End Class
