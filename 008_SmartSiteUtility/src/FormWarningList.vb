' Shows alarm records for a chosen day or date range in a grid, and keeps that grid in step with
' the alarm manager's live events. Records are fetched one day at a time, filtered by per-type
' visibility flags, and held in two collections kept at matching indexes: the sorted WarningList
' and the rows of WarningDataTable. The occur, recovery, recognize, comment-edit and refresh
' events either patch rows in place or rebuild the date combo, which then reloads the grid through
' its selection handler. A derived form supplies the columns through SetupGridView and must call
' InitGridView before Load. Closing the form by the user only hides it.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

Partial Class FormWarningList
    ''' <summary>
    ''' Source of the records and events. The parameterized constructor dereferences it when adding
    ''' handlers, so it cannot be Nothing there.
    ''' </summary>
    Protected AlarmManager As ClassAlarmManager
    ''' <summary>
    ''' Load exits early when this is Nothing. PopupWindow and UpdateAddAlarmData read their popup
    ''' settings from it.
    ''' </summary>
    Protected SystemManager As ClassSystemManager

    Protected Const MIN_FONT_SIZE As Integer = 8
    ''' <summary>
    ''' InitGridView creates the columns. Each row sits at the same index as its partner in
    ''' WarningList, and TableDataToAlarmData depends on that.
    ''' </summary>
    Protected WarningDataTable As New DataTable
    ''' <summary>
    ''' Incremented for each new unrecognized row, decremented when a row becomes recognized, and
    ''' reset to zero on every full reload.
    ''' </summary>
    Private _UnRecognized_Count As Integer = 0
    Private _FontSize As Integer = 9
    ''' <summary>
    ''' One flag per grid column, where 1 means shown. DisplayList walks this array and indexes
    ''' WarningView.Columns with it. InitGridView writes the comment column's entry, so a derived
    ''' form has to size the array to the column count.
    ''' </summary>
    Protected ColumnVisible() As Integer = New Integer() {}
    ''' <summary>
    ''' Prefix of the export file names built in FileExcel and FileCSV.
    ''' </summary>
    Protected FileCSVName As String = ""

