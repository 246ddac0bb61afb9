' Adds drag-and-drop pasting and CSV export to an existing DataGridView. The constructor attaches
' handlers to the grid and Dispose detaches them. EntryCustomDragDrop registers sample objects,
' whose runtime types are also accepted, together with a callback for them. A drop only records
' its payload in DroppedList or CustomDroppedObject and sets fDropped; the next CellMouseMove over
' a data cell consumes it. That handler either pastes the strings rightwards through Paste or
' hands the custom object to the callback, then makes the cell current. OutCSV is a shared helper
' that writes the visible columns of any grid as comma-separated Shift_JIS text.
Imports System.IO, System.Text

Public Class ClassDataGridViewPlus

    Public Delegate Sub DelegateDragDropFunc(ByVal DroppedCell As DataGridViewCell, ByVal DroppedObject As Object)

    Private Dgv As DataGridView
    ''' <summary>
    ''' Only the runtime types of these objects matter; a drag that carries data of any of those
    ''' types is accepted.
    ''' </summary>
    Private DropEnableObject As List(Of Object)
    Private DragDropFunc As DelegateDragDropFunc

    Public Sub New(ByVal aDgv As DataGridView)
        Dgv = aDgv
        With Dgv
            ' Having a handler on DataError keeps the grid from showing its default error dialog
            ' for bad cell values.
            AddHandler .DataError, AddressOf DataGridView_DataError        'データエラー
            AddHandler .DragEnter, AddressOf DataGridView_DragEnter        'DragDrop関連
            AddHandler .DragDrop, AddressOf DataGridView_DragDrop          'DragDrop関連
            AddHandler .CellMouseMove, AddressOf DataGridView_CellMouseMove
            .AllowDrop = True
        End With
    End Sub

    Public Sub Dispose()
        With Dgv
            RemoveHandler .DataError, AddressOf DataGridView_DataError
            RemoveHandler .DragEnter, AddressOf DataGridView_DragEnter
            RemoveHandler .DragDrop, AddressOf DataGridView_DragDrop
            RemoveHandler .CellMouseMove, AddressOf DataGridView_CellMouseMove
        End With
        Dgv = Nothing
    End Sub

    ''' <summary>
    ''' Replaces any earlier registration; passing Nothing for the list turns custom drops off, so
    ''' only strings are accepted.
    ''' </summary>
    Public Sub EntryCustomDragDrop(ByVal aDropEnableObject As List(Of Object), ByVal CallBackFunc As DelegateDragDropFunc)
        DropEnableObject = aDropEnableObject
        DragDropFunc = CallBackFunc
    End Sub

