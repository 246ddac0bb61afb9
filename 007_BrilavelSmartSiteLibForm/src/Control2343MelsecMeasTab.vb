' Lets the user edit the communication settings and the read/write command tables for one device
' link, loads them from a settings object and writes them back after validation. The constructor
' builds two unbound grids from parallel column arrays and fills their device drop-downs from
' DeviceString; a row's device is stored as its index into that array. Read and write rows share
' one numbering space, kept in PracticeIndex and renumbered on delete. Callers should run Check
' before SaveSettingMelsec, because the save converts text with CInt and never validates it.
Imports Brilavel.SmartSite.MainObject

Partial Friend Class Control2343MelsecMeasTab

    ''' <summary>
    ''' Values match the read grid's column positions, which are the order of the _R arrays below;
    ''' code reads cells by these values.
    ''' </summary>
    Private Enum GridColumns_R
        INDEX = 0
        DEVICE = 1
        DEVICE_CODE = 2
        DATA_TYPE = 3
        COMMENT = 4
        UNIT = 5
    End Enum
    ''' <summary>
    ''' Values match the write grid's column positions, which are the order of the _W arrays below.
    ''' </summary>
    Private Enum GridColumns_W
        INDEX = 0
        DEVICE = 1
        DEVICE_CODE = 2
        CHAR_LENGTH = 3
        WRITE_DATA = 4
    End Enum
    ''' <summary>
    ''' Values match cboDevice indices 0 and 1, so SelectedIndex can be compared directly with these
    ''' members.
    ''' </summary>
    Private Enum DeviceType
        FIGURE_4
        FIGURE_6
    End Enum

    ''' <summary>
    ''' The three _R arrays run in parallel: element i of each describes read column i, and
    ''' SetupGridView_R loops over ColumnName_R's bounds, so all three need the same length.
    ''' </summary>
    Private ReadOnly ColumnPropertyName_R() As String _
    = New String() {"meIndex", _
                    "meDevice", _
                    "meDeviceCode", _
                    "meDataType", _
                    "meComment", _
                    "meUnit"}
    Private ReadOnly ColumnName_R() As String _
    = New String() {My.Resources.Control2343MelsecMeasTab_Res.Res_Index, _
                    My.Resources.Control2343MelsecMeasTab_Res.Res_Device, _
                    My.Resources.Control2343MelsecMeasTab_Res.Res_DeviceCode, _
                    My.Resources.Control2343MelsecMeasTab_Res.Res_DataType, _
                    My.Resources.Control2343MelsecMeasTab_Res.Res_Comment, _
                    Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Unit}
    Private ReadOnly ColumnWidth_R() As Integer _
    = New Integer() {55, 70, 100, 77, 120, 60}

    ''' <summary>
    ''' The three _W arrays run in parallel in the same way for the write grid, looped over
    ''' ColumnName_W's bounds.
    ''' </summary>
    Private ReadOnly ColumnPropertyName_W() As String _
    = New String() {"meIndex", _
                    "meDevice", _
                    "meDeviceCode", _
                    "meChar", _
                    "meWriteData"}
    Private ReadOnly ColumnName_W() As String _
    = New String() {My.Resources.Control2343MelsecMeasTab_Res.Res_Index, _
                    My.Resources.Control2343MelsecMeasTab_Res.Res_Device, _
                    My.Resources.Control2343MelsecMeasTab_Res.Res_DeviceCode, _
                    My.Resources.Control2343MelsecMeasTab_Res.Res_Char, _
                    My.Resources.Control2343MelsecMeasTab_Res.Res_WriteData}
    Private ReadOnly ColumnWidth_W() As Integer _
    = New Integer() {55, 70, 100, 85, 172}

    'True:ビット、False:ビット以外 である。BITのみTrue
    '        D    X    Y    M    L    S    B    F    TS   TC   TN   CS   CC   CN   W    R
    Private ReadOnly Device_DataType_Bit() As Boolean _
    = New Boolean() {False, True, True, True, True, True, True, True, True, _
                     True, False, True, True, False, False, False}
    ''' <summary>
    ''' Positions match Device_DataType_Bit, and a grid's device cell stores the position, not the
    ''' letter; reordering either array changes the meaning of saved Device values.
    ''' </summary>
    Private ReadOnly DeviceString() As String _
     = New String() {"D", "X", "Y", "M", "L", "S", "B", "F", "TS", _
                        "TC", "TN", "CS", "CC", "CN", "W", "R"}
    ''' <summary>
    ''' Index 0 is the only bit type; SetDataTypeCombo offers index 0 alone or indexes 1 to 6, and
    ''' the index is what gets saved as DataType.
    ''' </summary>
    Private ReadOnly DataTypeString() As String _
     = New String() {"BIT", "WORD", "UWORD", "DWORD", _
                        "BCD4", "BCD8", "BCD12"}


    ''' <summary>
    ''' Next number to give a user-added row; LoadSetting resets it, UserAddedRow increments it and
    ''' UserDeletingRow decrements it.
    ''' </summary>
    Private PracticeIndex As Integer = 1
    ''' <summary>
    ''' Holds cboDevice's index (a DeviceType value) and picks the digit limit in CheckCode.
    ''' </summary>
    Private Device_Type As Integer

    Public Sub New()
        MyBase.New()

        ' InitResources and Init run after InitializeComponent because both use the
        ' designer-created controls.
        [Lib].ModuleFormTool.AutoScaleModeSetting(Me)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        [Lib].ModuleFormTool.DefaultFontSetting(Me)
        InitResources()
        Init()
    End Sub

    Private Sub Init()
        SetupGridView_R()
        SetupGridView_W()

        ' Both device columns need their data source before any row is loaded, or the index values
        ' in device cells would not resolve to a display letter.
        SetDeviceCombo(CType(GridCommand_R.Columns(GridColumns_R.DEVICE), DataGridViewComboBoxColumn))
        SetDeviceCombo(CType(GridCommand_W.Columns(GridColumns_W.DEVICE), DataGridViewComboBoxColumn))
        ' Set after both grids have columns, since the SelectedIndexChanged handler casts column 2
        ' of each grid.
        cboDevice.SelectedIndex = DeviceType.FIGURE_4

        CType(GridCommand_R.Columns(GridColumns_R.COMMENT), DataGridViewTextBoxColumn).MaxInputLength = 20
        CType(GridCommand_R.Columns(GridColumns_R.UNIT), DataGridViewTextBoxColumn).MaxInputLength = 10
        ' Char length stays hidden until LabCharLength is double-clicked; new write rows get 1 in
        ' it from UserAddedRow.
        GridCommand_W.Columns(GridColumns_W.CHAR_LENGTH).Visible = False
        WriteCommandVisible(False)
    End Sub

    Private Sub SetupGridView_R()
        Dim Column As DataGridViewColumn
        For i As Integer = 0 To ColumnName_R.GetUpperBound(0)
            ' Device and data type are drop-downs; the data type cell gets its list per row from
            ' SetDataTypeCombo once a device is chosen.
            If i = GridColumns_R.DEVICE Or i = GridColumns_R.DATA_TYPE Then
                Column = New DataGridViewComboBoxColumn
            Else
                Column = New DataGridViewTextBoxColumn
            End If

            Column.DataPropertyName = ColumnPropertyName_R(i)
            Column.Name = ColumnName_R(i)
            Column.Width = ColumnWidth_R(i)
            Column.SortMode = DataGridViewColumnSortMode.NotSortable
            GridCommand_R.Columns.Add(Column)
        Next i
    End Sub

    Private Sub SetupGridView_W()
        Dim Column As DataGridViewColumn
        For i As Integer = 0 To ColumnName_W.GetUpperBound(0)
            If i = GridColumns_W.DEVICE Then
                Column = New DataGridViewComboBoxColumn
            Else
                Column = New DataGridViewTextBoxColumn
            End If

            Column.DataPropertyName = ColumnPropertyName_W(i)
            Column.Name = ColumnName_W(i)
            Column.Width = ColumnWidth_W(i)
            Column.SortMode = DataGridViewColumnSortMode.NotSortable
            GridCommand_W.Columns.Add(Column)
        Next i
    End Sub

    Private Sub SetDeviceCombo(ByVal Column As DataGridViewComboBoxColumn)
        ' Builds a two-column table so the drop-down shows the letter and stores the index; for
        ' example "X" is stored as 1.
        Dim DevTable As New DataTable("DeviceTable")
        DevTable.Columns.Add("Device", GetType(String))
        DevTable.Columns.Add("SelectIndex", GetType(Integer))

        For i As Integer = 0 To DeviceString.GetUpperBound(0)
            DevTable.Rows.Add(DeviceString(i), i)
        Next i

        With Column
            .DisplayMember = DevTable.Columns(0).ColumnName
            .ValueMember = DevTable.Columns(1).ColumnName
            .DataSource = DevTable
        End With
    End Sub

    ''' <summary>
    ''' Gives one read-row cell its own list: a bit device gets only BIT (value 0), any other device
    ''' gets WORD to BCD12 (values 1 to 6). The cell value is then reset to the first entry, so
    ''' changing the device discards the earlier data type.
    ''' </summary>
    Private Sub SetDataTypeCombo(ByVal Cell As DataGridViewComboBoxCell, ByVal Bit As Boolean)
        Dim DTTable As New DataTable("DataTypeTable")
        DTTable.Columns.Add("DataType", GetType(String))
        DTTable.Columns.Add("SelectIndex", GetType(Integer))

        If Bit = True Then
            DTTable.Rows.Add(DataTypeString(0), 0)
        Else
            For i As Integer = 1 To DataTypeString.GetUpperBound(0)
                DTTable.Rows.Add(DataTypeString(i), i)
            Next i
        End If

        With Cell
            .DisplayMember = DTTable.Columns(0).ColumnName
            .ValueMember = DTTable.Columns(1).ColumnName
            .DataSource = DTTable
            If Bit = True Then
                .Value = 0
            Else
                .Value = 1
            End If
        End With
    End Sub

    ''' <summary> 設定ファイルから設定を読み込む </summary>
    Public Sub LoadSetting(ByVal Setting2343 As Module2343.ClassSetting2343)
        With Setting2343.SettingMelsec
            txtComCycle.Text = Setting2343.Comm.Interval
            TxtCommand.Text = Setting2343.Comm.CommandWait
            ' Agency code is shown with two digits, for example 5 as "05".
            TxtAgencyCode.Text = .AgencyCode.ToString("00")
            TxtPCCode.Text = .PCCode
            ' Assigning the item raises cboDevice_SelectedIndexChanged, which sets Device_Type and
            ' the device-code length limits before the rows are filled.
            cboDevice.SelectedItem = CStr(.DeviceFigure)
            SetReadDataRows(.ReadList)
            SetWriteDataRows(.WriteList)
            If (.WriteList.Count <> 0) Then
                WriteCommandVisible(True)
            End If

            ' Rows.Count of each grid includes its trailing new-row placeholder, as the Count - 2
            ' loops elsewhere assume; with 3 read and 2 write rows this gives 4 + 3 - 1 = 6, the
            ' next free number.
            PracticeIndex = GridCommand_R.Rows.Count + GridCommand_W.Rows.Count - 1
        End With
    End Sub

    Private Sub SetReadDataRows(ByVal Data As List(Of Module2343.ClassSetting2343.Class2343_Read))
        GridCommand_R.Rows.Clear()

        For Each Cls As Module2343.ClassSetting2343.Class2343_Read In Data
            Dim RowIndex As Integer
            RowIndex = GridCommand_R.Rows.Add()
            ' Device is assigned before DataType because setting Device raises CellValueChanged,
            ' which rebuilds the data type list and resets its value; the loaded DataType then
            ' overwrites that reset.
            With GridCommand_R.Rows(RowIndex)
                .Cells(GridColumns_R.INDEX).Value = Cls.Index
                .Cells(GridColumns_R.DEVICE).Value = Cls.Device
                .Cells(GridColumns_R.DEVICE_CODE).Value = Cls.DeviceCode
                .Cells(GridColumns_R.DATA_TYPE).Value = Cls.DataType
                .Cells(GridColumns_R.COMMENT).Value = Cls.Comment
                .Cells(GridColumns_R.UNIT).Value = Cls.Unit
                ' The Tag carries the measurement member through editing so MakeReadDataList can
                ' hand it back; rows the user adds have no Tag.
                .Tag = Cls.MeasMember
            End With
        Next
    End Sub

    Private Sub SetWriteDataRows(ByVal Data As List(Of Module2343.ClassSetting2343.Class2343_Write))
        GridCommand_W.Rows.Clear()

        For Each Cls As Module2343.ClassSetting2343.Class2343_Write In Data
            ' Values are passed in GridColumns_W order; the write grid has no per-row combo list
            ' to rebuild, so a plain Add is enough.
            GridCommand_W.Rows.Add(Cls.Index, _
                                   Cls.Device, _
                                   Cls.DeviceCode, _
                                   Cls.CharLength, _
                                   Cls.WriteData)
        Next Cls
    End Sub

    Private Sub cboDevice_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDevice.SelectedIndexChanged
        Dim ComboBox As ComboBox = CType(sender, ComboBox)

        If (ComboBox.SelectedIndex >= 0) Then
            ' Sets the device-code length limit from the selection: index 0 gives 0 * 2 + 4 = 4
            ' characters and index 1 gives 6, matching FIGURE_4 and FIGURE_6. Column 2 is
            ' DEVICE_CODE in both grids.
            CType(GridCommand_R.Columns(2), DataGridViewTextBoxColumn).MaxInputLength = CInt(ComboBox.SelectedIndex * 2) + 4
            CType(GridCommand_W.Columns(2), DataGridViewTextBoxColumn).MaxInputLength = CInt(ComboBox.SelectedIndex * 2) + 4
            Me.Device_Type = ComboBox.SelectedIndex
        End If
    End Sub

    Private Sub GridCommand_R_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridCommand_R.CellValueChanged, GridCommand_W.CellValueChanged
        If (e.RowIndex >= 0) Then
            Dim DataGridView As DataGridView = CType(sender, DataGridView)
            ' The handler serves both grids, but only a device change in the read grid matters,
            ' because only that grid has a data type column.
            If (e.ColumnIndex = GridColumns_R.DEVICE And DataGridView.Name = "GridCommand_R") Then
                Dim DataBotype As DataGridViewComboBoxCell = CType(GridCommand_R(GridColumns_R.DATA_TYPE, e.RowIndex), DataGridViewComboBoxCell)
                ' The device cell's value is its DeviceString index, and that same index picks the
                ' entry in Device_DataType_Bit.
                SetDataTypeCombo(DataBotype, Me.Device_DataType_Bit(CInt(GridCommand_R(e.ColumnIndex, e.RowIndex).Value)))
            End If
        End If
    End Sub

    Private Sub GridCommand_UserAddedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles GridCommand_R.UserAddedRow, GridCommand_W.UserAddedRow
        Dim DataGridView As DataGridView = CType(sender, DataGridView)

        ' e.Row is the fresh placeholder row, so the row the user has just started is the one
        ' above it; that is the row that gets numbered.
        If (e.Row.Index - 1 >= 0) Then
            If (DataGridView.Name = "GridCommand_R") Then
                GridCommand_R.Rows(e.Row.Index - 1).Cells(GridColumns_R.INDEX).Value = PracticeIndex
            Else
                GridCommand_W.Rows(e.Row.Index - 1).Cells(GridColumns_W.INDEX).Value = PracticeIndex
                ' New write rows default to a char length of 1, which CheckWriteData then uses to
                ' work out the expected data length.
                GridCommand_W.Rows(e.Row.Index - 1).Cells(GridColumns_W.CHAR_LENGTH).Value = 1
            End If
            PracticeIndex += 1
        End If
    End Sub

    Private Sub GridCommand_R_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles GridCommand_R.UserDeletingRow, GridCommand_W.UserDeletingRow
        ' Renumbering runs only when both grids hold at least one row.
        If (GridCommand_R.Rows.Count < 1 Or GridCommand_W.Rows.Count < 1) Then Exit Sub

        For i As Integer = 0 To GridCommand_R.Rows.Count - 1
            Dim num As Integer = CType(GridCommand_R(GridColumns_R.INDEX, i).Value, Integer)
            ' Numbers above the deleted row's number move down by one in both grids, so the shared
            ' sequence stays without gaps; deleting 3 from 1 to 5 turns 4 and 5 into 3 and 4.
            If (num > CType(e.Row.Cells(0).Value, Integer)) Then
                GridCommand_R(GridColumns_R.INDEX, i).Value = num - 1
            End If
        Next i

        For i As Integer = 0 To GridCommand_W.Rows.Count - 1
            Dim num As Integer = CType(GridCommand_W(GridColumns_W.INDEX, i).Value, Integer)
            If (num > CType(e.Row.Cells(0).Value, Integer)) Then
                GridCommand_W(GridColumns_W.INDEX, i).Value = num - 1
            End If
        Next i

        Dim DataGridView As DataGridView = CType(sender, DataGridView)

        ' Keeps the next new row number in step with the shortened sequence.
        PracticeIndex -= 1
    End Sub

    Private Sub LabCharLength_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabCharLength.DoubleClick
        GridCommand_W.Columns(GridColumns_W.CHAR_LENGTH).Visible = Not GridCommand_W.Columns(GridColumns_W.CHAR_LENGTH).Visible
    End Sub

    Private Sub LabCommandR_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabCommandR.DoubleClick
        Call WriteCommandVisible(Not GridCommand_W.Visible)
    End Sub

    Private Sub WriteCommandVisible(ByVal WVisible As Boolean)
        LabCommandW.Visible = WVisible
        GridCommand_W.Visible = WVisible
        ' The index column is shown only when the write grid is visible.
        GridCommand_R.Columns(GridColumns_R.INDEX).Visible = WVisible

        If WVisible = True Then
            LabCommandR.Text = My.Resources.Control2343MelsecMeasTab_Res.Res_CommandR1
            GridCommand_R.Columns(GridColumns_R.COMMENT).Width = 120
            GridCommand_R.Size = New System.Drawing.Size(GridCommand_R.Size.Width, 164)

        Else
            LabCommandR.Text = My.Resources.Control2343MelsecMeasTab_Res.Res_CommandR2
            GridCommand_R.Columns(GridColumns_R.COMMENT).Width = 175
            GridCommand_R.Size = New System.Drawing.Size(GridCommand_R.Size.Width, 254)
        End If
    End Sub

    ''' <summary> 入力されている文字列が全て有効なものであるか確認 </summary>
    Public Function Check() As Boolean
        ' AndAlso stops at the first failing check, so the user sees one message at a time, grid
        ' checks before communication fields.
        Return (CheckGridView() AndAlso CheckCom())
    End Function

    Private Function CheckCom() As Boolean
        Return (CheckNum(txtComCycle.Text, My.Resources.Control2343MelsecMeasTab_Res.Res_ComCycle) AndAlso _
                CheckNum(TxtCommand.Text, My.Resources.Control2343MelsecMeasTab_Res.Res_Wait) AndAlso _
                CheckAgencyCode() AndAlso _
                CheckPCCode())
    End Function

    Private Function CheckNum(ByVal Value As String, _
                              ByVal ErrMs As String) As Boolean
        ' Two stages: non-numeric text gets the first message, and numeric text outside the Byte
        ' range gets the second from the conversion error; "300" fails at CByte.
        If (IsNumeric(Value) = False) Then
            Microsoft.VisualBasic.MsgBox(String.Format(My.Resources.Control2343MelsecMeasTab_Res.Res_CheckNumError1, ErrMs), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Return False
        End If

        Try
            Dim ByteValue As Byte = CByte(Value)
        Catch ex As Exception
            Microsoft.VisualBasic.MsgBox(String.Format(My.Resources.Control2343MelsecMeasTab_Res.Res_CheckNumError2, ErrMs, ex.Message), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Return False
        End Try
        Return True
    End Function

    Private Function CheckAgencyCode() As Boolean
        If IsNumeric(TxtAgencyCode.Text) Then
            Dim code As Integer = CInt(TxtAgencyCode.Text)
            ' Only 0 to 31 passes; "32" or non-numeric text shows the agency code error.
            If (code >= 0 And code < 32) = True Then
                Return True
            End If
        End If
        Microsoft.VisualBasic.MsgBox(My.Resources.Control2343MelsecMeasTab_Res.Res_AgencyCodeError, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        Return False
    End Function

    Private Function CheckPCCode() As Boolean
        If ([Lib].ModuleString.CheckHex(TxtPCCode.Text) = True) Then
            Return True
        Else
            Microsoft.VisualBasic.MsgBox(My.Resources.Control2343MelsecMeasTab_Res.Res_PCCodeError, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Return False
        End If
    End Function

    Private Function CheckGridView() As Boolean
        Return (CheckGridView_R() AndAlso CheckGridView_W() AndAlso CheckOverlap())
    End Function

    Private Function CheckGridView_R() As Boolean
        ' A count below 2 means only the placeholder row exists, so there is nothing to check; the
        ' loop likewise skips the last row, the placeholder.
        If (GridCommand_R.Rows.Count - 2 < 0) Then Return True
        For i As Integer = 0 To GridCommand_R.Rows.Count - 2
            With GridCommand_R.Rows(i)
                If CheckIndex(CType(.Cells(GridColumns_R.INDEX).Value, String), i) = False Then Return False
                If CheckDevice(.Cells(GridColumns_R.DEVICE).Value, i) = False Then Return False
                ' The device cell is already known to be non-empty here, so CInt gets the stored
                ' index.
                If CheckCode(CType(.Cells(GridColumns_R.DEVICE_CODE).Value, String), _
                             CInt(.Cells(GridColumns_R.DEVICE).Value), _
                             i) = False Then
                    Return False
                End If
                If [Lib].ModuleString.CheckCommentString(CType(.Cells(GridColumns_R.COMMENT).Value, String), True) = False Then Return False
                If [Lib].ModuleString.CheckCommentString(CType(.Cells(GridColumns_R.UNIT).Value, String), True) = False Then Return False
            End With
        Next i

        Return True
    End Function

    Private Function CheckGridView_W() As Boolean
        If (GridCommand_W.Rows.Count - 2 < 0) Then Return True
        For i As Integer = 0 To GridCommand_W.Rows.Count - 2
            With GridCommand_W.Rows(i)
                ' Read once and used by both the code check and the write-data length check.
                Dim device As Integer = CInt(.Cells(GridColumns_W.DEVICE).Value)

                If CheckIndex(CType(.Cells(GridColumns_W.INDEX).Value, String), i) = False Then Return False
                If CheckDevice(.Cells(GridColumns_W.DEVICE).Value, i) = False Then Return False
                If CheckCode(CType(.Cells(GridColumns_W.DEVICE_CODE).Value, String), _
                             device, _
                             i) = False Then
                    Return False
                End If
                ' Runs before CheckWriteData, so the CInt of the char length below only sees text
                ' that passed CheckNumeric and is under 256.
                If CheckCharLength(CType(.Cells(GridColumns_W.CHAR_LENGTH).Value, String), i) = False Then Return False
                If CheckWriteData(CType(.Cells(GridColumns_W.WRITE_DATA).Value, String), _
                                  device, _
                                  CInt(.Cells(GridColumns_W.CHAR_LENGTH).Value), _
                                  i) = False Then
                    Return False
                End If
            End With
        Next i
        Return True
    End Function
    Private Function CheckCharLength(ByVal Value As String, ByVal Index As Integer) As Boolean
        If [Lib].ModuleString.CheckNumeric(Value) = True AndAlso CInt(Value) < 256 Then
            Return True
        Else
            Microsoft.VisualBasic.MsgBox(String.Format(My.Resources.Control2343MelsecMeasTab_Res.Res_CharLengthError, CStr(Index + 1)), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Return False
        End If
    End Function

    Private Function CheckWriteData(ByVal Value As String, ByVal Device As Integer, ByVal Length As Integer, ByVal Index As Integer) As Boolean
        Dim result As Integer
        ' Expected hex length is one character per unit for bit devices and four for the others:
        ' with length 3, device X needs 3 characters and device D needs 12.
        If Device_DataType_Bit(Device) = True Then
            result = 1 * Length
        Else
            result = 4 * Length
        End If
        ' The message reports the row number and the expected length.
        If [Lib].ModuleString.CheckHex(Value) AndAlso Value.Length = result Then
            Return True
        Else
            Microsoft.VisualBasic.MsgBox(String.Format(My.Resources.Control2343MelsecMeasTab_Res.Res_WriteDataError, CStr(Index + 1), result.ToString), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Return False
        End If
    End Function

    Private Function CheckIndex(ByVal Value As String, ByVal Index As Integer) As Boolean
        ' The index must be numeric and at least 1; messages number rows from 1, hence Index + 1.
        If ([Lib].ModuleString.CheckNumeric(Value) AndAlso CInt(Value) > 0) Then
            Return True
        Else
            Microsoft.VisualBasic.MsgBox(String.Format(My.Resources.Control2343MelsecMeasTab_Res.Res_IndexError1, CStr(Index + 1)) & vbCrLf & _
                                         My.Resources.Control2343MelsecMeasTab_Res.Res_IndexError2, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Return False
        End If
    End Function

    Private Function CheckOverlap() As Boolean
        If GridCommand_R.Rows.Count - 2 >= 0 Then
            For i As Integer = 0 To GridCommand_R.Rows.Count - 2
                ' Column 0 is the index column; read indexes are checked against both grids
                ' because both share one numbering space.
                Dim Item As DataGridViewTextBoxCell = CType(GridCommand_R(0, i), DataGridViewTextBoxCell)
                If (CheckGridIndex(Item, GridCommand_R) = False OrElse _
                    CheckGridIndex(Item, GridCommand_W) = False) Then
                    GoTo NotPass
                End If
            Next i
        End If

        If GridCommand_W.Rows.Count - 2 >= 0 Then
            For i As Integer = 0 To GridCommand_W.Rows.Count - 2
                Dim Item As DataGridViewTextBoxCell = CType(GridCommand_W(0, i), DataGridViewTextBoxCell)
                ' The write grid is checked only against itself, because every read-against-write
                ' pair has already been covered above.
                If (CheckGridIndex(Item, GridCommand_W) = False) Then GoTo NotPass
            Next i
        End If

        Return True

NotPass:
        Microsoft.VisualBasic.MsgBox(My.Resources.Control2343MelsecMeasTab_Res.Res_OverlapError, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        Return False
    End Function

    Private Function CheckGridIndex(ByVal Item As DataGridViewTextBoxCell, ByVal Grid As DataGridView) As Boolean
        ' Fewer than two rows means only the placeholder, so no duplicate is possible.
        If Grid.Rows.Count < 2 Then Return True

        For k As Integer = 0 To Grid.Rows.Count - 2
            ' The reference check skips the item's own cell, so a value does not match itself; for
            ' a cell from the other grid no cell is skipped and every row is compared.
            If (Grid(0, k) IsNot Item) AndAlso _
               (CInt(Grid(0, k).Value) = CInt(Item.Value)) Then
                Return False
            End If
        Next k

        Return True
    End Function

    Private Function CheckDevice(ByVal Value As Object, ByVal Index As Integer) As Boolean
        ' An empty device cell holds Nothing, which is the only case rejected here.
        If Value IsNot Nothing Then
            Return True
        Else
            Microsoft.VisualBasic.MsgBox(String.Format(My.Resources.Control2343MelsecMeasTab_Res.Res_DeviceError, CStr(Index + 1)), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Return False
        End If
    End Function

    Private Function CheckCode(ByVal Value As String, ByVal Device As Integer, ByVal Index As Integer) As Boolean
        ' The digit limit follows the current cboDevice selection: 4 for FIGURE_4 and 6 for
        ' FIGURE_6.
        If Device_Type = DeviceType.FIGURE_4 Then
            Return CheckDeviceCode(Value, 4, Device, Index)
        ElseIf Device_Type = DeviceType.FIGURE_6 Then
            Return CheckDeviceCode(Value, 6, Device, Index)
        End If

    End Function

    Private Function CheckDeviceCode(ByVal Value As String, ByVal Fig As Integer, ByVal Device As Integer, ByVal Index As Integer) As Boolean
        ' Device codes for X, Y, B and W must be hex; all others must be decimal, so "1F" passes
        ' for X but fails for D. Both paths then check the length at Finish.
        Select Case DeviceString(Device)
            Case "X", "Y", "B", "W"
                If [Lib].ModuleString.CheckHex(Value) Then GoTo Finish

            Case Else
                If [Lib].ModuleString.CheckNumeric(Value) Then GoTo Finish
        End Select

        Microsoft.VisualBasic.MsgBox(String.Format(My.Resources.Control2343MelsecMeasTab_Res.Res_DeviceCodeError, CStr(Index + 1), Fig.ToString), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        Return False

Finish:
        ' With the 4-digit setting, "1234" passes and "12345" fails with the same message as a bad
        ' format.
        If Value.Length <= Fig Then Return True
        Microsoft.VisualBasic.MsgBox(String.Format(My.Resources.Control2343MelsecMeasTab_Res.Res_DeviceCodeError, CStr(Index + 1), Fig.ToString), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        Return False
    End Function

    Public Sub SaveSettingMelsec(ByRef SettingMelsec As Module2343.ClassSetting2343.StructSettingMelsec)
        ' CInt here relies on Check having accepted the text first.
        SettingMelsec.AgencyCode = CInt(TxtAgencyCode.Text)
        ' The PC code is stored in upper case whatever case was typed.
        SettingMelsec.PCCode = UCase(TxtPCCode.Text)
        ' The selected item's text is converted to the digit count, the reverse of CStr in
        ' LoadSetting.
        SettingMelsec.DeviceFigure = CInt(cboDevice.SelectedItem)

        SettingMelsec.ReadList = MakeReadDataList()
        SettingMelsec.WriteList = MakeWriteDataList()
    End Sub

    Private Function MakeReadDataList() As List(Of Module2343.ClassSetting2343.Class2343_Read)
        Dim setlist As New List(Of Module2343.ClassSetting2343.Class2343_Read)
        If (GridCommand_R.Rows.Count - 2 < 0) Then Return setlist

        For i As Integer = 0 To GridCommand_R.Rows.Count - 2
            Dim Item As New Module2343.ClassSetting2343.Class2343_Read
            With GridCommand_R.Rows(i)
                Item.Index = CInt(.Cells(GridColumns_R.INDEX).Value)
                Item.Device = CInt(.Cells(GridColumns_R.DEVICE).Value)
                Item.DeviceCode = CType(.Cells(GridColumns_R.DEVICE_CODE).Value, String)
                Item.DataType = CInt(.Cells(GridColumns_R.DATA_TYPE).Value)

                ' Empty comment or unit cells hold Nothing and are saved as empty strings.
                If CType(.Cells(GridColumns_R.COMMENT).Value, String) Is Nothing Then
                    Item.Comment = ""
                Else
                    Item.Comment = CType(.Cells(GridColumns_R.COMMENT).Value, String)
                End If
                If CType(.Cells(GridColumns_R.UNIT).Value, String) Is Nothing Then
                    Item.Unit = ""
                Else
                    Item.Unit = CType(.Cells(GridColumns_R.UNIT).Value, String)
                End If

                ' Rows added by the user have no Tag, so their MeasMember is Nothing.
                Item.MeasMember = CType(.Tag, ModuleMeasMember.ClassMeasMemberSetting)
            End With
            setlist.Add(Item)
        Next i
        ' The list is ordered by DataIndex, not by grid order or by Index.
        setlist.Sort(AddressOf SortComp)

        Return setlist
    End Function

    Private Function SortComp(ByVal x As Module2343.ClassSetting2343.Class2343_Read, ByVal y As Module2343.ClassSetting2343.Class2343_Read) As Integer
        ' Ascending order by subtraction: a negative result puts x first.
        Return x.DataIndex - y.DataIndex
    End Function

    Private Function MakeWriteDataList() As List(Of Module2343.ClassSetting2343.Class2343_Write)
        Dim setlist As New List(Of Module2343.ClassSetting2343.Class2343_Write)
        If (GridCommand_W.Rows.Count - 2 < 0) Then Return setlist

        For i As Integer = 0 To GridCommand_W.Rows.Count - 2
            Dim Item As New Module2343.ClassSetting2343.Class2343_Write
            With GridCommand_W.Rows(i)
                Item.Index = CInt(.Cells(GridColumns_W.INDEX).Value)
                Item.Device = CInt(.Cells(GridColumns_W.DEVICE).Value)
                Item.DeviceCode = CType(.Cells(GridColumns_W.DEVICE_CODE).Value, String)
                ' Comes from the hidden column, 1 by default for rows the user added.
                Item.CharLength = CInt(.Cells(GridColumns_W.CHAR_LENGTH).Value)
                Item.WriteData = CType(.Cells(GridColumns_W.WRITE_DATA).Value, String)
            End With
            setlist.Add(Item)
        Next i

        Return setlist
    End Function

    ''' <summary> GridCommand_Rに設定されている内容 </summary>
    Public ReadOnly Property GetReadList() As List(Of Module2343.ClassSetting2343.Class2343_Read)
        Get
            ' Builds a new list from the grid on every access, so later grid edits do not change a
            ' list already returned.
            Return MakeReadDataList()
        End Get
    End Property

    ''' <summary> リソースからコントロールのプロパティに文字列を設定 </summary>
    Private Sub InitResources()
        '通信条件
        Label2.Text = My.Resources.Control2343MelsecMeasTab_Res.Res_ComCycle
        Label4.Text = My.Resources.Control2343MelsecMeasTab_Res.Res_Wait

        '設定(MELSEC)
        LabCommandW.Text = My.Resources.Control2343MelsecMeasTab_Res.Res_LabCommandW
        'LabCommandW	C1	コマンド設定(Write)
        GroupBox1.Text = My.Resources.Control2343MelsecMeasTab_Res.Res_SettingMELSEC
        'GroupBox1	C1	設定(MELSEC)
        Label9.Text = My.Resources.Control2343MelsecMeasTab_Res.Res_digit
        'Label9	C1	桁
        Label8.Text = My.Resources.Control2343MelsecMeasTab_Res.Res_DeviceNodigit
        'Label8	C1	デバイス番号桁数
        Label7.Text = My.Resources.Control2343MelsecMeasTab_Res.Res_PCCode
        'Label7	C1	PC番号
        Label1.Text = My.Resources.Control2343MelsecMeasTab_Res.Res_AgencyCode
        'Label1	C1	局番号
        LabCommandR.Text = My.Resources.Control2343MelsecMeasTab_Res.Res_LabCommandR
        'LabCommandR	C1	コマンド設定(Read) ・ 測定項目設定
    End Sub
End Class
