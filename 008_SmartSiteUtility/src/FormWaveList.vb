' Shows alarms of type TRIGGER in a sorted grid and opens the wave data behind them in an external
' viewer, driven through a ClassControlSSSWv controller. A single wave file is read into memory
' and handed over through a named file map, while several files are passed by name; OpenMode
' records which way the viewer was last started so it can be recreated when the mode switches. The
' bulk trigger button shows a wait form, disables the controls and starts a worker thread that
' visits every comm module and its 2321 measurement modules. The result comes back to the UI
' thread through ExecMainThread and a private event. Its handler closes the wait form, reports the
' outcome and restores the controls saved in EnabledBackup.
Imports System.IO
Imports System.Threading

Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibForm

''' <summary>
''' This alarm list is limited to TRIGGER alarms; it opens their waves in SSWv and sends a
''' soft trigger to every 2321 unit.
''' </summary>
Friend Class FormWaveList
    Inherits SmartSiteUtility.FormWarningList


    ''' <summary>
    ''' Taken from SystemManager in the constructor, which also subscribes to
    ''' RecordStartStopCompleted; FormWaveList_Disposed unsubscribes, so this reference is still
    ''' needed at dispose time.
    ''' </summary>
    Private RecordManager As ClassRecordManager

    ''' <summary>
    ''' Viewer controller, created in the constructor, replaced by DispWave whenever OpenMode
    ''' switches between single and many, and disposed in FormWaveList_Disposed.
    ''' </summary>
    Private SSWv As ClassControlSSSWv

    Private Const RECOGNIZED_TIME As Integer = 7
    Private Const RECOVERY_TIME As Integer = 1

    ''' <summary>
    ''' Holds the bytes of the wave currently shown in single mode; Nothing until the first single
    ''' DispWave, after which each single open closes it and builds a new one.
    ''' </summary>
    Private FileMap As Class2321FileMap

    ''' <summary>
    ''' ローカルFileMap名
    ''' </summary>
    Private Const LOCAL_FILE_MAP_NAME As String = "SS_WV_MAP_2"

    ''' <summary>
    ''' These four arrays run in parallel: index n of ColumnPropertyName, ColumnName, ColumnWidth
    ''' and InitColumnVisible describes the same column, and the order must match the ItemArray
    ''' built in AlarmDataToTableData; the comment column sits at index 8.
    ''' </summary>
    Private ColumnPropertyName() As String = {"pnAlarmDate", "pnRecoveryDate", "pnID", "pnMComment", "pnMeasComment", "pnInformationNoHeader", "pnAlarmType", "pnRecognizedDate", "pnComment"}
    Private ColumnName() As String = {My.Resources.FormWaveList_Res.Res_AlarmDate, My.Resources.FormWaveList_Res.Res_RecoveryDate, Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_ID, Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_MComment, Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_MeasItem, My.Resources.FormWaveList_Res.Res_InformationNoHeader, My.Resources.FormWaveList_Res.Res_AlarmType, My.Resources.FormWaveList_Res.Res_RecognizedDate, My.Resources.FormWaveList_Res.Res_Comment}
    Private ColumnWidth() As Integer = {80, 80, 52, 208, 208, 100, 80, 80, 100}
    ''' <summary>
    ''' Copied into the base class's ColumnVisible in the constructor.
    ''' </summary>
    Private InitColumnVisible() As Integer = {1, 2, 2, 1, 1, 1, 2, 2, 1}

    ''' <summary>
    ''' Exists only from FormWaitOpen until FormWaitClose, that is, while a soft trigger is in
    ''' progress.
    ''' </summary>
    Private frmWait As FormWait
    ''' <summary>
    ''' Records the right-clicked row so MenuModuleSetting_Click, which runs later from the context
    ''' menu, acts on that row; it is updated only on the single-row context menu path.
    ''' </summary>
    Private MouseDownRowIndex As Integer

    ''' <summary>
    ''' Filled by ControlEnabled when btnTrigger_Click disables the form, then passed back to
    ''' restore the same states; each trigger run overwrites it.
    ''' </summary>
    Private EnabledBackup() As Boolean

    ''' <summary>
    ''' Carries the soft trigger result onto the UI thread; SendSoftTrigger attaches the handler and
    ''' the handler detaches itself, so each click gets one report.
    ''' </summary>
    Private Event SendSoftTriggerCompleted(ByVal CommStatus As Integer)
    ''' <summary>
    ''' fSendTrig and fOldVersion are reset at the start of FuncSendSoftTrigger on the worker thread
    ''' and read by EventSendSoftTriggerCompeletd after it completes, so they describe only the
    ''' latest run.
    ''' </summary>
    Private fSendTrig As Boolean = False
    Private fOldVersion As Boolean = False
    ''' <summary>
    ''' Version text from the last module that failed the firmware check; it is inserted into the
    ''' warning message.
    ''' </summary>
    Private str2321FirmwareVersionForSoftTrigger As String

    ''' <summary>
    ''' Records how the viewer was last launched: from one file map (OpenSingle) or from a list of
    ''' file names (OpenMany); NotOpen until the first DispWave.
    ''' </summary>
    Private Enum EnumOpenMode As Short
        NotOpen = 0
        OpenSingle
        OpenMany
    End Enum
    Private OpenMode As EnumOpenMode = EnumOpenMode.NotOpen
    ''' <summary>
    ''' Caps how many selected rows enable btnOpen and Menu_Wave, and bounds the many-file branch of
    ''' btnOpen_Click.
    ''' </summary>
    Private MAX_OPEN_WAVE_FILE As Integer = 8

    ''' <summary>
    ''' The 0 passed to the base constructor is forwarded unchanged; the scale mode is set before
    ''' InitializeComponent builds the controls, and the default font is applied afterwards.
    ''' </summary>
    Public Sub New(ByVal Al_Manager As ClassAlarmManager, ByVal SysManager As ClassSystemManager)
        MyBase.New(Al_Manager, SysManager, 0)

        AutoScaleModeSetting(Me)
        InitializeComponent()
        DefaultFontSetting(Me)

        InitResources()

        Dim i As Integer
        ' Each entry of ItemKindVisible is set through the default indexer Me(i); only index 1
        ' becomes VisibleAuto and every other entry is VisibleSet.
        For i = 0 To ItemKindVisible.GetUpperBound(0)
            If i = 1 Then
                Me(i) = ColumnVisibleType.VisibleAuto
            Else
                Me(i) = ColumnVisibleType.VisibleSet
            End If
        Next
        ' Without the matching RemoveHandler in FormWaveList_Disposed, the record manager would
        ' keep this form reachable and keep calling into it after it is disposed.
        Me.RecordManager = SystemManager.GetRecordManager
        AddHandler RecordManager.RecordStartStopCompleted, AddressOf RecordStartStopCompleted

        Me.ColumnVisible = Me.InitColumnVisible

        Me.InitGridView()

        ' Only the controller is created here; no viewer is launched until DispWave runs.
        Me.SSWv = New ClassControlSSSWv(Application.StartupPath)

        ' Stretches the grid to the full client width and to the height left below its top edge.
        Dim d As DataGridView = Me.WarningView
        d.Width = Me.ClientRectangle.Width
        d.Height = Me.ClientRectangle.Height - d.Top
        d = Nothing
    End Sub

    Private Sub FormWaveList_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' 波形選択を▲×で閉じたときの終了処理追加
        RemoveHandler RecordManager.RecordStartStopCompleted, AddressOf RecordStartStopCompleted

        ' Runs when the form is closed with the window's close box, so any viewer control state is
        ' released together with the form.
        SSWv.Dispose()
        SSWv = Nothing

        ' FileMap stays Nothing if no single wave was ever opened, so it is disposed only when
        ' present.
        If FileMap IsNot Nothing Then
            FileMap.Dispose()
            FileMap = Nothing
        End If
    End Sub

    Private Sub FormWaveList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Menu items are indexed by FontSize - MIN_FONT_SIZE, so FontSize must lie within the five
        ' listed sizes or this index is out of range.
        Me.MenuDispSize.MenuItems(FontSize - MIN_FONT_SIZE).Checked = True
        ' The label is kept one point smaller than the list, the same rule Item_Click applies.
        Me.Label1.Font = New Font(Me.Label1.Font.Name, FontSize - 1)
        ' The trigger button is usable only while recording; RecordStartStopCompleted recomputes
        ' this whenever recording starts or stops.
        Me.btnTrigger.Enabled = IIf(SystemManager.IsRecording, True, False)

        ' The menu check marks start from the stored wave settings, and MenuWaveAuto_Click and
        ' MenuWaveTopMost_Click write the changes back.
        With SystemManager.WaveSetting
            Me.MenuWaveAuto.Checked = .DispAuto
            Me.MenuWaveTopMost.Checked = .TopMost
        End With
    End Sub


#Region " ビューに関する処理 "
    ''' <summary>
    ''' ビューに関する初期化を行っています。
    ''' </summary>
    ''' <param name="Name">列名(ヘッダーに表示されるテキスト)を格納している配列を指定</param>
    ''' <param name="PropertyName">Listをソートする際に使用するプロパティ名を格納している配列を指定</param>
    ''' <param name="Width">列の幅を格納している配列を指定</param>
    ''' <remarks></remarks>
    Protected Overrides Sub SetupGridView(ByRef Name() As String, ByRef PropertyName() As String, ByRef Width() As Integer)
        ' Index 8 is pnComment, the last entry of the column arrays; the ByRef parameters hand
        ' this form's arrays back to the caller.
        Me.CommentStringIndex = 8
        Me.WarningView.AutoGenerateColumns = False
        Me.WarningView.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.YellowGreen
        ' Multi-row, full-row selection lets the user pick several alarms for btnOpen_Click, up to
        ' MAX_OPEN_WAVE_FILE of them.
        Me.WarningView.MultiSelect = True
        Me.WarningView.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Name = Me.ColumnName
        PropertyName = Me.ColumnPropertyName
        Width = Me.ColumnWidth
    End Sub