#Region "アラームリスト"
    ''' <summary>
    ''' Kept in ascending ClassAlarmData order so BinarySearch can both find existing records and
    ''' give insertion points.
    ''' </summary>
    Protected WarningList As New List(Of ClassRelationData)
    ''' <summary>
    ''' Grid column index of the comment text. -1 means there is no comment column, and every use of
    ''' it checks the range first.
    ''' </summary>
    Protected CommentStringIndex As Integer = -1
    ''' <summary>
    ''' While False, InitGridView hides the comment column, AlarmCommentEdit does nothing, and the
    ''' cell mouse-down and end-edit handlers skip editing.
    ''' </summary>
    Private CommentEnabled As Boolean = False
    Protected Const ALARM_TYPE_INDEX As Integer = 6
    Private Const RECOGNIZED_TIME As Integer = 10
    Private Const RECOVERY_TIME As Integer = 1


    ''' <summary>
    ''' Compared with the Value of type-5 records in UpdateAddAlarmData. Only type-5 records whose
    ''' Value equals it are listed.
    ''' </summary>
    Private WarningListType As Integer
    ''' <summary>
    ''' Named values for the list kind. The constructor itself receives the kind as a plain Integer.
    ''' </summary>
    Protected Enum WarningTypes
        Alarm = 0
        Events = 1
    End Enum
#End Region

#Region "プロパティ"
    ''' <summary>
    ''' The setter drops negative values, so the count can never be pushed below zero.
    ''' </summary>
    Protected Property UnRecognized_Count() As Integer
        Get
            Return _UnRecognized_Count
        End Get
        Private Set(ByVal value As Integer)
            If value >= 0 Then
                _UnRecognized_Count = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Negative sizes are ignored. MIN_FONT_SIZE is not applied by this setter.
    ''' </summary>
    Protected Property FontSize() As Integer
        Get
            Return _FontSize
        End Get
        Set(ByVal value As Integer)
            If value >= 0 Then
                _FontSize = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter refuses a start later than the end picker, which keeps start &lt;= end. Callers
    ''' that move both pickers must therefore choose which one to set first.
    ''' </summary>
    Protected Property DPickerStart() As Date
        Get
            Return ModuleValue.ToYMD(DPicker_Start.Value)
        End Get
        Set(ByVal value As Date)
            If DPicker_End.Value >= value Then
                DPicker_Start.Value = ModuleValue.ToYMD(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Mirror of DPickerStart: an end earlier than the start picker is refused.
    ''' </summary>
    Protected Property DPickerEnd() As Date
        Get
            Return ModuleValue.ToYMD(DPicker_End.Value)
        End Get
        Set(ByVal value As Date)
            If DPicker_Start.Value <= value Then
                DPicker_End.Value = ModuleValue.ToYMD(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the last entry of the manager's date list. With no manager or an empty list, it
    ''' returns today at midnight.
    ''' </summary>
    Private ReadOnly Property EndWarningDate() As Date
        Get
            Dim today As New Date(Now.Year, Now.Month, Now.Day)
            Dim dateList As List(Of Date)
            If AlarmManager Is Nothing Then
                Return today
            Else
                dateList = AlarmManager.GetAlarmDateList()
                If dateList.Count = 0 Then
                    Return today
                Else
                    Return dateList(dateList.Count - 1)
                End If
            End If
        End Get
    End Property
#End Region

#Region "項目の表示非表示"
    ''' <summary>
    ''' One visibility flag per alarm type, used as an index. For example, type 3 reads index 3,
    ''' which is 1, so it is listed; type 8 reads 0, so it is skipped.
    ''' </summary>
    Private _ItemKindVisible() As Integer = {1, 1, 1, 1, 1, 1, 1, 0, 0, 0, 0, 0, 1, 1, 1, 1}
    ''' <summary>
    ''' A type beyond the array counts as visible. For example, type 20 against an upper bound of 15
    ''' returns 1.
    ''' </summary>
    Protected Property ItemKindVisible(ByVal alarmType As Integer) As Integer
        Get
            If _ItemKindVisible.GetUpperBound(0) < alarmType Then
                Return 1
            Else
                Return _ItemKindVisible(alarmType)
            End If
        End Get
        Set(ByVal value As Integer)
            _ItemKindVisible(alarmType) = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the field's own array, so OutCSV and FormFileOut receive the live flags rather than
    ''' a copy.
    ''' </summary>
    Protected ReadOnly Property ItemKindVisible() As Integer()
        Get
            Return _ItemKindVisible
        End Get
    End Property
    ''' <summary>
    ''' Set by InitGridView. Load shows a warning message when a derived form never called it.
    ''' </summary>
    Private CalledInitGridView As Boolean
#End Region

#Region "初期設定"
    ''' <summary>
    ''' Designer constructor. It leaves both managers unset, so Load returns before touching any
    ''' data.
    ''' </summary>
    Sub New()
        AutoScaleModeSetting(Me)
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        DefaultFontSetting(Me)
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

    ''' <summary>
    ''' Widening both pickers to the full DateTimePicker range lets the later
    ''' DPickerStart/DPickerEnd setters accept any alarm date. Every handler attached here has a
    ''' matching RemoveHandler in FormWarningList_Disposed.
    ''' </summary>
    Public Sub New(ByVal Al_Manager As ClassAlarmManager, ByVal SysManager As ClassSystemManager, ByVal WListType As Integer)
        AutoScaleModeSetting(Me)
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        DefaultFontSetting(Me)
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        InitResources()

        AlarmManager = Al_Manager
        SystemManager = SysManager
        WarningListType = WListType

        DPicker_Start.MaxDate = DateTimePicker.MaximumDateTime
        DPicker_Start.MinDate = DateTimePicker.MinimumDateTime
        DPicker_End.MaxDate = DateTimePicker.MaximumDateTime
        DPicker_End.MinDate = DateTimePicker.MinimumDateTime

        AddHandler AlarmManager.AlarmOccur, AddressOf AlarmEventOccur
        AddHandler AlarmManager.AlarmRecovery, AddressOf AlarmEventRecovery
        AddHandler AlarmManager.AlarmRecognized, AddressOf AlarmEventRecognized
        AddHandler AlarmManager.AlarmCommentEdit, AddressOf AlarmCommentEdit
        AddHandler AlarmManager.AlarmRefresh, AddressOf AlarmRefresh

        ' The date-range panel is hidden and the day combo is moved to its left edge so it takes
        ' the panel's place.
        PanelDate.Visible = False
        C_Date.Left = PanelDate.Left

    End Sub

    ''' <summary>
    ''' Detaches the same five manager handlers, plus the VisibleChanged handler added in Shown, so
    ''' the manager no longer calls into a disposed form.
    ''' </summary>
    Private Sub FormWarningList_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Disposed
        RemoveHandler AlarmManager.AlarmOccur, AddressOf AlarmEventOccur
        RemoveHandler AlarmManager.AlarmRecovery, AddressOf AlarmEventRecovery
        RemoveHandler AlarmManager.AlarmRecognized, AddressOf AlarmEventRecognized
        RemoveHandler AlarmManager.AlarmCommentEdit, AddressOf AlarmCommentEdit
        RemoveHandler AlarmManager.AlarmRefresh, AddressOf AlarmRefresh
        RemoveHandler Me.VisibleChanged, AddressOf Form_VisibleChanged
    End Sub

    ''' <summary>
    ''' Starts both pickers on the latest alarm day, loads that range, applies column visibility,
    ''' and then builds the day combo. Date.MaxValue never matches a combo entry, so InitAlarmDate
    ''' falls back to selecting the last day, and that selection reloads the grid through
    ''' C_Date_SelectedIndexChanged.
    ''' </summary>
    Private Sub FormWarningList_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Load
        If (SystemManager Is Nothing) Then
            Exit Sub
        End If
        If (Not CalledInitGridView) Then
            MsgBox(My.Resources.Res_FormWarningList.Res_Message1 + vbCrLf + My.Resources.Res_FormWarningList.Res_Message2)
        End If
        DPickerStart = EndWarningDate
        DPickerEnd = EndWarningDate

        UpdateAllData(DPickerStart, DPickerEnd)
        DisplayList()

        InitAlarmDate(Date.MaxValue)
    End Sub

    ''' <summary>
    ''' VisibleChanged is hooked only after the first Shown, so the initial display does not trigger
    ''' an extra reload. Every later re-show reloads the picker range.
    ''' </summary>
    Private Sub FormWarningList_Shown(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Shown
        AddHandler Me.VisibleChanged, AddressOf Form_VisibleChanged
    End Sub

    ''' <summary>
    ''' Reloads the picker range each time the form becomes visible, so rows that changed while it
    ''' was hidden are picked up.
    ''' </summary>
    Private Sub Form_VisibleChanged(sender As Object, e As EventArgs)

        If Me.Visible Then
            UpdateAllData(DPickerStart, DPickerEnd)
        End If

    End Sub

    ''' <summary>
    ''' SetupGridView fills three parallel arrays. Each index i creates one DataTable column named
    ''' PropertyName(i) and one grid column bound to it, so all three arrays need the same length.
    ''' The final sort is descending on the first column, which AlarmDataToTableData fills with date
    ''' ticks, so the newest records appear first.
    ''' </summary>
    Protected Sub InitGridView()
        CalledInitGridView = True
        Dim ColumnName() As String = Nothing
        Dim PropertyName() As String = Nothing
        Dim ColumnWidth() As Integer = Nothing
        SetupGridView(ColumnName, PropertyName, ColumnWidth)

        For i As Integer = 0 To ColumnName.GetUpperBound(0)
            Dim col As New DataColumn()
            col.ColumnName = PropertyName(i)
            WarningDataTable.Columns.Add(col)

            Dim view As New DataGridViewTextBoxColumn()
            view.Name = ColumnName(i)
            view.DataPropertyName = PropertyName(i)
            view.Width = ColumnWidth(i)
            view.SortMode = DataGridViewColumnSortMode.Automatic
            WarningView.Columns.Add(view)
        Next

        ' The index is range-checked against the grid columns before that column is hidden and its
        ' ColumnVisible flag cleared.
        If Not CommentEnabled AndAlso 0 <= CommentStringIndex AndAlso CommentStringIndex < WarningView.Columns.Count Then
            WarningView.Columns(CommentStringIndex).Visible = False
            ColumnVisible(CommentStringIndex) = 0
        End If

        WarningView.DataSource = WarningDataTable
        WarningView.Sort(WarningView.Columns(ColumnName(0)), System.ComponentModel.ListSortDirection.Descending)
    End Sub

    ''' <summary>
    ''' Override point: an override must assign all three arrays, because InitGridView reads their
    ''' bounds right after this call.
    ''' </summary>
    Protected Overridable Sub SetupGridView(ByRef ColumnName() As String, ByRef PropertyName() As String, ByRef ColumnWidth() As Integer)

    End Sub

#End Region

    ''' <summary>
    ''' A user close is cancelled and turned into a hide, which keeps the event subscriptions alive.
    ''' Other close reasons go through normally.
    ''' </summary>
    Private Sub FormMonitorList_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the combo from the manager's date list. Each date is cut to midnight and labelled
    ''' yyyy-MM-dd using the invariant culture. When Items.IndexOf returns -1 for the probe, the
    ''' last entry is selected, which callers passing Date.MaxValue rely on. With an empty list,
    ''' Count - 1 is also -1, so nothing is selected.
    ''' </summary>
    Private Sub InitAlarmDate(ByVal SelectDate As Date)
        Dim alarmDateList As List(Of Date) = AlarmManager.GetAlarmDateList()
        Dim ListDispDay As New List(Of ClassDispDay)
        For Each item As Date In alarmDateList
            item = New Date(item.Year, item.Month, item.Day)
            Dim dd As New ClassDispDay(item.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture), item)
            ListDispDay.Add(dd)
        Next


        C_Date.DataSource = ListDispDay
        C_Date.DisplayMember = "FormatAlarmDate"
        C_Date.ValueMember = "AlarmDate"

        SelectDate = New Date(SelectDate.Year, SelectDate.Month, SelectDate.Day)
        Dim dispayDay As New ClassDispDay(SelectDate.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture), SelectDate)
        Dim index As Integer = C_Date.Items.IndexOf(dispayDay)
        If index = -1 Then
            index = C_Date.Items.Count - 1
        End If
        C_Date.SelectedIndex = index
    End Sub

    ''' <summary>
    ''' Hook for per-row styling. It receives the grid index of a row that was just added as
    ''' unrecognized, or just became recognized.
    ''' </summary>
    Protected Overridable Sub SetViewRows(ByVal rowIndex As Integer)
    End Sub

    ''' <summary>
    ''' Applies the ColumnVisible flags by position, so column i shows only when flag i is 1.
    ''' </summary>
    Protected Sub DisplayList()
        For i As Integer = 0 To ColumnVisible.GetUpperBound(0)
            WarningView.Columns(i).Visible = (ColumnVisible(i) = 1)
        Next
    End Sub

#Region "グリッドに表示するデータの編集・変換"
    ''' <summary>
    ''' Combo item. The combo binds to FormatAlarmDate and AlarmDate by name, so renaming either
    ''' property breaks the binding.
    ''' </summary>
    Private Class ClassDispDay
        Private m_FormatAlarmDate As String
        Private m_AlarmDate As Date
        Public Sub New(ByVal _FormatAlarmDate As String, ByVal _AlarmDate As Date)
            m_FormatAlarmDate = _FormatAlarmDate
            m_AlarmDate = _AlarmDate
        End Sub
        Public ReadOnly Property FormatAlarmDate() As String
            Get
                Return m_FormatAlarmDate
            End Get
        End Property
        Public ReadOnly Property AlarmDate() As Date
            Get
                Return m_AlarmDate
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Pairs a record with its grid row. Ordering uses only the record, so a probe built with a
    ''' Nothing row still finds the entry through BinarySearch.
    ''' </summary>
    Protected Class ClassRelationData
        Implements IComparable(Of ClassRelationData)
        Private _AlarmData As ClassAlarmData
        Private _TableData As DataRow
        Public Sub New(ByVal ad As ClassAlarmData, ByVal td As DataRow)
            _AlarmData = ad
            _TableData = td
        End Sub

        Public ReadOnly Property AlarmData() As ClassAlarmData
            Get
                Return _AlarmData
            End Get
        End Property

        Public ReadOnly Property TableData() As DataRow
            Get
                Return _TableData
            End Get
        End Property

        Public Function CompareTo(ByVal other As ClassRelationData) As Integer Implements System.IComparable(Of ClassRelationData).CompareTo
            Return AlarmData.CompareTo(other.AlarmData)
        End Function
    End Class

    ''' <summary>
    ''' Builds a detached row whose twelve values are positional, so SetupGridView's columns have to
    ''' line up with them index by index. Type-5 records fill only the date ticks and the recognized
    ''' date. A record without CntData leaves the code and outline cells empty. Ticks are stored as
    ''' Long so the column sorts chronologically.
    ''' </summary>
    Protected Overridable Function AlarmDataToTableData(ByVal ad As ClassAlarmData) As ClassRelationData
        Dim TableData As New ClassRelationData(ad, WarningDataTable.NewRow)
        If ad.AlarmType = 5 Then
            TableData.TableData.ItemArray = New Object() {ad.AlarmDate.Ticks, "", "", "", "", _
                                                          "", "", "", "", "", _
                                                          ad.rpRecognizedDate, ""}
        ElseIf ad.CntData Is Nothing Then
            TableData.TableData.ItemArray = New Object() {ad.AlarmDate.Ticks, ad.rpRecoveryDate, ad.rpID, _
                                                          ad.rpModuleComment, ad.rpAlarmComment, ad.rpInformation, _
                                                          ad.rpAlarmType, "", "", _
                                                          ad.rpDetail, ad.rpRecognizedDate, ad.Comment}
        Else
            TableData.TableData.ItemArray = New Object() {ad.AlarmDate.Ticks, ad.rpRecoveryDate, ad.rpID, _
                                                          ad.rpModuleComment, ad.rpAlarmComment, ad.rpInformation, _
                                                          ad.rpAlarmType, ad.rpCode, ad.rpOutLine, _
                                                          ad.rpDetail, ad.rpRecognizedDate, ad.Comment}
        End If


        Return TableData
    End Function

    ''' <summary>
    ''' Finds the partner record through the row's index in the table. This works only because every
    ''' insert and removal touches the table and WarningList at the same index. A row not in the
    ''' table gives Nothing.
    ''' </summary>
    Protected Function TableDataToAlarmData(ByVal td As DataRow) As ClassRelationData
        Dim ix As Integer = WarningDataTable.Rows.IndexOf(td)
        If ix < 0 Then
            Return Nothing
        End If
        Return WarningList.Item(ix)
    End Function

    ''' <summary>
    ''' Grid order can differ from table order after a column sort, so rows are matched by reference
    ''' through DataBoundItem. The search is linear, and it finds nothing while the grid has no
    ''' DataSource.
    ''' </summary>
    Protected Function TableDataToGridViewRow(ByVal td As DataRow) As DataGridViewRow
        For Each view As DataGridViewRow In WarningView.Rows
            If CType(view.DataBoundItem, DataRowView).Row Is td Then
                Return view
            End If
        Next
        Return Nothing
    End Function

#End Region

#Region "データ更新"
    ''' <summary>
    ''' The grid is detached before both collections are cleared and refilled, and reattached
    ''' afterwards. Because the grid is detached during the refill, TableDataToGridViewRow finds no
    ''' rows and SetViewRows is not called during this bulk load. UpdateAllDataEach runs after
    ''' reattachment.
    ''' </summary>
    Protected Sub UpdateAllData(ByVal sDay As Date, ByVal eDay As Date)

        Dim list As List(Of ClassAlarmData) = SetWarningList(sDay, eDay)
        WarningView.SuspendLayout()

        WarningView.DataSource = Nothing
        WarningDataTable.Rows.Clear()
        WarningList.Clear()

        UnRecognized_Count = 0
        UpdateAddAlarmData(list)

        WarningView.DataSource = WarningDataTable

        If WarningView.Rows.Count > 0 Then
            WarningView.FirstDisplayedScrollingRowIndex = 0
        End If
        UpdateAllDataEach(sDay, eDay)
        WarningView.ResumeLayout()
    End Sub

    Protected Overridable Sub UpdateAllDataEach(ByVal sDay As Date, ByVal eDay As Date)
    End Sub

    ''' <summary>
    ''' Skips records whose type is hidden, and type-5 records for another list kind. A negative
    ''' BinarySearch result is the bitwise complement of the insertion point; for example, -3 gives
    ''' Not -3 = 2, and the item goes to index 2 in both collections. A non-negative result means
    ''' the record is already listed, so duplicates are dropped.
    ''' </summary>
    Protected Overridable Sub UpdateAddAlarmData(ByVal al As List(Of ClassAlarmData))
        WarningView.SuspendLayout()
        For Each item As ClassAlarmData In al
            If (ItemKindVisible(item.AlarmType) <> 1) Then
                Continue For
            End If
            If (item.AlarmType = 5) Then
                If (item.Value <> WarningListType) Then
                    Continue For
                End If
            End If

            Dim tmp As ClassRelationData = AlarmDataToTableData(item)
            Dim ix As Integer = WarningList.BinarySearch(tmp)
            If ix < 0 Then
                WarningList.Insert(Not ix, tmp)
                WarningDataTable.Rows.InsertAt(tmp.TableData, Not ix)

                If tmp.AlarmData.IsUnRecognized() Then
                    UnRecognized_Count += 1

                    Dim gridRow As DataGridViewRow = TableDataToGridViewRow(tmp.TableData)
                    If Not gridRow Is Nothing Then
                        SetViewRows(gridRow.Index)
                    End If
                End If
            End If
        Next

        ' With PopupList set, the view is scrolled back to the top after new records arrive.
        If SystemManager.AlarmSetting.PopupList Then
            If WarningView.Rows.Count > 0 Then
                WarningView.FirstDisplayedScrollingRowIndex = 0
            End If
        End If
        WarningView.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Turns the stored tick count into date text for display only. The cell value stays a Long, so
    ''' sorting stays chronological.
    ''' </summary>
    Private Sub WarningView_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles WarningView.CellFormatting
        If WarningView.Columns(e.ColumnIndex).DataPropertyName Is "pnAlarmDate" AndAlso IsNumeric(e.Value) Then
            Dim d As New Date(CLng(e.Value))
            e.Value = d.ToString(getDateFormat(False, True, True, False, "-", False) & " HH:mm:ss")
        End If
    End Sub

    ''' <summary>
    ''' A single click on an unrecognized row asks the manager to recognize it. The row itself is
    ''' updated later, when the manager raises AlarmRecognized.
    ''' </summary>
    Private Sub AlarmView_CellMouseClick(sender As Object, _
                                         e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles WarningView.CellMouseClick
        If 0 <= e.RowIndex AndAlso e.RowIndex <= WarningDataTable.Rows.Count - 1 Then
            Dim td As DataRow = CType(WarningView.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
            Dim tmp As ClassRelationData = TableDataToAlarmData(td)
            If tmp IsNot Nothing Then
                Dim alarmData As ClassAlarmData = tmp.AlarmData
                If alarmData.IsUnRecognized Then
                    AlarmManager.AlarmRecognize(alarmData)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A double click passes the row's record to the manager's wave viewer.
    ''' </summary>
    Protected Overridable Sub AlarmView_CellMouseDoubleClick(sender As Object, _
                                                  e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles WarningView.CellMouseDoubleClick
        If 0 <= e.RowIndex AndAlso e.RowIndex <= WarningDataTable.Rows.Count - 1 Then
            Dim td As DataRow = CType(WarningView.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
            Dim tmp As ClassRelationData = TableDataToAlarmData(td)
            If tmp IsNot Nothing Then
                AlarmManager.OpenWaveViewer(tmp.AlarmData, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Steps one day of ticks from start to end inclusive. For example, 1st 00:00 to 3rd 00:00
    ''' gives three GetAlarmList calls. A start after the end, or no manager, returns an empty list.
    ''' </summary>
    Private Function SetWarningList(ByVal startDate As Date, ByVal endDate As Date) As List(Of ClassAlarmData)
        Dim Alarmlist As New List(Of ClassAlarmData)

        If Me.AlarmManager Is Nothing Then
            Return Alarmlist
        End If

        Dim start As Long = startDate.Ticks
        Dim finish As Long = endDate.Ticks
        Dim dayTicks As Long = TimeSpan.FromDays(1).Ticks
        For ticks As Long = start To finish Step dayTicks
            Dim d As Date = Date.FromBinary(ticks)
            Alarmlist.AddRange(AlarmManager.GetAlarmList(d))
        Next

        Return Alarmlist
    End Function
#End Region

    ''' <summary>
    ''' The picker setters refuse to cross each other, so the order of the two assignments matters.
    ''' With pickers on the 5th and the 7th selected, the end moves first; with the 3rd selected,
    ''' the start moves first. Then only that single day is loaded.
    ''' </summary>
    Private Sub C_Date_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_Date.SelectedIndexChanged

        If Me.C_Date.SelectedItem Is Nothing Then
            Exit Sub
        End If
        If Me.C_Date.SelectedItem Is Nothing Then
            Exit Sub
        End If
        Dim alarmDate As Date = CType(Me.C_Date.SelectedItem, ClassDispDay).AlarmDate

        If (DPickerEnd.Ticks < alarmDate.Ticks) Then
            DPickerEnd = alarmDate
            DPickerStart = alarmDate
        Else
            DPickerStart = alarmDate
            DPickerEnd = alarmDate
        End If

        UpdateAllData(alarmDate, alarmDate)

    End Sub

#Region "アラームイベント処理"
    ''' <summary>
    ''' Nothing happens unless at least one record in the batch has a visible type. The day of the
    ''' batch's last record decides the path. If it differs from the selected day, the combo is
    ''' rebuilt toward it, and a new selection reloads the grid; otherwise the batch is merged into
    ''' the current rows.
    ''' </summary>
    Private Sub AlarmEventOccur(ByVal sender As ClassAlarmManager, ByVal al() As ClassAlarmData)

        Dim isAddWarningData As Boolean = False
        For Each alarmData As ClassAlarmData In al
            If (ItemKindVisible(alarmData.AlarmType) = 1) Then
                isAddWarningData = True
                Dim itemDate As Date = alarmData.AlarmDate
                Exit For
            End If
        Next

        If isAddWarningData Then
            Dim AlarmDate As Date = al(al.GetUpperBound(0)).AlarmDate
            Dim day As New Date(AlarmDate.Year, AlarmDate.Month, AlarmDate.Day)
            If Me.C_Date.SelectedItem Is Nothing OrElse CType(Me.C_Date.SelectedItem, ClassDispDay).AlarmDate <> day Then
                InitAlarmDate(AlarmDate)
            Else
                UpdateAddAlarmData(New List(Of ClassAlarmData)(al))
            End If
            If isAddWarningData Then
                PopupWindow()
                AlarmEventOccur()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hook for derived forms, called after PopupWindow whenever visible records occur.
    ''' </summary>
    Protected Overridable Sub AlarmEventOccur()
        '未認識アラーム数表示処理
    End Sub

    '情報ウィンドウをポップアップさせる
    Protected Overridable Sub PopupWindow()
        ' Runs only when alarm popups are enabled and the main form is visible. DoEvents lets a
        ' minimized main form finish restoring. If the form's rectangle sticks out of the working
        ' area, the union differs and the form is centred; for example, an 800x600 form on a
        ' 1920x1040 area goes to (560,220).
        If SystemManager.IsAlarmPopup AndAlso SystemManager.GetMainForm.Visible Then
            If SystemManager.GetMainForm.WindowState = FormWindowState.Minimized Then
                SystemManager.GetMainForm.WindowState = FormWindowState.Normal
                Application.DoEvents()
            End If

            Dim workingArea As Rectangle = Screen.GetWorkingArea(Me)
            Dim formRect As New Rectangle(Location, Size)
            Dim overRect As Rectangle = Rectangle.Union(workingArea, formRect)
            If Not workingArea.Equals(overRect) Then
                Location = New Point(workingArea.X + (workingArea.Width - Me.Width) \ 2, _
                                     workingArea.Y + (workingArea.Height - Me.Height) \ 2)
            End If
            If (Not Me.Visible) AndAlso WarningView.Rows.Count > 0 Then
                WarningView.FirstDisplayedScrollingRowIndex = 0
            End If
            Me.Visible = True
            Me.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Updates the recovery cell of each listed record in place through the bound row. Records not
    ''' in the current list are ignored.
    ''' </summary>
    Private Sub AlarmEventRecovery(ByVal sender As ClassAlarmManager, ByVal Alarm() As ClassAlarmData)
        If WarningDataTable.Rows.Count = 0 Then
            Exit Sub
        End If

        For Each alarmData As ClassAlarmData In Alarm
            Dim ix As Integer = WarningList.BinarySearch(New ClassRelationData(alarmData, Nothing))

            If ix >= 0 Then
                WarningList.Item(ix).TableData.Item("pnRecoveryDate") = alarmData.rpRecoveryDate
            End If
        Next
    End Sub

    ''' <summary>
    ''' Forwards to the overridable AlarmRecognized, so derived forms can change what recognition
    ''' does.
    ''' </summary>
    Private Sub AlarmEventRecognized(ByVal sender As ClassAlarmManager, ByVal Alarm() As ClassAlarmData)
        AlarmRecognized(Alarm)
    End Sub

    ''' <summary>
    ''' Copies edited comments into the matching rows, and only while comments are enabled.
    ''' </summary>
    Private Sub AlarmCommentEdit(ByVal sender As ClassAlarmManager, ByVal Alarm() As ClassAlarmData)
        If Not CommentEnabled Then
            Exit Sub
        End If
        For Each alarmData As ClassAlarmData In Alarm
            Dim ix As Integer = WarningList.BinarySearch(New ClassRelationData(alarmData, Nothing))
            If ix >= 0 Then
                WarningList.Item(ix).TableData.Item("pnComment") = alarmData.rpComment
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only rows whose recognized cell is still empty are updated. The count drops only when the
    ''' record now reports itself as recognized, and the &gt; 0 check stops it from going negative.
    ''' </summary>
    Protected Overridable Sub AlarmRecognized(ByVal Alarm() As ClassAlarmData)
        If WarningDataTable.Rows.Count = 0 Then
            Exit Sub
        End If

        For Each alarmData As ClassAlarmData In Alarm
            Dim ix As Integer = WarningList.BinarySearch(New ClassRelationData(alarmData, Nothing))
            If ix >= 0 Then
                Dim td As DataRow = WarningList(ix).TableData
                Dim view As DataGridViewRow = TableDataToGridViewRow(td)

                If (td.Item("pnRecognizedDate") Is "") Then
                    td.Item("pnRecognizedDate") = alarmData.rpRecognizedDate

                    If Not alarmData.IsUnRecognized() Then
                        If Not view Is Nothing Then
                            SetViewRows(view.Index)
                        End If
                        If UnRecognized_Count > 0 Then
                            UnRecognized_Count -= 1
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' When records were added, or nothing is selected, Date.MaxValue makes the combo fall back to
    ''' its last day. Otherwise the current day is kept. The popup appears only on additions.
    ''' </summary>
    Protected Overridable Sub AlarmRefresh(ByVal sender As ClassAlarmManager, ByVal fAddAlarm As Boolean)
        Dim alarmDate As Date
        If fAddAlarm OrElse Me.C_Date.SelectedIndex = -1 Then
            alarmDate = Date.MaxValue
        Else
            alarmDate = CType(Me.C_Date.SelectedItem, ClassDispDay).AlarmDate
        End If
        InitAlarmDate(alarmDate)
        If fAddAlarm Then
            PopupWindow()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' A left click in the comment column of a row that is not type 5 makes that single cell
    ''' editable. WarningView_CellEndEdit then sends the result to the manager.
    ''' </summary>
    Protected Overridable Sub DataList_CellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles WarningView.CellMouseDown
        If 0 <= e.RowIndex AndAlso e.RowIndex < WarningDataTable.Rows.Count AndAlso CommentEnabled Then
            If e.ColumnIndex = CommentStringIndex Then
                Dim td As DataRow = CType(WarningView.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
                Dim tmp As ClassRelationData = TableDataToAlarmData(td)
                If tmp IsNot Nothing Then
                    If e.Button = Windows.Forms.MouseButtons.Left Then
                        If tmp.AlarmData.AlarmType <> 5 Then 'Event Is False!
                            WarningView(e.ColumnIndex, e.RowIndex).ReadOnly = False
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the edited cell text in the record's Comment and passes the record to the manager's
    ''' CommentEdit.
    ''' </summary>
    Private Sub WarningView_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles WarningView.CellEndEdit
        If 0 <= e.RowIndex AndAlso e.RowIndex < WarningDataTable.Rows.Count AndAlso CommentEnabled Then
            Dim td As DataRow = CType(WarningView.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
            Dim tmp As ClassRelationData = TableDataToAlarmData(td)
            If tmp IsNot Nothing Then
                tmp.AlarmData.Comment = CStr(WarningView.Item(e.ColumnIndex, e.RowIndex).Value)
                AlarmManager.CommentEdit(tmp.AlarmData, False)
            End If
        End If
    End Sub

    Protected Sub AddRowComment(ByVal RowData As DataGridViewRow)
    End Sub

    ''' <summary>
    ''' After the manager removes the comment, the row is removed from both collections, which keeps
    ''' their indexes paired.
    ''' </summary>
    Protected Sub RemoveRowComment(ByVal RowData As DataGridViewRow)
        Dim td As DataRow = CType(RowData.DataBoundItem, DataRowView).Row
        Dim tmp As ClassRelationData = TableDataToAlarmData(td)
        If tmp IsNot Nothing Then
            AlarmManager.RemoveComment(tmp.AlarmData)

            WarningDataTable.Rows.Remove(tmp.TableData)
            WarningList.Remove(tmp)
        End If
    End Sub

    Protected Sub EditRowComment(ByVal data As ClassRelationData, ByVal IsNew As Boolean)

    End Sub

    ''' <summary>
    ''' For type-5 rows, paints an AliceBlue band as wide as the visible columns (for example,
    ''' widths 100, 150 and 200 give 450) and draws the record's Comment across it. The text is
    ''' shifted by the horizontal scroll offset. The clip is reset in Finally so later rows paint
    ''' normally.
    ''' </summary>
    Private Sub WarningView_RowPostPaint(sender As Object, e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles WarningView.RowPostPaint
        Dim td As DataRow = CType(WarningView.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
        Dim tmp As ClassRelationData = TableDataToAlarmData(td)
        If tmp IsNot Nothing AndAlso tmp.AlarmData.AlarmType = 5 Then
            WarningView.SuspendLayout()
            Dim brush_Comment As New SolidBrush(e.InheritedRowStyle.ForeColor)
            Try

                Dim s As String = tmp.AlarmData.Comment
                Dim w As Integer = 0
                For i As Integer = 0 To WarningView.Columns.Count - 1
                    If WarningView.Columns(i).Visible Then
                        w += WarningView.Columns(i).Width
                    End If
                Next
                Dim bounds As New Rectangle(e.RowBounds.X, e.RowBounds.Y, w, e.RowBounds.Height - 1)
                e.Graphics.SetClip(bounds)
                e.Graphics.FillRectangle(Brushes.AliceBlue, bounds)


                Dim newBounds As New Rectangle(bounds.X - WarningView.HorizontalScrollingOffset, bounds.Y, w, bounds.Height - 3)
                e.Graphics.SetClip(newBounds)
                e.Graphics.DrawString(s, e.InheritedRowStyle.Font, brush_Comment, newBounds)


            Finally
                brush_Comment.Dispose()
                e.Graphics.ResetClip()
            End Try
            WarningView.ResumeLayout()
        End If
    End Sub

    ''' <summary>
    ''' The file name is FileCSVName plus the selected day. If it already exists, suffixes _1 to
    ''' _100 are tried; when all exist, the loop leaves i at 101 and _101 is used. After
    ''' confirmation, that one day is exported with the visibility flags and opened through
    ''' ShellExecute, where a return value of 32 or less counts as failure.
    ''' </summary>
    Protected Sub FileExcel(ByVal sender As System.Object, ByVal e As System.EventArgs)    'Excel出力

        Dim sDirName As String = Brilavel.SmartSite.Lib.ModuleSystem.DataTempPath

        Try
            IO.Directory.CreateDirectory(sDirName)
        Catch ex As Exception
            MsgBox(My.Resources.Res_FormWarningList.Res_FolderError, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try

        If Me.C_Date.SelectedItem Is Nothing Then
            Exit Sub
        End If

        Dim strFILE As String = IO.Path.Combine(sDirName, FileCSVName)
        strFILE &= Brilavel.SmartSite.Lib.ModuleString.getCEDateString(CType(Me.C_Date.SelectedItem, ClassDispDay).AlarmDate, False, True, True, False, "") '日付
        If IO.File.Exists(strFILE & ".csv") = False Then 'ファイル名決定
            strFILE &= ".csv"
        Else
            Dim i As Integer
            For i = 1 To 100
                If IO.File.Exists(strFILE & i.ToString("_0") & ".csv") = False Then
                    Exit For
                End If
            Next
            strFILE &= i.ToString("_0") & ".csv"
        End If

        If MsgBox(String.Format(My.Resources.Res_FormWarningList.Res_FileExceConfirm1, strFILE) & vbCrLf & _
        My.Resources.Res_FormWarningList.Res_FileExceConfirm2, MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.Yes Then           'CSV出力の実行
            Dim errorMsg As String = Nothing
            Dim Day As Date = CType(Me.C_Date.SelectedItem, ClassDispDay).AlarmDate
            If Not (AlarmManager.OutCSV(strFILE, Day, Day, True, Me.ItemKindVisible, errorMsg)) Then
                MsgBox(errorMsg)
                Exit Sub
            Else
                Try
                    If DLLDeclare.ShellExecute(Me.Handle.ToInt32, "OPEN", strFILE, Nothing, Nothing, 1) <= 32 Then '＜出力したファイルの表示
                        Throw New Exception()
                    End If
                Catch ex As Exception
                    MsgBox(String.Format(My.Resources.Res_FormWarningList.Res_FileExceError1, strFILE) & vbCrLf & _
                    My.Resources.Res_FormWarningList.Res_FileExceError2, MsgBoxStyle.Information)
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates the data folder, then opens FormFileOut with a default path of FileCSVName plus
    ''' Data.csv and the live visibility flags. The dialog is disposed once it closes.
    ''' </summary>
    Protected Sub FileCSV(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '共通出力機能呼び出し

        Dim strCSVPath As String = Brilavel.SmartSite.Lib.ModuleSystem.DataPath

        Try
            IO.Directory.CreateDirectory(strCSVPath)
        Catch ex As Exception
            MsgBox(My.Resources.Res_FormWarningList.Res_FolderError, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try

        Dim form As New FormFileOut(AlarmManager, IO.Path.Combine(strCSVPath, FileCSVName & "Data.csv"), ItemKindVisible)
        form.ShowDialog()
        form.Dispose()
    End Sub
#Region "リソース初期化"

    ''' <summary>
    ''' Called from the constructor before the managers are assigned. The pickers get their format
    ''' from getDateFormat, and the label text comes from resources.
    ''' </summary>
    Private Sub InitResources()
        Me.DPicker_Start.CustomFormat = getDateFormat(True, True, True, False, "-", False)
        DPicker_End.CustomFormat = getDateFormat(True, True, True, False, "-", False)

        Lab_Date.Text = My.Resources.Res_FormWarningList.Res_date
    End Sub

    ''' <summary>
    ''' Override point for selection changes. The base form does nothing here.
    ''' </summary>
    Protected Overridable Sub WarningView_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WarningView.SelectionChanged

    End Sub

#End Region

End Class