#Region "DragDrop出来るようにする----------------------------------------------------------------------"
    ''' <summary>
    ''' Set by DataGridView_DragDrop and cleared by the next CellMouseMove, which is where the drop
    ''' is applied to a cell, because that event carries row and column indices.
    ''' </summary>
    Private fDropped As Boolean
    Private DroppedList As List(Of String)
    Private CustomDroppedObject As Object

    Private Sub DataGridView_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs)
        ' Strings and string lists are accepted first; otherwise the drag needs data matching one
        ' registered type, or it is refused with None.
        If e.Data.GetDataPresent(GetType(List(Of String))) OrElse e.Data.GetDataPresent(GetType(String)) Then
            e.Effect = DragDropEffects.Move
        Else
            If DropEnableObject IsNot Nothing Then
                For Each tmpDropEnableObject In DropEnableObject
                    If e.Data.GetDataPresent(tmpDropEnableObject.GetType) Then
                        e.Effect = DragDropEffects.Move
                        Exit Sub
                    End If
                Next
            End If
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
    End Sub

    '引き継ぎだけ
    Private Sub DataGridView_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs)
        ' Cleared first so that a string drop is not taken for a leftover custom object in
        ' CellMouseMove.
        CustomDroppedObject = Nothing

        If e.Data.GetDataPresent(GetType(List(Of String))) Then
            DroppedList = CType(e.Data.GetData(GetType(List(Of String))), List(Of String))
        ElseIf e.Data.GetDataPresent(GetType(String)) Then
            DroppedList = New List(Of String)
            DroppedList.Add(CType(e.Data.GetData(GetType(String)), String))
        Else
            If DropEnableObject Is Nothing Then
                Exit Sub
            End If
            ' The loop does not stop at a match, so when several registered types are present the
            ' last one in the list wins.
            For Each tmpDropEnableObject In DropEnableObject
                If e.Data.GetDataPresent(tmpDropEnableObject.GetType) Then
                    CustomDroppedObject = e.Data.GetData(tmpDropEnableObject.GetType)
                End If
            Next
        End If
        fDropped = True
    End Sub

    Private Sub DataGridView_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        ' The flag is used up even over a header (index -1), so a drop released outside the data
        ' cells is discarded.
        If fDropped Then
            fDropped = False

            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim Cell As DataGridViewCell
                Cell = Dgv.Rows(e.RowIndex).Cells(e.ColumnIndex)
                ' No custom object means the drop was string data, which is pasted starting at the
                ' cell under the mouse.
                If CustomDroppedObject Is Nothing Then
                    Paste(Cell, DroppedList.ToArray)
                Else
                    If DragDropFunc IsNot Nothing Then
                        DragDropFunc(Cell, CustomDroppedObject)
                    End If
                End If
                With Dgv
                    .ClearSelection()
                    Cell.Selected = True
                    .CurrentCell = Cell
                    .Update()
                End With
            End If
        End If
    End Sub

    Private Sub DataGridView_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs)
        '何もしない
        e.Cancel = False
    End Sub

    ''' <summary>
    ''' Writes one string per cell, moving right along the row from Cell, and stops at the last
    ''' column: dropping a, b, c on column 3 of a five-column grid fills columns 3 and 4 and
    ''' discards c. Check box cells take only strings that Boolean.TryParse accepts, and combo box
    ''' cells take only a case-sensitive match with one of their string items; other cells get the
    ''' raw string. Values that don't fit leave the cell unchanged.
    ''' </summary>
    Private Sub Paste(ByVal Cell As DataGridViewCell, ByVal PasteStrs As String())

        For PasteStrs_idx As Integer = 0 To PasteStrs.GetUpperBound(0)
            If TypeOf Cell Is DataGridViewCheckBoxCell Then
                Dim tmpBool As Boolean
                If Boolean.TryParse(PasteStrs(PasteStrs_idx), tmpBool) Then
                    Cell.Value = tmpBool
                End If
            ElseIf TypeOf Cell Is DataGridViewComboBoxCell Then
                Dim TmpCell As DataGridViewComboBoxCell
                TmpCell = CType(Cell, DataGridViewComboBoxCell)
                If TmpCell.Items.Count > 0 Then
                    If TypeOf TmpCell.Items(0) Is String Then
                        For Each tmpStr As String In CType(Cell, DataGridViewComboBoxCell).Items
                            If String.Compare(tmpStr, PasteStrs(PasteStrs_idx), False) = 0 Then
                                Cell.Value = tmpStr
                                Exit For
                            End If
                        Next
                    End If
                End If
            Else
                Cell.Value = PasteStrs(PasteStrs_idx)
            End If
            If Cell.ColumnIndex = Cell.DataGridView.ColumnCount - 1 Then
                Exit For
            End If
            Cell = Cell.OwningRow.Cells(Cell.ColumnIndex + 1)
        Next

        '行全体を再評価
        Cell.DataGridView.UpdateRowErrorText(Cell.RowIndex)
        'すべてのセルを再評価？
        For Cell_idx As Integer = 0 To Cell.OwningRow.Cells.Count - 1
            ' Cell now points at the last cell written, which is still in the pasted row, so this
            ' refreshes the error text of every cell in that row.
            Cell.DataGridView.UpdateCellErrorText(Cell_idx, Cell.RowIndex)
        Next

    End Sub

#End Region

#Region "保存関連"

    'CSV保存
    Public Shared Function OutCSV(ByVal dgv As DataGridView, ByVal FileName As String, Optional ByVal OutHeader As Boolean = True) As Boolean
        ' The whole text is built in memory first; each field is the cell value's string form
        ' appended as-is, without quoting, and a Nothing value leaves an empty field. Hidden
        ' columns are skipped in both the header and the rows.
        Dim sb As New System.Text.StringBuilder
        '列ヘッダーの作成
        If OutHeader Then
            Dim fDelimit As Boolean = True
            For Each headerColumn As DataGridViewColumn In dgv.Columns
                If headerColumn.Visible Then
                    If Not fDelimit Then
                        sb.Append(",")
                    End If
                    sb.Append(headerColumn.HeaderText)
                    fDelimit = False
                End If
            Next
            sb.Append(vbCrLf) 'ヘッダーの後に改行を入れる
        End If
        'データグリッドの作成
        For Each tmpRow As DataGridViewRow In dgv.Rows
            ' dgv.Rows includes the new-row placeholder when the grid allows adding rows, so that
            ' row is written too, as empty fields.
            Dim bDelimit As Boolean = True
            For Each tmpCell As DataGridViewCell In tmpRow.Cells
                If tmpCell.Visible Then
                    If Not bDelimit Then
                        sb.Append(",")
                    End If
                    sb.Append(tmpCell.Value)
                    bDelimit = False
                End If
            Next
            sb.Append(vbCrLf)
        Next

        Dim sw As StreamWriter
        Try
            ' Overwrites any existing file; False is returned only when the file cannot be opened,
            ' and errors during writing propagate to the caller.
            sw = New StreamWriter(FileName, False, System.Text.Encoding.GetEncoding("shift_jis"))
        Catch ex As Exception
            Return False
        End Try
        sw.Write(sb.ToString)
        sw.Close()
        sw.Dispose()
        Return True
    End Function

#End Region

End Class