#End Region


#Region " 一覧の表示更新に関する処理 "
    ''' <summary>
    ''' alarmdataからgridview表示用tabledataに変換する処理
    ''' </summary>
    ''' <param name="ad"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function AlarmDataToTableData(ByVal ad As ClassAlarmData) As ClassRelationData
        ' Pairs the alarm with a new row of WarningDataTable; the row is not added to the table
        ' here, because UpdateAddAlarmData inserts it at its sorted position.
        Dim c As New ClassRelationData(ad, Me.WarningDataTable.NewRow)

        ' The alarm date goes in as its Ticks count, a Long, and the values follow the order of
        ' ColumnPropertyName.
        c.TableData.ItemArray = New Object() {ad.AlarmDate.Ticks, ad.rpRecoveryDate, ad.rpID, ad.rpModuleComment, ad.rpAlarmComment, ad.rpInformationNoHeader, ad.rpAlarmType, ad.rpRecognizedDate, ad.Comment}

        Return c
    End Function

    ''' <summary>
    ''' 新たに発生したアラームをlistに追加する処理
    ''' </summary>
    ''' <param name="al"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub UpdateAddAlarmData(ByVal al As List(Of ClassAlarmData))
        ' Layout is suspended for the whole batch so the grid redraws once, after ResumeLayout.
        Me.WarningView.SuspendLayout()
        For Each ad As ClassAlarmData In al
            ' This form lists only alarms of type TRIGGER; all other alarms are ignored.
            If ad.AlarmType = ClassAlarmData.AlarmTypeItem.TRIGGER Then
                Dim r As ClassRelationData = AlarmDataToTableData(ad)
                ' WarningList is kept sorted, and BinarySearch returns the bitwise complement of
                ' the insertion point when no equal item exists; for example, -3 gives Not -3 = 2,
                ' so the list and the table both insert at index 2. A result of 0 or more means an
                ' equal alarm is already listed, and the duplicate is dropped.
                Dim i As Integer = Me.WarningList.BinarySearch(r)
                If i < 0 Then
                    Me.WarningList.Insert(Not i, r)
                    ' uiの描画用データ追加
                    Me.WarningDataTable.Rows.InsertAt(r.TableData, Not i)

                    ' Only new unrecognized alarms are restyled; TableDataToGridViewRow can return
                    ' Nothing, and then no row is touched.
                    If r.AlarmData.IsUnRecognized Then
                        Dim rw = TableDataToGridViewRow(r.TableData)
                        If rw IsNot Nothing Then
                            SetViewRows(rw.Index)
                        End If
                    End If
                End If
            End If
        Next
        Me.WarningView.ResumeLayout()
    End Sub

    ''' <summary>
    ''' The cell is found by the column name taken from the same resource as the header; a row whose
    ''' recognized date is the empty string is painted yellow even when selected, so an unrecognized
    ''' alarm stays marked, and any other row gets white with the YellowGreen selection color set in
    ''' SetupGridView.
    ''' </summary>
    Protected Overloads Overrides Sub SetViewRows(ByVal rowIndex As Integer)
        Dim v As DataGridViewRow

        v = Me.WarningView.Rows(rowIndex)
        If Me.WarningView.Rows(rowIndex).Cells(My.Resources.FormWaveList_Res.Res_RecognizedDate).Value Is "" Then
            v.DefaultCellStyle.BackColor = Color.Yellow
            v.DefaultCellStyle.SelectionBackColor = Color.Yellow
        Else
            v.DefaultCellStyle.BackColor = Color.White
            v.DefaultCellStyle.SelectionBackColor = Color.YellowGreen
        End If
        v = Nothing
    End Sub

    ''' <summary>
    ''' The date range is not used; every grid row is restyled.
    ''' </summary>
    Protected Overrides Sub UpdateAllDataEach(ByVal sDay As Date, ByVal eDay As Date)
        For Each vr As DataGridViewRow In Me.WarningView.Rows
            SetViewRows(vr.Index)
        Next
    End Sub
#End Region

#Region " データのやりとりに関する処理 "
    ''' <summary>
    ''' グリッドビューのrowがdoubleclickされた時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub AlarmView_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        ' Rejects the header row (index -1) and any index beyond the table.
        If e.RowIndex >= 0 AndAlso e.RowIndex <= Me.WarningDataTable.Rows.Count - 1 Then
            Dim r As DataRow = CType(Me.WarningView.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
            Dim c As ClassRelationData = TableDataToAlarmData(r)
            If c IsNot Nothing Then
                ' The alarm is recognized before its wave is shown.
                If c.AlarmData.IsUnRecognized Then
                    Me.AlarmManager.AlarmRecognize(c.AlarmData)
                End If
                Me.DispWave(c.AlarmData)
            End If
        End If
    End Sub

    ''' <summary>
    ''' 選択されている行が変わったときに呼ばれる処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub WarningView_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' For example, 9 selected rows, or none, disable both btnOpen and Menu_Wave.
        Dim i As Integer = Me.WarningView.SelectedRows.Count
        Dim fEnable = ((1 <= i) AndAlso (i <= MAX_OPEN_WAVE_FILE))

        Me.btnOpen.Enabled = fEnable
        Me.Menu_Wave.Enabled = fEnable
    End Sub
#End Region

#Region " フォームの表示に関する処理 "
    ''' <summary>
    ''' フォームをポップアップする
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub PopupWindow()
        ' A hidden form is never popped up.
        If Me.Visible = False Then Return

        ' The main form is restored and DoEvents lets that state change go through before this
        ' form is positioned.
        If SystemManager.GetMainForm.WindowState = FormWindowState.Minimized Then
            SystemManager.GetMainForm.WindowState = FormWindowState.Normal
            Application.DoEvents()
        End If

        ' The union of the working area and the form's bounds equals the working area only when
        ' the form lies wholly inside it; for example, with a 1920x1040 area and an 800x600 form
        ' at x = 1500, the union is wider, so the form moves to ((1920-800)\2, (1040-600)\2) =
        ' (560, 220).
        Dim mW As Rectangle = Screen.GetWorkingArea(Me)
        Dim mF As New Rectangle(Me.Location, Me.Size)
        Dim r As Rectangle = Rectangle.Union(mW, mF)
        If Not mW.Equals(r) Then
            Me.Location = New Point(mW.X + (mW.Width - Me.Width) \ 2, mW.Y + (mW.Height - Me.Height) \ 2)
        End If

        Me.Visible = True
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' 波形を表示する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PopupWaveWindow()
        ' Runs only when automatic display is on and the table has rows.
        If SystemManager.WaveSetting.DispAuto = False OrElse Me.WarningDataTable.Rows.Count = 0 Then Return

        ' Keeps its value between calls: a clone of the alarm last shown automatically, so
        ' repeated refreshes do not reopen the same wave.
        Static lastAlarm As ClassAlarmData

        ' The last row of WarningDataTable in its sorted order is the candidate.
        Dim rd = TableDataToAlarmData(Me.WarningDataTable.Rows(Me.WarningDataTable.Rows.Count - 1))
        ' CompareTo returning 0 means the same alarm as last time, so nothing is reopened.
        If lastAlarm Is Nothing OrElse lastAlarm.CompareTo(rd.AlarmData) <> 0 Then
            lastAlarm = rd.AlarmData.Clone
            Me.DispWave(lastAlarm)
        End If
    End Sub
#End Region

#Region " データ列の表示に関する処理 "
    ''' <summary>
    ''' データ記録開始停止完了アラームハンドラー
    ''' </summary>
    Private Sub RecordStartStopCompleted(ByVal sender As ClassRecordManager, ByVal fResult As Boolean)
        ' Recomputes the trigger button's state after each recording start or stop.
        Me.btnTrigger.Enabled = IIf(SystemManager.IsRecording, True, False)
    End Sub

    ''' <summary>
    ''' アラームが発生したときに呼ばれる処理
    ''' </summary>
    ''' <remarks>
    ''' アラームリストが更新されたあとに呼ばれる
    ''' </remarks>
    Protected Overrides Sub AlarmEventOccur()
        Me.PopupWaveWindow()
    End Sub

    ''' <summary>
    ''' ＤＬＴリストを更新完了した時に呼ばれる処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub AlarmRefresh(ByVal sender As ClassAlarmManager, ByVal fAddAlarm As Boolean)
        ' The base refresh runs first so the table already holds the new alarms when
        ' PopupWaveWindow reads its last row.
        MyBase.AlarmRefresh(sender, fAddAlarm)

        If fAddAlarm Then
            Me.PopupWaveWindow()
        End If
    End Sub


    ''' <summary>
    ''' リストの項目上でマウスダウンイベントが発生したときのハンドラー
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub DataList_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        ' The base handler always runs; this form then continues only for right-clicks on data
        ' rows.
        MyBase.DataList_CellMouseDown(sender, e)

        If e.RowIndex < 0 OrElse e.RowIndex >= Me.WarningDataTable.Rows.Count Then Exit Sub
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub

        ' When the user right-clicks a row that is part of a multi-row selection, the selection is
        ' kept and the menu is shown without the module setting item and its separator.
        ' MouseDownRowIndex is left unchanged on this path.
        If Me.WarningView.SelectedRows.Count > 1 AndAlso Me.IsMouseDownRowSelected(e) Then
            ' 複数選択されている行をマウスダウンしても選択状態が解除されないようにするための処理
            Me.MenuModuleSetting.Visible = False
            Me.MenuBar.Visible = False
            Me.ContextMenu1.Show(Me.WarningView, Me.WarningView.PointToClient(Control.MousePosition))
            Exit Sub
        End If

        ' Otherwise the selection collapses to the clicked row before the menu opens.
        Try
            Me.WarningView.ClearSelection()
            Me.WarningView.Rows(e.RowIndex).Selected = True

            Dim r As DataRow = CType(Me.WarningView.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
            Dim c = TableDataToAlarmData(r)
            If c Is Nothing Then Exit Sub

            Me.MouseDownRowIndex = e.RowIndex
            ' The menu caption names the module of the clicked alarm.
            Me.MenuModuleSetting.Text = String.Format(My.Resources.FormWaveList_Res.Res_ModuleSetting, c.AlarmData.AlarmModule.ModuleComment)

            ' The module setting item, and the separator with it, are shown only in manage mode.
            Me.MenuModuleSetting.Visible = ModuleAppSetting.IsManageMode
            Me.MenuBar.Visible = Me.MenuModuleSetting.Visible

            Me.ContextMenu1.Show(Me.WarningView, Me.WarningView.PointToClient(Control.MousePosition))
        Catch ex As Exception
            ' Any failure while building the menu is swallowed, apart from this debug line.
            Debug.Print("FormWaveList::DataList_CellMouseDown")
        End Try
    End Sub

    ''' <summary>
    ''' Linear scan of the selected rows for the clicked index.
    ''' </summary>
    Private Function IsMouseDownRowSelected(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) As Boolean
        Dim i As Integer
        For i = 0 To Me.WarningView.SelectedRows.Count - 1
            If Me.WarningView.SelectedRows.Item(i).Index = e.RowIndex Then
                Return True
            End If
        Next i
        Return False
    End Function

    Private Sub MenuModuleSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuModuleSetting.Click
        ' Uses the row saved at right-click time, not the current selection.
        Dim r As DataRow = CType(Me.WarningView.Rows(Me.MouseDownRowIndex).DataBoundItem, DataRowView).Row
        Dim c = TableDataToAlarmData(r)
        If c Is Nothing Then Exit Sub

        ' For COMERROR alarms the setting form of ErrorComModule opens; for any other type, the
        ' one of AlarmModule.
        If c.AlarmData.AlarmType = ClassAlarmData.AlarmTypeItem.COMERROR Then
            ' 無線機器の通信断
            c.AlarmData.ErrorComModule.ShowSettingForm()
        Else
            c.AlarmData.AlarmModule.ShowSettingForm()
        End If
    End Sub

    ''' <summary>
    ''' 文字サイズを切り替える処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Item_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFont8.Click, MenuFont9.Click, MenuFont10.Click, MenuFont11.Click, MenuFont12.Click
        Dim i As Integer
        Dim s As Single

        ' The item index plus MIN_FONT_SIZE gives the point size. If MIN_FONT_SIZE is 8, the "10
        ' pt" item (index 2) sets the list to 10 pt and the label to 9 pt.
        i = CType(sender, MenuItem).Index + MIN_FONT_SIZE
        s = CType(i, Single)
        Me.WarningView.Font = FontSetting(Me.WarningView.Font.Name, s, Me.WarningView.Font.Style)
        Me.Label1.Font = FontSetting(Me.Label1.Font.Name, i - 1, Me.Label1.Font.Style)

        ' The item for the old FontSize is unchecked before FontSize is updated at the end;
        ' reversing the order would leave the old item checked.
        With Me.MenuDispSize
            .MenuItems(FontSize - MIN_FONT_SIZE).Checked = False
            .MenuItems(i - MIN_FONT_SIZE).Checked = True
        End With
        Me.FontSize = i
    End Sub

    ''' <summary>
    ''' リストをＥｘｃｅｌファイルとして書き出す処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MenuFileExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFileExcel.Click
        ' The export itself is done by the base class's FileExcel.
        Me.FileExcel(sender, e)
    End Sub

    ''' <summary>
    ''' リストのＣＳＶファイルを書き出す処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MenuFileCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFileCSV.Click
        ' The export itself is done by the base class's FileCSV.
        Me.FileCSV(sender, e)
    End Sub

    ''' <summary>
    ''' 待機中フォーム表示
    ''' </summary>
    Private Sub FormWaitOpen()
        ' A new wait form is made on each call and shown modeless, so btnTrigger_Click returns
        ' while the worker thread runs.
        frmWait = New FormWait()

        With frmWait
            .ProgressStyle = ProgressBarStyle.Continuous
            .Waitms = 3000
            .Message = My.Resources.FormWaveList_Res.Res_WaitOpen
            .Show()
        End With
    End Sub

    ''' <summary>
    ''' 待機中フォーム非表示
    ''' </summary>
    Private Sub FormWaitClose()
        ' Does nothing when no wait form is open.
        If frmWait IsNot Nothing Then
            frmWait.Dispose()
            frmWait = Nothing
        End If
    End Sub

    ''' <summary>
    ''' 一括トリガボタンがクリックされた時に呼ばれる処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnTrigger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTrigger.Click
        ' The order is: show the wait form, disable the controls into EnabledBackup, then start
        ' the thread; EventSendSoftTriggerCompeletd undoes these steps in reverse.
        Me.FormWaitOpen()

        ' ボタン等を無効にする
        ControlEnabled(Me, False, EnabledBackup)

        'Begin Invoke
        Me.SendSoftTrigger()
    End Sub

    ''' <summary>
    ''' 2321にソフトトリガを送る
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SendSoftTrigger()
        ' Attached for each send and removed by the handler itself, so each completion is reported
        ' once.
        AddHandler Me.SendSoftTriggerCompleted, AddressOf EventSendSoftTriggerCompeletd

        ' The send runs on its own thread so the UI stays responsive during communication.
        Dim trd As Thread = New Thread(AddressOf ThreadSendSoftTrigger)
        trd.Start()
    End Sub

    ''' <summary>
    ''' 別スレッドで2321にソフトトリガを送る
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ThreadSendSoftTrigger()
        Dim status As Integer
        ' Runs on the worker thread; ExecMainThread has RaiseEventSendSoftTriggerCompleted run
        ' with the status on the main thread, where the handler can touch controls.
        status = FuncSendSoftTrigger()
        ExecMainThread(AddressOf RaiseEventSendSoftTriggerCompleted, status, False)
    End Sub

    ''' <summary>
    ''' 複数台の2321へ一括でソフトトリガを送る
    ''' </summary>
    ''' <remarks></remarks>
    Private Function FuncSendSoftTrigger() As Integer
        ' Both flags are cleared at the start so results from an earlier run do not carry over.
        Me.fOldVersion = False
        Me.fSendTrig = False
        Dim rc As Integer
        Dim ComModules() As ClassComModule
        Dim ComModule As ClassComModule
        Dim commid As Object
        Dim MeasModules() As ClassMeasModule
        Dim MeasModule As ClassMeasModule

        ' Each comm module opens its communication once, sends to every 2321 measurement module on
        ' it, and closes again.
        ComModules = SystemManager.GetAllComModule
        For Each ComModule In ComModules
            commid = ComModule.OpenComm(Nothing)

            MeasModules = ComModule.GetAllMeasModule
            For Each MeasModule In MeasModules
                If MeasModule.ModuleType = MODULE_2321 Then
                    ' A module that fails the firmware check receives no trigger; it sets
                    ' fOldVersion, and its version text overwrites any earlier one, so the last
                    ' such module wins.
                    If Not CType(MeasModule, Class2321).Check2321FirmwareVersion(False) Then
                        ' 2321の全てのファームバージョンが未対応の為ソフトトリガを送らない.
                        Me.fOldVersion = True
                        Me.str2321FirmwareVersionForSoftTrigger = CType(MeasModule, Class2321).GetFirmwareVersionStringForSoftTrigger
                    Else
                        rc = CType(MeasModule, Class2321).SendSoftTrigger(commid)
                        ' A return of 1 counts as sent; fSendTrig becomes true if any module
                        ' succeeds.
                        If rc = 1 Then
                            Me.fSendTrig = True
                        End If
                    End If
                End If
            Next
            ComModule.CloseComm(commid)
        Next

        ' Returns the code of the last SendSoftTrigger call, or 0 if no call was made.
        Return rc
    End Function

    ''' <summary>
    ''' 無線ユニットへのソフトトリガの送信処理の完了を通知
    ''' </summary>
    ''' <param name="CommStatus"></param>
    ''' <remarks></remarks>
    Private Sub RaiseEventSendSoftTriggerCompleted(ByVal CommStatus As Integer)
        RaiseEvent SendSoftTriggerCompleted(CommStatus)
    End Sub

    ''' <summary>
    ''' 無線ユニットへのソフトトリガの送信処理の完了通知を受け取る
    ''' </summary>
    ''' <param name="CommStatus"></param>
    ''' <remarks></remarks>
    Private Sub EventSendSoftTriggerCompeletd(ByVal CommStatus As Integer)
        ' Detached first, so the next SendSoftTrigger attaches exactly one handler again.
        RemoveHandler Me.SendSoftTriggerCompleted, AddressOf EventSendSoftTriggerCompeletd

        Me.FormWaitClose()

        ' For example, if both flags are set, the body is the sent text, a blank line, then the
        ' four old-version lines ending with the version; if neither is set, the body stays empty.
        Dim msgstyle As MsgBoxStyle = vbMsgBoxSetForeground
        Dim msgbody As String = ""
        If Me.fSendTrig Then
            msgbody = My.Resources.FormWaveList_Res.Res_SendTrigger
        End If
        If Me.fOldVersion Then
            If msgbody <> "" Then
                msgbody += vbCrLf + vbCrLf
            End If
            msgbody += My.Resources.FormWaveList_Res.Res_OldVersion1 + vbCrLf + My.Resources.FormWaveList_Res.Res_OldVersion2 + vbCrLf + My.Resources.FormWaveList_Res.Res_OldVersion3 + vbCrLf + String.Format(My.Resources.FormWaveList_Res.Res_OldVersion4, Me.str2321FirmwareVersionForSoftTrigger)
            msgstyle = msgstyle Or vbExclamation
        Else
            msgstyle = msgstyle Or vbInformation
        End If
        ' The dialog is modal, so the controls are re-enabled only after the user closes it.
        Dim frm As New FormMessageBox(Me, msgbody)
        frm.ShowDialog()

        frm.Close()
        frm.Dispose()

        ' Restores each control's Enabled state from EnabledBackup.
        ControlEnabled(Me, True, EnabledBackup)
    End Sub
#End Region

#Region " 波形ファイルの表示に関する処理 "
    ''' <summary>
    ''' Gets the alarm's wave file names; several are forwarded to the array overload, and a single
    ''' one is read into memory, placed in a new file map, and shown by launching the viewer with
    ''' comm ID, module ID and map name, or by calling Update when the viewer already runs.
    ''' </summary>
    Private Sub DispWave(ByVal alarm As ClassAlarmData)
        Dim FilePath As List(Of String) = Nothing
        Dim fName As String = String.Empty

        FilePath = Me.AlarmManager.GetWaveFileName(alarm, True)

        ' add 2011/03/02 手動トリガにて複数の条件でトリガがかかった時は設定された条件をもとに複数の波形データを開く処理を追加
        If FilePath Is Nothing OrElse FilePath.Count < 1 Then
            Exit Sub
        End If

        ' An alarm with several wave files is opened in many-file mode instead.
        If FilePath.Count = 1 Then
            fName = FilePath(0)
        ElseIf FilePath.Count > 1 Then
            Me.DispWave(FilePath.ToArray)
            Exit Sub
        End If

        ' add 2011/03/02 手動トリガにて複数の条件でトリガがかかった時は設定された条件をもとに複数の波形データを開く処理を追加


        Dim bdata() As Byte

        ' A read failure is logged and the viewer is left as it was.
        Try
            bdata = My.Computer.FileSystem.ReadAllBytes(fName)
        Catch ex As Exception
            ClassLog.OutLog("DispWave: " + ex.Message, 900)
            Exit Sub
        End Try

        ' The previous map is closed before a new one with the same name is built.
        If Me.FileMap IsNot Nothing Then
            Me.FileMap.CloseFileMap()
        End If
        Me.FileMap = New Class2321FileMap(LOCAL_FILE_MAP_NAME)
        Me.FileMap.MakeFileMap(bdata)
        If OpenMode = EnumOpenMode.OpenMany Then
            ' 複数から単数表示になった場合は SSWv を一度閉じないと無応答になる現象
            ' を回避するため　add 2011/04/18
            Me.SSWv.Dispose()
            Me.SSWv = New ClassControlSSSWv(Application.StartupPath)
        End If
        ' A new viewer is started only when none is running; otherwise Update is called on the
        ' running one.
        If Me.SSWv.GetAppExist = False Then
            Me.SSWv.ExecSSWv(alarm.ComID, alarm.ModuleID, Me.FileMap.GetFileMapName, True)
            If SystemManager.WaveSetting.TopMost Then
                Me.SSWv.SetWindowTop()
            End If
        Else
            Me.SSWv.Update()
        End If
        ' Recorded so a later switch to many-file mode recreates the controller.
        Me.OpenMode = EnumOpenMode.OpenSingle
    End Sub

    ''' <summary>
    ''' SSWvで複数の波形ファイルを開く処理
    ''' </summary>
    ''' <param name="FileName">FileName 開きたい波形ファイル名を格納している配列</param>
    ''' <remarks></remarks>
    Private Sub DispWave(ByVal FileName() As String)
        If Me.OpenMode = EnumOpenMode.OpenSingle Then
            ' 単数から複数表示になった場合は SSWv を一度閉じないと無応答になる現象
            ' を回避するため　add 2011/04/18
            Me.SSWv.Dispose()
            Me.SSWv = New ClassControlSSSWv(Application.StartupPath)
        End If

        ' Files are handed over by name; no file map is involved in this mode.
        Me.SSWv.ExecSSWv(FileName, True)
        If SystemManager.WaveSetting.TopMost Then
            Me.SSWv.SetWindowTop()
        End If
        Me.OpenMode = EnumOpenMode.OpenMany
    End Sub

    ''' <summary>
    ''' Exports the area data of the first selected alarm's first wave file to a CSV file in the
    ''' module's area data folder, then opens it.
    ''' </summary>
    Private Sub MenuAreaCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAreaCsv.Click
        If Me.WarningView.Rows.Count = 0 Then Exit Sub

        Dim r As DataRow = CType(Me.WarningView.SelectedRows(0).DataBoundItem, DataRowView).Row
        Dim c As ClassRelationData = TableDataToAlarmData(r)
        If c Is Nothing Then Exit Sub
        Dim m As Class2321 = CType(c.AlarmData.AlarmModule, Class2321)
        Dim wvFiles As List(Of String) = Me.AlarmManager.GetWaveFileName(c.AlarmData, True)
        If wvFiles Is Nothing OrElse wvFiles.Count < 1 Then Exit Sub
        Dim wvFile As String = wvFiles(0)
        If wvFile Is Nothing Then Exit Sub
        Dim bin2321 As Class2321ReadData = Class2321WvData.ReadWvData(wvFile)
        If bin2321 Is Nothing Then Exit Sub

        Dim AreaFile As String

        ' The user is asked for a name; an empty or rejected name cancels. The extension becomes
        ' .csv in the area folder, so "run1.txt" becomes run1.csv there. The prompt repeats while
        ' that file exists and the user declines to overwrite it, and answering Yes overwrites it.
        Do
            AreaFile = InputBox(My.Resources.FormWaveList_Res.Res_Input1 + vbCrLf + My.Resources.FormWaveList_Res.Res_Input2)
            If IsNullOrEmpty(AreaFile) Then Exit Sub
            If Not CheckFileNameString(AreaFile, True, Nothing) Then Exit Sub
            AreaFile = IO.Path.Combine(m.GetAreaDataFolder(), IO.Path.GetFileNameWithoutExtension(AreaFile) & ".csv")
        Loop While IO.File.Exists(AreaFile) AndAlso MsgBox(AreaFile + My.Resources.FormWaveList_Res.Res_Already1 + vbCrLf + My.Resources.FormWaveList_Res.Res_Already2, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes
        If Class2321WvData.WriteAreaFile(AreaFile, bin2321) Then
            Try
                ' Opens the written file in the application the shell associates with it, using
                ' show command 1; failures are only printed.
                DLLDeclare.ShellExecute(Me.Handle.ToInt32(), "OPEN", AreaFile, vbNullString, vbNullString, 1)
            Catch ex As Exception
                Debug.Print("FormWaveList::MenuAreaCsv_Click")
            End Try
        End If
    End Sub

#End Region

#Region " 一覧中のカーソルの上下移動に関する処理 "
    ''' <summary>
    ''' 行カーソル上下ボタンを押された時に呼ばれる処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnUpDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Click, btnDown.Click
        If Me.WarningView.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        ' Moves one row from SelectedRows(0); at the top or bottom edge nothing happens.
        Dim newsrow As Integer = Me.WarningView.SelectedRows(0).Index
        If sender Is btnUp Then
            If newsrow = 0 Then
                Exit Sub
            End If
            newsrow = newsrow - 1
        Else
            If newsrow = Me.WarningView.Rows.Count - 1 Then
                Exit Sub
            End If
            newsrow = newsrow + 1
        End If

        Try
            ' The grid gets focus and a single new row is selected; if this throws, nothing is
            ' shown.
            Me.WarningView.Focus()
            Me.WarningView.ClearSelection()
            Me.WarningView.Rows(newsrow).Selected = True
        Catch ex As Exception
            Exit Sub
        End Try

        Dim r As DataRow = CType(Me.WarningView.Rows(newsrow).DataBoundItem, DataRowView).Row
        Dim c As ClassRelationData = Me.TableDataToAlarmData(r)
        If c Is Nothing Then Exit Sub

        ' Shows the wave first and then recognizes the alarm if it is still unrecognized.
        Me.DispWave(c.AlarmData)
        If c.AlarmData.IsUnRecognized Then
            Me.AlarmManager.AlarmRecognize(c.AlarmData)
        End If
    End Sub

    ''' <summary>
    ''' 波形を開くボタンを押された時に呼ばれる処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click, Menu_Wave.Click
        ' One row opens through the single-file path; larger selections up to MAX_OPEN_WAVE_FILE
        ' open together, and anything larger does nothing.
        Dim count As Integer = Me.WarningView.SelectedRows.Count
        Select Case count
            Case 1
                ' 改修 2011/04/18
                Dim r As DataRow = CType(Me.WarningView.SelectedRows(0).DataBoundItem, DataRowView).Row
                Dim c As ClassRelationData = Me.TableDataToAlarmData(r)
                If c IsNot Nothing Then
                    Me.DispWave(c.AlarmData)
                End If
            Case Is <= MAX_OPEN_WAVE_FILE
                Dim FileName() As String = New String(count - 1) {}
                Dim i As Integer = 0
                For Each vrow As DataGridViewRow In Me.WarningView.SelectedRows
                    Dim r As DataRow = CType(vrow.DataBoundItem, DataRowView).Row
                    Dim c As ClassRelationData = Me.TableDataToAlarmData(r)
                    If c IsNot Nothing Then
                        'wvチェック
                        Dim val As Double = c.AlarmData.Value
                        ' The alarm value is converted to UShort and checked for an area trigger
                        ' type; one such alarm in the selection cancels the whole multi-open.
                        If Class2321.IsTriggerTypeArea(CUShort(val)) Then
                            ' ※説明書き：「エリア判定トリガでは複数の波形を１度に開けません」
                            MsgBox(My.Resources.FormWaveList_Res.Res_Message1, MsgBoxStyle.Exclamation)
                            Exit Sub
                        End If
                        Dim wvFiles As List(Of String) = Me.AlarmManager.GetWaveFileName(c.AlarmData, True)
                        If wvFiles IsNot Nothing AndAlso wvFiles.Count > 0 Then
                            ' Only the first wave file of each alarm is used here, and i advances
                            ' only when a file is found.
                            FileName(i) = wvFiles.Item(0)
                            i = i + 1
                        End If
                    End If
                Next
                Me.DispWave(FileName)
            Case Else
                ' Nop
        End Select
    End Sub

    ''' <summary>
    ''' 常に前面に表示を切り替える処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MenuWaveTopMost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuWaveTopMost.Click
        ' The new state applies to the viewer at once and is then stored in the settings.
        Dim f As Boolean = Not Me.MenuWaveTopMost.Checked
        Me.MenuWaveTopMost.Checked = f
        If f Then
            Me.SSWv.SetWindowTop()
        Else
            Me.SSWv.SetWindowNormal()
        End If

        ' The setting object is fetched, changed and assigned back to SystemManager.WaveSetting so
        ' the property setter receives the change.
        Dim ws As ClassSystemSetting.ClassWave = SystemManager.WaveSetting
        ws.TopMost = f
        SystemManager.WaveSetting = ws
    End Sub

    ''' <summary>
    ''' アラーム発生時に自動的に波形を表示するように切り替える処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MenuWaveAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuWaveAuto.Click
        ' Only the stored setting changes; PopupWaveWindow reads DispAuto on the next alarm.
        Dim f As Boolean = Not Me.MenuWaveAuto.Checked
        Me.MenuWaveAuto.Checked = f

        Dim ws As ClassSystemSetting.ClassWave = SystemManager.WaveSetting
        ws.DispAuto = f
        SystemManager.WaveSetting = ws
    End Sub

#End Region

    ''' <summary>
    ''' リソースに記載されている文字列を入力する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitResources()
        ' Called from the constructor after InitializeComponent, so these resource texts replace
        ' the designer captions.
        MenuItem3.Text = My.Resources.FormWaveList_Res.Res_DispWave
        Me.MenuWaveAuto.Text = My.Resources.FormWaveList_Res.Res_WaveAuto
        Me.MenuWaveTopMost.Text = My.Resources.FormWaveList_Res.Res_WaveTopMost

        Me.btnOpen.Text = My.Resources.FormWaveList_Res.Res_Open
        Me.btnTrigger.Text = My.Resources.FormWaveList_Res.Res_Trigger

        Me.Text = My.Resources.FormWaveList_Res.Res_Title

        Me.MenuFileExcel.Text = My.Resources.FormWaveList_Res.Res_FileExcel
        Me.MenuFileCSV.Text = My.Resources.FormWaveList_Res.Res_FileCSV

        Me.MenuItem1.Text = My.Resources.FormWaveList_Res.Res_File
        Me.MenuItem2.Text = My.Resources.FormWaveList_Res.Res_Disp
        Me.MenuDispSize.Text = My.Resources.FormWaveList_Res.Res_DispSize
        Me.Menu_Wave.Text = My.Resources.FormWaveList_Res.Res_Open

        ' With the BMS option, MenuAreaCsv gets a fixed English caption; otherwise it keeps its
        ' designer text.
        If IsOptionBMS() Then
            Me.MenuAreaCsv.Text = "Export Area CSV File..."
        End If
    End Sub
End Class
