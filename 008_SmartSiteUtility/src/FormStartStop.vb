' Lets the user edit the recording settings and start or stop a recording, and shows capacity and
' state for every module of type 16. The constructor loads the shared record setting into the
' controls, and Load lays out the groups. While recording, Load locks the tabs. Starting runs the
' file-name check, then SaveSetting writes the controls back into the setting, then the
' confirmations. When type-16 modules exist outside simulation, their status is read on a
' background reader, and its completion handler decides whether to call RecordStart. Each
' asynchronous call attaches its completion handler just before it starts, and that handler
' removes itself and either closes the form or restores the saved enabled states.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.Module2354
Imports Brilavel.SmartSite.MainObject.ModuleRecord

Friend Class FormStartStop
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Manager passed to the constructor; every module list and the record manager used by this
    ''' form come from it.
    ''' </summary>
    Dim SystemManager As ClassSystemManager
    ''' <summary>
    ''' Shared record setting: DispSetting reads it, SaveSetting writes it, and its Recording flag
    ''' selects the stop path or the start path everywhere in the form.
    ''' </summary>
    Dim Setting As ClassRecordSetting
    Dim ToolTip2332 As ToolTip '2332記録間隔用ToolTip
    Dim ToolTipStart As ToolTip '記録開始用ToolTip
    Dim ToolTipAlarm As ToolTip 'アラーム履歴用ToolTip
    ''' <summary>
    ''' True from the constructor until the end of Load, so ComboInterval_SelectedIndexChanged does
    ''' not force instant mode while stored values are being displayed.
    ''' </summary>
    Dim fFormLoading As Boolean
    ''' <summary>
    ''' Set by the second click of Button2354Status and handed to the status reader through
    ''' IsCancel; Recv2354Status_Completed clears it again.
    ''' </summary>
    Dim fCancel As Boolean = False

    '2354コントロールに関する変数
    Dim EnabledBackup2354(-1) As Boolean
    ''' <summary>
    ''' Passed to every ModuleFormTool.ControlEnabled call, so each disabling call is paired with a
    ''' later enabling call that uses the same array.
    ''' </summary>
    Dim EnabledBackup() As Boolean

    ''' <summary>
    ''' Order matters here: scaling comes before InitializeComponent and the font after it, and the
    ''' interval items must be added before DispSetting assigns ComboInterval.SelectedIndex.
    ''' </summary>
    Public Sub New(ByVal a_Manager As ClassSystemManager)
        MyBase.New()

        ModuleFormTool.AutoScaleModeSetting(Me)

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ModuleFormTool.DefaultFontSetting(Me)

        InitResources()

        'デフォルトインスタンス外のためインスタンス変数を保持する
        SystemManager = a_Manager
        ' The form holds a reference to the manager's setting object, so values saved here go
        ' straight into that object.
        Setting = SystemManager.GetRecordManager.GetSetting
        ' Set before DispSetting, because selecting an interval during display raises
        ' ComboInterval_SelectedIndexChanged.
        fFormLoading = True

        '記録間隔コンボボックスを追加
        Dim Strings() As String = H2300.GetRecIntervalString()
        ' Item positions matter: the selected index is stored as CommonInterval and turned back
        ' into seconds by H2300.GetIntervalSec.
        For i As Integer = 0 To Strings.GetUpperBound(0)
            ComboInterval.Items.Add(Strings(i))
        Next

        'ToolTip初期化
        ToolTip2332 = CreateToolTip()
        ToolTipStart = CreateToolTip()
        ToolTipAlarm = CreateToolTip()

        '画面に設定を反映する
        DispSetting(Setting)

        'システム拡張の動作方法
        LabelNotStop.Visible = ModuleAppSetting.SystemSettingRecordNotStop

        '停止秒数の表示条件
        PanelStopTimer.Visible = Setting.Setting.TimerStopMode OrElse Module9768Option.IsOptionMultiTestEnabled

        ' Enabled only when at least one measurement module has ModuleType 14; the loop stops at
        ' the first match.
        Group2321.Enabled = False
        For Each mm As ClassMeasModule In SystemManager.GetAllMeasModule
            If mm.ModuleType = 14 Then
                Group2321.Enabled = True
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' InitVisible runs first because it may remove Tab2354 before the list is filled. While
    ''' recording, every tab page is disabled, but the status button and list are turned back on so
    ''' status can still be read. With the stop timer checked, a fresh file name is generated and
    ''' focused so that Enter starts recording.
    ''' </summary>
    Private Sub FormStartStop_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitVisible()
        InitList2354Status()

        If Setting.Recording Then
            '記録中のため設定変更不可
            With TabControl1
                For Each TabPage As TabPage In .TabPages
                    TabPageEnabeld(TabPage, False)
                Next
            End With
            Button2354Status.Enabled = True
            List2354Status.Enabled = True
        End If

        fFormLoading = False

        If CheckStopTimer.Checked Then
            CreateFileName()
        End If
    End Sub

    ''' <summary>
    ''' Adds one row per module of type 16 with its name and its estimated one-day size. The
    ''' capacity and state columns are filled only after a status read in Update2354Status.
    ''' </summary>
    Private Sub InitList2354Status()
        List2354Status.Items.Clear()
        ''2354コントロール初期化
        Dim ModuleList() As ClassComModule = SystemManager.GetAllComModule()
        For Each cm As ClassComModule In ModuleList
            ''2354コントロール
            If cm.ModuleType = 16 Then
                Dim DispText As String = SysDefine.MakeViewText(cm)
                Dim item As System.Windows.Forms.ListViewItem = List2354Status.Items.Add(DispText)
                ' The cast assumes that every module of type 16 is a Class2354.
                Dim size As UInt64 = GetAllFileSize(CType(cm, Class2354))
                item.SubItems.Add(Class2300MemoryModuleStatus.FileSizeToString(size))
            End If
        Next

        For Each c As ColumnHeader In List2354Status.Columns
            ' A width of -2 makes the ListView size each column to fit its heading.
            c.Width = -2
        Next
    End Sub

    ''' <summary>
    ''' The button toggles through its Tag: "0" is idle and "1" means a read is running. An idle
    ''' click clears the list, locks the status tab and starts the reader. A second click sets
    ''' fCancel and disables the button until Recv2354Status_Completed restores it. While fCancel is
    ''' set, clicks do nothing.
    ''' </summary>
    Private Sub Button2354Status_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2354Status.Click
        If ModuleSystem.SIMULATION Then
            Return
        End If

        If CStr(Me.Button2354Status.Tag) = "0" Then
            If Not fCancel Then
                '取得
                List2354Status.Items.Clear()
                lbl2354Status.Text = ""

                '2354メモリモジュールコントロールの無効化
                ControlEnabled2354(False)
                ' The button stays enabled with Tag "1" so that the next click cancels the read.
                With Button2354Status
                    .Text = My.Resources.FormStartStop_Res.Res_AcquisitionStop
                    .Enabled = True
                    .Tag = "1"
                End With

                Dim ModuleList() As ClassComModule = SystemManager.GetAllComModule()
                Dim Recv As New ClassThreadRecv2354Status(ModuleList)
                ' The handler is attached before Start so the completion cannot be missed, and
                ' Recv2354Status_Completed detaches it.
                AddHandler Recv.RecvCompleted, AddressOf Recv2354Status_Completed
                Recv.Start(AddressOf IsCancel)
            End If
        Else
            '停止
            If Not fCancel Then
                fCancel = True
                Me.Button2354Status.Tag = "0"
                Me.Button2354Status.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' While recording, the size uses the module's own stored CSV flag and -1 for both mode and
    ''' rate. Otherwise it uses the form's values. If CheckCommon is checked, the rate comes from
    ''' the selected interval and the mode is 0, 1 or 2 from the radios. The CSV flag comes from
    ''' Control2354Record1 only when Check2354Record is checked. For example, with RadioAve checked
    ''' and CheckCommon on, it passes Mode 1 and the interval in seconds.
    ''' </summary>
    Private Function GetAllFileSize(ByVal cm As Class2354) As UInt64
        Dim size As UInt64

        If Setting.Recording Then
            size = cm.GetFileSizeOfOneDay(True, cm.Get2354RecordSetting.CsvSave, -1, -1)
        Else
            Dim SampleRate As Integer = -1
            Dim Mode As Integer = -1
            Dim CsvSave As Boolean = cm.Get2354RecordSetting.CsvSave

            If CheckCommon.Checked Then
                'サンプル間隔と記録モードの算出
                SampleRate = H2300.GetIntervalSec(ComboInterval.SelectedIndex)
                If RadioInst.Checked Then
                    Mode = 0
                ElseIf RadioAve.Checked Then
                    Mode = 1
                Else
                    ' When neither RadioInst nor RadioAve is checked, mode 2 is used, even if no
                    ' radio is checked at all.
                    Mode = 2
                End If
            End If
            If Check2354Record.Checked Then
                CsvSave = Control2354Record1.CSVSave
            End If

            size = cm.GetFileSizeOfOneDay(True, CsvSave, Mode, SampleRate)
        End If

        Return size
    End Function

    ''' <summary>
    ''' The alarm area is computed from the card's available bytes and the effective rate given by
    ''' GetAlarmAreaRate.
    ''' </summary>
    Private Function GetAlarmAreaSize_B_ForStartStop(ByVal cm As Class2354) As UInt64
        Dim Rate As Integer = GetAlarmAreaRate(cm)
        Dim Available_B As UInt64 = cm.Status2354.CFAvailable_B
        Return cm.GetAlarmAreaSize_B(Available_B, Rate)
    End Function

    ''' <summary>
    ''' Uses the module's stored rate unless recording is off and the common 2354 settings are
    ''' checked. RecordStartStop treats a result of 0 as a reason to ask for confirmation.
    ''' </summary>
    Private Function GetAlarmAreaRate(ByVal cm As Class2354) As Integer
        Dim Rate As Integer = cm.Get2354RecordSetting.AlarmAreaRate

        If Not Setting.Recording AndAlso Check2354Record.Checked Then
            Rate = Control2354Record1.AlarmAreaRate
        End If

        Return Rate
    End Function

    ''' <summary>
    ''' Same precedence as GetAlarmAreaRate, but the form value is read from the CheckCsvSave box
    ''' inside Control2354Record1.
    ''' </summary>
    Private Function IsCsvSave(ByVal cm As Class2354) As Boolean
        Dim bCsvSave As Boolean = cm.Get2354RecordSetting.CsvSave
        If Not Setting.Recording Then
            If Check2354Record.Checked Then
                bCsvSave = Control2354Record1.CheckCsvSave.Checked
            End If
        End If

        Return bCsvSave
    End Function

    ''' <summary>
    ''' Appends one row per module that was read successfully and fills the columns in
    ''' EnumList2354Status order. Row colours are red for low capacity or no card, blue for a
    ''' communication failure, and black otherwise. The returned flags drive the start path. The
    ''' status label changes only for low capacity on a module that is not recording.
    ''' </summary>
    Private Function Update2354Status(ByVal SuccessList As List(Of Class2354)) As Struct2354ErrorStatus
        Dim CFAvalableError As Boolean = False
        Dim Ret As New Struct2354ErrorStatus
        Ret.init()

        For Each cm As Class2354 In SuccessList
            Dim status As Class2300MemoryModuleStatus = cm.Status2354
            Dim DispText As String = SysDefine.MakeViewText(cm)
            Dim item As System.Windows.Forms.ListViewItem = List2354Status.Items.Add(DispText)

            Dim size As UInt64 = GetAllFileSize(cm)
            item.SubItems.Add(Class2300MemoryModuleStatus.FileSizeToString(size))

            ' A _CommStatus of 1 is the only value treated as a good read; any other value marks
            ' the row as a communication error.
            If status._CommStatus = 1 Then
                Dim FolderName As String = ""
                ' When no card is mounted, IsCFMount supplies FolderName, and that text is shown
                ' in place of the capacity columns.
                If status.IsCFMount(FolderName) Then
                    Dim Available_B As UInt64 = status.CFAvailable_B

                    'アラーム判定領域を引く
                    Dim AlarmAreaSize As UInt64 = GetAlarmAreaSize_B_ForStartStop(cm)

                    ' The displayed free space excludes the alarm area, using the same rate as the
                    ' day estimate below.
                    item.SubItems.Add(Class2300MemoryModuleStatus.FileSizeToString(Available_B - AlarmAreaSize))

                    'アラーム履歴が追加されていないバージョンの場合の容量確認
                    Dim IN1DaySize_B As UInt64 = cm.CalsSettingFileSize
                    Dim Day As Integer
                    Dim TotalError As Boolean = False
                    Try
                        ' Any exception from the capacity calculation or from the CInt conversion
                        ' gives 0 days, which then counts as low capacity.
                        Day = CInt(Class2300MemoryModuleStatus.CalcRecordCpacity(status.CFAvailable_MB, size, IN1DaySize_B, AlarmAreaSize))
                    Catch ex As Exception
                        Day = 0
                    End Try
                    item.SubItems.Add(CStr(Day.ToString("#,##0")) & My.Resources.FormStartStop_Res.Res_Day)

                    ' Fewer than 2 days is low. The returned flag is set for every such module,
                    ' but the label flag is set only for modules that are not already recording.
                    If Day < 2 Then
                        item.ForeColor = System.Drawing.Color.Red

                        If Not status.IsRecording Then
                            CFAvalableError = True
                        End If
                        Ret.CFAvailableError = True

                        Dim TotalBytes As UInt64 = status.CFTotal_B

                        Try
                            ' Example of the total-capacity check: 1,000,000 total bytes minus
                            ' 10,000 settings bytes, divided by 400,000 per day, gives 2 days, so
                            ' no error. At 500,000 per day it gives 1 day, which is an error. A
                            ' zero size or an exception also gives 0.
                            Day = CInt((TotalBytes - IN1DaySize_B) \ size)
                        Catch ex As Exception
                            Day = 0
                        End Try

                        If Day < 2 Then
                            Ret.CFTotalError = True
                            TotalError = True
                        End If
                    Else
                        item.ForeColor = System.Drawing.Color.Black
                    End If

                    Dim State As String = ""
                    If status.IsRecording Then
                        State = My.Resources.FormStartStop_Res.Res_RecStateRecording
                    Else
                        State = My.Resources.FormStartStop_Res.Res_RecStateStopping
                    End If
                    ' Ret accumulates over all modules in the loop. Only a module whose own card
                    ' fails the total-capacity check gets the suffix.
                    If TotalError Then
                        State &= My.Resources.FormStartStop_Res.Res_RecCFError1
                    End If
                    item.SubItems.Add(State)
                Else
                    item.SubItems.Add(FolderName)
                    item.ForeColor = System.Drawing.Color.Red
                    Ret.CFMountError = True
                End If
            Else
                item.SubItems.Add(My.Resources.FormStartStop_Res.Res_RecComStatError)
                item.ForeColor = System.Drawing.Color.Blue
                Ret.CommError = True
            End If
        Next

        For Each c As ColumnHeader In List2354Status.Columns
            c.Width = -2
        Next

        ' Hiding and showing the list redraws it with the new rows and column widths.
        List2354Status.Visible = False
        List2354Status.Visible = True

        ' The label is always rewritten, so an empty message clears any text left from an earlier
        ' read.
        Dim Msg As String = ""
        If CFAvalableError Then
            Msg = My.Resources.FormStartStop_Res.Res_AvailableError
        End If

        lbl2354Status.Text = Msg

        Return Ret
    End Function

    ''' <summary>
    ''' Completion of a manual status read: the handler detaches itself, fills the list and unlocks
    ''' the tab. It then clears fCancel and returns the button to the idle "0" state so that another
    ''' read can start.
    ''' </summary>
    Private Sub Recv2354Status_Completed(ByVal sender As ClassThreadRecv2354Status, ByVal CommStatus As Integer, ByVal SuccessList As List(Of Class2354))
        RemoveHandler sender.RecvCompleted, AddressOf Recv2354Status_Completed

        Update2354Status(SuccessList)
        ControlEnabled2354(True)

        fCancel = False
        With Button2354Status
            .Text = My.Resources.FormStartStop_Res.Res_Recv2354Status
            .Enabled = True
            .Tag = "0"
        End With
    End Sub

    ''' <summary>
    ''' Given to the reader as its cancel check; it returns the flag set by the second button click.
    ''' </summary>
    Private Function IsCancel() As Boolean
        Return fCancel
    End Function

    ''' <summary>
    ''' Disables the whole form through ModuleFormTool, then re-enables TabControl1 so the status
    ''' tab stays reachable. Disabling saves each Tab2354 control's Enabled value by index and
    ''' disables all except the button and the list. Enabling restores the values by the same index,
    ''' so it needs a preceding disable call with the same controls in place.
    ''' </summary>
    Private Sub ControlEnabled2354(ByVal b As Boolean)
        'メインウィンドウコントロール初期設定
        ModuleFormTool.ControlEnabled(Me, b, EnabledBackup)

        Me.SuspendLayout()
        TabControl1.Enabled = True

        With Tab2354
            Dim Count As Integer = .Controls.Count
            If Not b Then
                ReDim EnabledBackup2354(Count - 1)
                For i As Integer = 0 To Count - 1
                    Dim c As Control = .Controls(i)
                    EnabledBackup2354(i) = c.Enabled

                    If Not c.Equals(Button2354Status) And Not c.Equals(List2354Status) Then
                        c.Enabled = False
                    End If
                Next
            Else
                For i As Integer = 0 To Count - 1
                    .Controls(i).Enabled = EnabledBackup2354(i)
                Next

                ' Setting the array to Nothing unlocks tab switching in
                ' TabControl1_SelectedIndexChanged.
                EnabledBackup2354 = Nothing
            End If
        End With

        Me.ResumeLayout()
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Sets Enabled on the page's direct children only; nested controls follow their parent's
    ''' state.
    ''' </summary>
    Private Sub TabPageEnabeld(ByVal t As TabPage, ByVal fEnabled As Boolean)
        t.SuspendLayout()
        For Each c As Control In t.Controls
            c.Enabled = fEnabled
        Next
        t.ResumeLayout()
        t.PerformLayout()
    End Sub

    ''' <summary>
    ''' The three tooltips are created in code, not by the designer, so they are disposed here with
    ''' the form.
    ''' </summary>
    Private Sub FormStartStop_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        'ToolTipを閉じる
        ToolTip2332.Dispose()
        ToolTipStart.Dispose()
        ToolTipAlarm.Dispose()
    End Sub
    ''' <summary>
    ''' Setting AutomaticDelay also resets the other delays, so AutoPopDelay must be assigned after
    ''' it to keep 6000 ms.
    ''' </summary>
    Private Function CreateToolTip() As ToolTip
        Dim tt As New ToolTip()
        tt.AutomaticDelay = 50 ' Tooltipを表示するまでの時間
        tt.AutoPopDelay = 6000 ' Tooltipを表示している時間

        Return tt
    End Function

    ''' <summary>
    ''' Copies the setting into the controls. An empty project name gives a "REC" name built from
    ''' the current date and time, and an empty path gives ModuleSystem.DataPath. While recording,
    ''' the stored start and stop times are shown and the tooltips are removed. Otherwise the form
    ''' defaults to an immediate start with no stop time and sets the tooltips. At the end, every
    ''' top-level group box and panel is disabled while recording.
    ''' </summary>
    Private Sub DispSetting(ByVal s As ClassRecordSetting)
        Me.SuspendLayout()

        With s.Setting
            If .ProjectName = "" Then
                Dim dtNow As Date = Now()
                TextFile.Text = "REC" & dtNow.ToString(ModuleString.getDateFormat(True, True, True, True, "", False)) & dtNow.ToString("HHmm")
            Else
                TextFile.Text = .ProjectName
            End If
            If .ProjectPath = "" Then
                TextFolder.Text = ModuleSystem.DataPath
            Else
                TextFolder.Text = .ProjectPath
            End If

            CheckCommon.Checked = .Common
            Try
                ComboInterval.SelectedIndex = .CommonInterval
            Catch ex As Exception
                'ここに入ることは通常は無いが、設定の間隔がコンボリストに無い場合
                ComboInterval.SelectedIndex = 7
            End Try
            ' If CommonRecMode matches none of the three constants, no radio is checked.
            ' SaveSetting would then store REC_MODE_INSTAVE.
            RadioInst.Checked = (.CommonRecMode = H2300.REC_MODE_INST)
            RadioAve.Checked = (.CommonRecMode = H2300.REC_MODE_AVE)
            RadioInstAve.Checked = (.CommonRecMode = H2300.REC_MODE_INSTAVE)

            CheckStopTimer.Checked = .TimerStopMode
            Try
                ' NumericUpDown rejects values outside its range by throwing; the exception is
                ' ignored and the control keeps its previous value.
                NumStopTimerSec.Value = .StopTimerSec
            Catch ex As Exception
            End Try

            RadioOverWrite.Checked = Not .MemoryFullStop
            RadioStop.Checked = .MemoryFullStop

            CheckSaveAlarm.Checked = .SaveAlarm
            CheckOutWaveCSV.Checked = .OutWaveCSV

            Check2354Record.Checked = .Common2354
            Control2354Record1.MemoryFullStop = .CFFullStop
            Control2354Record1.CSVSave = .CsvSave
            Control2354Record1.AlarmAreaRate = .AlarmAreaRate

            If s.Recording Then
                ' A Date compared with Nothing is compared with its default value, so an unset
                ' start time means an immediate start.
                RadioSoon.Checked = (.RecStartDate = Nothing)
                RadioTime.Checked = Not RadioSoon.Checked
                ControlStart.DateTime = .RecStartDate
                CheckStop.Checked = .RecStopDate <> Nothing
                ControlStop.DateTime = .RecStopDate

                ButtonStartStop.Text = My.Resources.FormStartStop_Res.Res_RecStop

                'ツールチップを消す
                Me.ToolTip2332.RemoveAll()
                Me.ToolTipStart.RemoveAll()
                Me.ToolTipAlarm.RemoveAll()
            Else
                ' Checking RadioSoon and unchecking CheckStop also raise their handlers, which
                ' clear the start and stop times.
                RadioSoon.Checked = True
                ControlStart.DateTime = Nothing
                CheckStop.Checked = False
                ControlStop.DateTime = Nothing

                ButtonStartStop.Text = My.Resources.FormStartStop_Res.Res_RecStart

                'ツールチップを消す
                Me.ToolTip2332.RemoveAll()
                Dim moduleName As String = ""
                For Each mm As ClassMeasModule In SystemManager.GetAllMeasModule
                    ' The tooltip is added only if a measurement module of type 13 exists, using
                    ' the first one found.
                    If mm.ModuleType = 13 Then
                        moduleName = String.Format(My.Resources.FormStartStop_Res.Res_2332ToolTip1, SysDefine.GetDefaultModuleName(13)) & vbCrLf & My.Resources.FormStartStop_Res.Res_2332ToolTip2
                        ToolTip2332.SetToolTip(CheckCommon, moduleName)
                        Exit For
                    End If
                Next
                moduleName = My.Resources.FormStartStop_Res.Res_SoonTimeToolTip1
                ToolTipStart.SetToolTip(RadioSoon, moduleName)
                ToolTipStart.SetToolTip(RadioTime, moduleName)
                moduleName = My.Resources.FormStartStop_Res.Res_SaveAlarmToolTip1
                ToolTipAlarm.SetToolTip(CheckSaveAlarm, moduleName)
            End If

            ' Only the form's direct children are checked; controls inside the tab pages are
            ' locked by Load.
            For Each c As Control In Me.Controls
                If TypeOf c Is GroupBox OrElse TypeOf c Is Panel Then
                    c.Enabled = Not s.Recording
                End If
            Next
        End With

        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Validates first and copies only afterwards, so a rejected attempt leaves the setting
    ''' unchanged. A default start or stop time skips its check. For example, start 10:00 and stop
    ''' 09:00, both in the future, fails with the third message. Choosing stop on memory full needs
    ''' a Yes answer, and No is the default button. The Recording flag is never touched here.
    ''' </summary>
    Private Function SaveSetting(ByVal s As ClassRecordSetting) As Boolean
        Dim StartTime As DateTime = ControlStart.DateTime
        Dim StopTime As DateTime = ControlStop.DateTime

        '判定
        If StartTime <> Nothing AndAlso StartTime < Now Then
            MsgBox(My.Resources.FormStartStop_Res.Res_SaveSettingError1, MsgBoxStyle.Exclamation)
            Return False
        ElseIf StopTime <> Nothing AndAlso StopTime < Now Then
            MsgBox(My.Resources.FormStartStop_Res.Res_SaveSettingError2, MsgBoxStyle.Exclamation)
            Return False
        ElseIf StartTime <> Nothing AndAlso StopTime <> Nothing AndAlso StopTime <= StartTime Then
            MsgBox(My.Resources.FormStartStop_Res.Res_SaveSettingError3, MsgBoxStyle.Exclamation)
            Return False
        End If

        'メモリーフル時の「記録を停止」がチェックされている場合の確認
        If RadioStop.Checked Then
            If MsgBox(My.Resources.FormStartStop_Res.Res_StopCheckedConfirm1 & vbCrLf & _
                      My.Resources.FormStartStop_Res.Res_StopCheckedConfirm2 & vbCrLf & vbCrLf & _
                      My.Resources.FormStartStop_Res.Res_StopCheckedConfirm3 & vbCrLf & _
                      My.Resources.FormStartStop_Res.Res_StopCheckedConfirm4 & vbCrLf & _
                      My.Resources.FormStartStop_Res.Res_StopCheckedConfirm5 & vbCrLf & vbCrLf & _
                      My.Resources.FormStartStop_Res.Res_StopCheckedConfirm6, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Yes Then
                Return False
            End If
        End If

        '設定を反映する
        With s.Setting
            .ProjectName = TextFile.Text
            .ProjectPath = TextFolder.Text

            .Common = CheckCommon.Checked
            ' The raw combo index is stored, and DispSetting restores it the same way.
            .CommonInterval = ComboInterval.SelectedIndex
            If RadioInst.Checked Then
                .CommonRecMode = H2300.REC_MODE_INST
            ElseIf RadioAve.Checked Then
                .CommonRecMode = H2300.REC_MODE_AVE
            Else
                .CommonRecMode = H2300.REC_MODE_INSTAVE
            End If

            '記録メモリフル時動作
            .MemoryFullStop = RadioStop.Checked

            '記録開始・停止
            .RecStartDate = StartTime
            .RecStopDate = StopTime

            '停止秒数
            .TimerStopMode = CheckStopTimer.Checked
            ' Convert.ToInt32 rounds the decimal Value to the nearest integer.
            .StopTimerSec = Convert.ToInt32(NumStopTimerSec.Value)

            'アラーム履歴の保存設定
            .SaveAlarm = CheckSaveAlarm.Checked
            .OutWaveCSV = CheckOutWaveCSV.Checked

            '全ての2354の共通設定
            .Common2354 = Check2354Record.Checked
            .CFFullStop = Control2354Record1.MemoryFullStop
            .CsvSave = Control2354Record1.CSVSave
            .AlarmAreaRate = Control2354Record1.AlarmAreaRate
        End With

        Return True
    End Function

    ''' <summary>
    ''' Only relevant when alarm saving is checked. The method collects 2300-family measurement
    ''' modules whose alarm version check is false; if there are any, it asks for a Yes before
    ''' continuing, with No as the default button.
    ''' </summary>
    Private Function CheckAlarmSave() As Boolean
        If Not CheckSaveAlarm.Checked Then
            Return True
        End If

        Dim MeasModuleList() As ClassMeasModule = SystemManager.GetAllMeasModule
        Dim NonAlarmHistoryList As New List(Of Class2300MeasModule)
        For i As Integer = 0 To MeasModuleList.GetUpperBound(0)
            Dim Mm As ClassMeasModule = MeasModuleList(i)
            If SysDefine.Is2300MeasModule(Mm.ModuleType) Then
                Dim Mm2300 As Class2300MeasModule = CType(Mm, Class2300MeasModule)

                'アラーム履歴対応バージョンかどうか
                If Not Mm2300.IsAlarmNewVersion Then
                    NonAlarmHistoryList.Add(Mm2300)
                End If
            End If
        Next

        If NonAlarmHistoryList.Count = 0 Then
            Return True
        Else
            Return MsgBox(My.Resources.FormStartStop_Res.Res_OldListCountExist1, MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes
        End If
    End Function

    Private Sub ButtonStartStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartStop.Click
        RecordStartStop()
    End Sub

    ''' <summary>
    ''' Branches on Setting.Recording. Starting runs the file-name check, SaveSetting and
    ''' CheckAlarmSave in a short-circuit chain, so a No at CheckAlarmSave or at a later prompt
    ''' still leaves the form's values copied into Setting. With type-16 modules present and no
    ''' simulation, the start is delayed until a status read finishes.
    ''' </summary>
    Private Sub RecordStartStop()
        Dim rm As ClassRecordManager = SystemManager.GetRecordManager

        If Setting.Recording Then
            ' Captured before any prompt and used as the stop date when data is collected before
            ' stopping.
            Dim dtNow As DateTime = Now()

            '記録停止
            If ModuleAppSetting.SystemSettingRecordNotStop Then
                'システム拡張設定の場合
                If MsgBox(My.Resources.FormStartStop_Res.Res_RecordNotStop1, MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                    'モジュールは記録停止しない
                    RecordStop(rm)
                End If
            ElseIf rm.IsNonCollectData Then
                'データ収集をしないモジュール有
                Select Case MsgBox(My.Resources.FormStartStop_Res.Res_NonCollectDataExist1, MsgBoxStyle.YesNoCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton3)
                    Case MsgBoxResult.Yes
                        'データ収集してから記録停止
                        RecordStopAfterCollect(rm, dtNow)
                    Case MsgBoxResult.No
                        'そのまま記録停止
                        If MsgBox(My.Resources.FormStartStop_Res.Res_Reconfirm, MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                            RecordStop(rm)
                        End If
                End Select
            Else
                '2354を含み、全てデータ収集するモジュール
                If MsgBox(My.Resources.FormStartStop_Res.Res_AllCollectData1 & vbCrLf & _
                          My.Resources.FormStartStop_Res.Res_AllCollectData2, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                    '停止処理
                    RecordStop(rm)
                End If
            End If
        Else
            'ファイル名のチェック
            Dim RetMsg As String = Nothing
            If ModuleString.CheckFileNameString(TextFile.Text, True, RetMsg) AndAlso SaveSetting(Me.Setting) AndAlso CheckAlarmSave() Then

                '2354の動作確認
                If _2354Exist() And Not ModuleSystem.SIMULATION Then
                    '予想記録時間フラグ(記録範囲を使用するか)
                    Dim bIsUseAlarmArea As Boolean = False

                    'アラーム判定をするのが2354になった場合
                    '2354がアラーム履歴を取得する設定の場合
                    Dim ModuleList() As ClassComModule
                    ' Asks for confirmation when any type-16 module saves alarm data and its
                    ' effective alarm area rate is 0; the first match ends the search.
                    For Each cm As ClassComModule In SystemManager.GetAllComModule()
                        If cm.ModuleType = 16 AndAlso CType(cm, Class2354).Is2354AlarmDataSave Then
                            If GetAlarmAreaRate(CType(cm, Class2354)) = 0 Then
                                bIsUseAlarmArea = True
                                Exit For
                            End If
                        End If
                    Next
                    If bIsUseAlarmArea Then
                        If MsgBox(My.Resources.FormStartStop_Res.Res_AlarmAreaConfirm & vbCrLf & vbCrLf & _
                        My.Resources.FormStartStop_Res.Res_QuestionStart, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Return
                        End If
                    End If

                    'FTPクライアント
                    '2354がFTPクライアントの場合
                    Dim bIsFtpClient As Boolean = False
                    ' Asks for confirmation when any type-16 module has its FTP client in use
                    ' while its effective CSV save is off.
                    For Each cm As ClassComModule In SystemManager.GetAllComModule()
                        If cm.ModuleType = 16 AndAlso CType(cm, Class2354).Is2354ForFtpClientAndSntpClient Then
                            If CType(cm, Class2354).GetFtpClientSetting().fUse Then
                                'FTPクライアントONの2354にCSVセーブの設定がONになっていないかどうか
                                If Not IsCsvSave(CType(cm, Class2354)) Then
                                    bIsFtpClient = True
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                    If bIsFtpClient Then
                        If MsgBox(My.Resources.FormStartStop_Res.Res_FtpClientConfirm & vbCrLf & vbCrLf & _
                        My.Resources.FormStartStop_Res.Res_QuestionStart, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Return
                        End If
                    End If

                    'コントロールの無効化
                    ModuleFormTool.ControlEnabled(Me, False, EnabledBackup)

                    ModuleList = SystemManager.GetAllComModule()
                    Dim Recv2354Status As New ClassThreadRecv2354Status(ModuleList)
                    AddHandler Recv2354Status.RecvCompleted, AddressOf Recv2354Status_Completed2
                    Recv2354Status.Start(AddressOf IsCancel)

                Else
                    '記録開始
                    AddHandler rm.RecordStartStopCompleted, AddressOf RecordStartCompleted
                    'コントロールの無効化
                    ModuleFormTool.ControlEnabled(Me, False, EnabledBackup)
                    If rm.RecordStart(Setting) = False Then
                        'スタートできない場合。
                        RecordStartCompleted(rm, False)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' On success the form shows a message, marks the setting as recording and closes. On failure
    ''' it only restores the controls so the user can try again.
    ''' </summary>
    Private Sub RecordStartCompleted(ByVal sender As ClassRecordManager, ByVal fResult As Boolean)
        RemoveHandler sender.RecordStartStopCompleted, AddressOf RecordStartCompleted

        If fResult Then
            '記録開始成功
            MsgBox(My.Resources.FormStartStop_Res.Res_RecordStart)

            Setting.Recording = True

            Me.Close()  'End Subだと「非表示」になるため
        Else
            ModuleFormTool.ControlEnabled(Me, True, EnabledBackup)
        End If
    End Sub

    ''' <summary>
    ''' Completion of the pre-start status read. With the system-extension setting, modules that are
    ''' already recording are left out of the check. If only low free space is reported, two Yes/No
    ''' prompts with No as default must both be answered Yes. That sets fExecFormatCF on every
    ''' type-16 module, not just the failing ones. Any other error selects the status tab, shows the
    ''' message and stops.
    ''' </summary>
    Private Sub Recv2354Status_Completed2(ByVal sender As ClassThreadRecv2354Status, ByVal CommStatus As Integer, ByVal SuccessList As List(Of Class2354))
        RemoveHandler sender.RecvCompleted, AddressOf Recv2354Status_Completed2

        '一覧クリア
        List2354Status.Items.Clear()
        lbl2354Status.Text = ""

        Dim SuccessList2 As List(Of Class2354)
        If ModuleAppSetting.SystemSettingRecordNotStop Then
            SuccessList2 = New List(Of Class2354)
            For Each cm As Class2354 In SuccessList
                If Not cm.Status2354.IsRecording Then
                    SuccessList2.Add(cm)
                End If
            Next
        Else
            SuccessList2 = New List(Of Class2354)(SuccessList)
        End If

        '2354状態取得
        Dim ErrStatus As Struct2354ErrorStatus = Update2354Status(SuccessList2)

        ModuleFormTool.ControlEnabled(Me, True, EnabledBackup)

        If ErrStatus.ErrorExist Then
            Dim ErrMsg As String = SetErrMessage(ErrStatus)
            ' Example: one module with low space and another with a communication failure is not a
            ' free-space-only case, so the start is refused.
            If ErrStatus.ErrorIsAvilableErrorOnly Then
                If MsgBox(ErrMsg, MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                    Return
                Else
                    ErrMsg = My.Resources.FormStartStop_Res.Res_Reconfirm2
                    If MsgBox(ErrMsg, MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                        Return
                    Else
                        Dim ModuleList() As ClassComModule = SystemManager.GetAllComModule()
                        For Each cm As ClassComModule In ModuleList
                            If cm.ModuleType = 16 Then
                                CType(cm, Class2354).fExecFormatCF = True
                            End If
                        Next
                    End If
                End If
            Else
                TabControl1.SelectTab(Tab2354)

                MsgBox(ErrMsg, MsgBoxStyle.Exclamation)
                Return
            End If
        End If

        Dim rm As ClassRecordManager = SystemManager.GetRecordManager
        AddHandler rm.RecordStartStopCompleted, AddressOf RecordStartCompleted

        'コントロールの無効化
        ModuleFormTool.ControlEnabled(Me, False, EnabledBackup)
        If rm.RecordStart(Setting) = False Then
            'スタートできない場合。
            RecordStartCompleted(rm, False)
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string when there are no errors. A free-space-only case gets its own
    ''' three-line message. Otherwise the message starts with a general line and adds a block for
    ''' each communication, mount or total-capacity flag; the free-space flag adds nothing in that
    ''' case.
    ''' </summary>
    Private Function SetErrMessage(ByVal ErrStatus As Struct2354ErrorStatus) As String
        Dim Msg As String = ""
        If Not ErrStatus.ErrorExist Then
            Return Msg
        End If

        If ErrStatus.ErrorIsAvilableErrorOnly Then
            If ErrStatus.CFAvailableError Then
                Msg = My.Resources.FormStartStop_Res.Res_CFAvailableError1 & vbCrLf & _
                      My.Resources.FormStartStop_Res.Res_CFAvailableError2 & vbCrLf & _
                      My.Resources.FormStartStop_Res.Res_CFAvailableError3
            End If
        Else
            Msg = My.Resources.FormStartStop_Res.Res_ErrorExist1
            If ErrStatus.CommError Then
                Msg &= vbCrLf & My.Resources.FormStartStop_Res.Res_CommError
            End If
            If ErrStatus.CFMountError Then
                Msg &= vbCrLf & My.Resources.FormStartStop_Res.Res_CFMountError1 & vbCrLf & _
                       My.Resources.FormStartStop_Res.Res_CFMountError2 & vbCrLf
            End If
            If ErrStatus.CFTotalError Then
                Msg &= vbCrLf & My.Resources.FormStartStop_Res.Res_CFTotalError1 & vbCrLf & _
                           My.Resources.FormStartStop_Res.Res_CFTotalError2
            End If
        End If

        Return Msg
    End Function

    ''' <summary>
    ''' Error flags collected over all modules by Update2354Status. ErrorExist is true if any flag
    ''' is set. ErrorIsAvilableErrorOnly is true only when CFAvailableError is set and the other
    ''' three are clear.
    ''' </summary>
    Private Structure Struct2354ErrorStatus
        Public CFAvailableError As Boolean
        Public CFTotalError As Boolean
        Public CommError As Boolean
        Public CFMountError As Boolean

        Public Sub init()
            CFAvailableError = False
            CFTotalError = False
            CommError = False
            CFMountError = False
        End Sub
        Public Function ErrorExist() As Boolean
            Return CFAvailableError Or CFTotalError Or CommError Or CFMountError
        End Function
        Public Function ErrorIsAvilableErrorOnly() As Boolean
            If Not CFAvailableError Then
                Return False
            End If
            Return Not (CFTotalError Or CommError Or CFMountError)
        End Function
    End Structure

    ''' <summary>
    ''' Disables the controls and attaches RecordStopCompleted before asking the record manager to
    ''' stop.
    ''' </summary>
    Private Sub RecordStop(ByVal rm As ClassRecordManager)
        ModuleFormTool.ControlEnabled(Me, False, EnabledBackup)

        AddHandler rm.RecordStartStopCompleted, AddressOf RecordStopCompleted
        rm.RecordStop()
    End Sub
    ''' <summary>
    ''' On failure the controls are restored and the form stays open. On success the form shows a
    ''' message, clears the Recording flag and closes.
    ''' </summary>
    Private Sub RecordStopCompleted(ByVal sender As ClassRecordManager, ByVal fResult As Boolean)
        RemoveHandler sender.RecordStartStopCompleted, AddressOf RecordStopCompleted

        If Not fResult Then
            ModuleFormTool.ControlEnabled(Me, True, EnabledBackup)
            Return
        End If

        '完了メッセージを表示
        MsgBox(My.Resources.FormStartStop_Res.Res_RecordStop)

        Setting.Recording = False

        Me.Close()  'End Subだと「非表示」になるため
    End Sub

    ''' <summary>
    ''' In simulation the collection is skipped and the stop runs at once. Otherwise the stop waits
    ''' for CollectCompleted, and then RecordStop takes over.
    ''' </summary>
    Private Sub RecordStopAfterCollect(ByVal rm As ClassRecordManager, ByVal StopDate As DateTime)
        If ModuleSystem.SIMULATION Then
            RecordStop(rm)
            Return
        End If

        'コントロールの無効化
        ModuleFormTool.ControlEnabled(Me, False, EnabledBackup)
        AddHandler rm.CollectCompleted, AddressOf RecordCollectCompleted
        rm.DataCollect(StopDate, False, False)
    End Sub

    ''' <summary>
    ''' The completion event carries no result, so the stop always follows the collection.
    ''' </summary>
    Private Sub RecordCollectCompleted(ByVal sender As ClassRecordManager)
        RemoveHandler sender.CollectCompleted, AddressOf RecordCollectCompleted

        '記録停止
        RecordStop(sender)
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        'フォームを閉じる
        Close()
    End Sub

    ''' <summary>
    ''' Cancelling the dialog leaves the folder text unchanged, and the dialog is disposed either
    ''' way.
    ''' </summary>
    Private Sub ButtonFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFolder.Click
        Dim d As New System.Windows.Forms.FolderBrowserDialog
        '初期選択フォルダ設定
        d.SelectedPath = TextFolder.Text

        '新規作成ボタンを付ける
        d.ShowNewFolderButton = True
        '説明テキスト設定
        d.Description = My.Resources.FormStartStop_Res.Res_Description

        'ダイアログボックスを表示する
        If d.ShowDialog = DialogResult.OK Then
            TextFolder.Text = d.SelectedPath
        End If

        'ダイアログボックスを破棄する
        d.Dispose()

    End Sub

    ''' <summary>
    ''' The interval group, the mode group and the notice label follow CheckCommon.
    ''' </summary>
    Private Sub CheckCommon_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckCommon.CheckedChanged
        Dim b As Boolean = CheckCommon.Checked

        Me.GroupInterval.Enabled = b
        Me.GroupRecMode.Enabled = b
        Me.lblRecordNotice.Enabled = b
    End Sub

    ''' <summary>
    ''' Both radios raise this handler, and each call reads RadioTime, so the outcome does not
    ''' depend on which radio raised it. A timed start defaults to the next full hour.
    ''' </summary>
    Private Sub RadioStart_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioTime.CheckedChanged, RadioSoon.CheckedChanged
        Dim b As Boolean = RadioTime.Checked

        'yyyy/MM/dd HH:mm
        LabelStart.Enabled = b
        ControlStart.Enabled = b

        If b Then
            ControlStart.DateTime = GetDateNextHour()
        Else
            ControlStart.DateTime = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The stop time defaults to the next full hour plus one day. CheckStop and CheckStopTimer
    ''' clear each other, and unchecking one does not change the other.
    ''' </summary>
    Private Sub CheckStop_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckStop.CheckedChanged
        Dim b As Boolean = CheckStop.Checked

        'yyyy/MM/dd HH:mm
        LabelStop.Enabled = b
        ControlStop.Enabled = b

        If b Then
            ControlStop.DateTime = GetDateNextHour.AddDays(1)

            '秒数かチェックは排他
            CheckStopTimer.Checked = False
        Else
            ControlStop.DateTime = Nothing
        End If
    End Sub

    Private Sub CheckStopTimer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckStopTimer.CheckedChanged
        Dim b As Boolean = CheckStopTimer.Checked

        '秒数の表示
        PanelStopSec.Enabled = b

        If b Then
            CheckStop.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Uses the same "REC" plus date and time format as DispSetting. Selecting and focusing the box
    ''' puts it ready for the Enter key handled in TextFile_KeyPress.
    ''' </summary>
    Private Sub CreateFileName()
        Dim dtNow As DateTime = Now()
        TextFile.Text = "REC" & dtNow.ToString(ModuleString.getDateFormat(True, True, True, True, "", False)) & dtNow.ToString("HHmm")

        '選択状態にする
        TextFile.Select()
        TextFile.Focus()
    End Sub

    ''' <summary>
    ''' Enter (ChrW(13)) starts or stops only when the stop timer is checked.
    ''' </summary>
    Private Sub TextFile_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextFile.KeyPress
        'エンターキーが押された時
        If CheckStopTimer.Checked AndAlso e.KeyChar = Microsoft.VisualBasic.ChrW(13) Then
            RecordStartStop()
        End If
    End Sub

    ''' <summary>
    ''' Removes the minutes and seconds, then adds an hour; milliseconds stay. For example,
    ''' 14:37:25.300 becomes 14:00:00.300 and then 15:00:00.300.
    ''' </summary>
    Private Function GetDateNextHour() As DateTime
        Dim dtStartMinimal As DateTime = Now()
        dtStartMinimal = dtStartMinimal.AddMinutes(-dtStartMinimal.Minute)
        dtStartMinimal = dtStartMinimal.AddSeconds(-dtStartMinimal.Second)
        dtStartMinimal = dtStartMinimal.AddHours(1)

        Return dtStartMinimal
    End Function

    '2354固有設定がチェックされた場合
    Private Sub Check2354Record_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check2354Record.CheckedChanged
        Dim b As Boolean = Check2354Record.Checked

        Control2354Record1.Enabled = b
    End Sub

    ''' <summary>
    ''' Stacks the groups 10 pixels apart below GroupRec, with GroupMemory only when configured. The
    ''' tab control is sized to the result, and the buttons are placed below it. For example,
    ''' GroupRec at Top 10 with Height 100 gives 120; with the memory group hidden, a 60-high start
    ''' group sits at 120 and the stop group at 190, giving 260. The form height then grows to fit.
    ''' </summary>
    Private Sub InitVisible()
        Dim YBasic As Integer = 10
        With Me.GroupRec
            .Visible = True
            YBasic = .Top + .Height + 10
        End With
        With Me.GroupMemory
            .Visible = ModuleAppSetting.DispMemoryFullStopConfig
            If .Visible Then
                .Top = YBasic
                YBasic += .Height + 10
            End If
        End With
        With Me.GroupStart
            .Visible = True
            .Top = YBasic
            YBasic += .Height + 10
        End With
        With Me.GroupStop
            .Visible = True
            .Top = YBasic
            YBasic += .Height + 10
        End With
        With Me.TabControl1
            .Height = YBasic + 10 + .ItemSize.Height
            YBasic = .Top + .Height + 10
        End With

        Me.ButtonStartStop.Top = YBasic
        Me.ButtonClose.Top = YBasic
        Me.LabelNotStop.Top = YBasic
        YBasic += Me.LabelNotStop.Height + 10

        ' The form's height minus its client height is the border and caption size, so the client
        ' area becomes exactly YBasic.
        Me.Height = Me.Height - Me.ClientRectangle.Height + YBasic

        If Not _2354Exist() Then
            TabControl1.TabPages.Remove(Tab2354)
        End If

        Dim Enable As Boolean = True
        Dim ModuleList() As ClassComModule = SystemManager.GetAllComModule()
        For Each cm As ClassComModule In ModuleList
            ' The alarm data area stays enabled only if every Class2354 supports alarm data save;
            ' with no such modules it stays enabled.
            If TypeOf cm Is Class2354 Then
                If Not CType(cm, Class2354).Is2354AlarmDataSave Then
                    Enable = False
                    Exit For
                End If
            End If
        Next
        Control2354Record1.GroupAlarmDataArea.Enabled = Enable
    End Sub

    ''' <summary>
    ''' Returns True on the first comm module whose ModuleType is 16.
    ''' </summary>
    Private Function _2354Exist() As Boolean
        Dim ModuleList() As ClassComModule = SystemManager.GetAllComModule()
        For Each cm As ClassComModule In ModuleList
            If cm.ModuleType = 16 Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' While ControlEnabled2354 holds saved states, any tab change jumps back to Tab2354.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If EnabledBackup2354 IsNot Nothing AndAlso EnabledBackup2354.Length > 0 Then
            TabControl1.SelectTab(Tab2354)
        End If
    End Sub

    ''' <summary>
    ''' Below 5 seconds, the average and inst/ave radios are always disabled, because bEnabled
    ''' starts False. Only after loading is instant mode forced, so a stored mode is shown unchanged
    ''' while loading. For example, 2 seconds disables them and 10 seconds enables them.
    ''' </summary>
    Private Sub ComboInterval_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboInterval.SelectedIndexChanged
        Dim bEnabled As Boolean

        If H2300.GetIntervalSec(ComboInterval.SelectedIndex) < 5 Then
            '2秒～4秒の場合、瞬時値記録にする
            If Not fFormLoading Then
                RadioInst.Checked = True
                bEnabled = False
            Else
                If Not RadioInst.Checked Then
                    bEnabled = False
                End If
            End If
        Else
            bEnabled = True
        End If

        '記録モードを2秒～4秒の場合無効にする
        RadioAve.Enabled = bEnabled
        RadioInstAve.Enabled = bEnabled
    End Sub

    ''' <summary>
    ''' Sets every caption from the form's resources; the constructor calls it before any setting is
    ''' displayed.
    ''' </summary>
    Private Sub InitResources()
        Me.GroupRec.Text = My.Resources.FormStartStop_Res.Res_Rec
        lblRecordNotice.Text = My.Resources.FormStartStop_Res.Res_RecordNotice1
        Me.CheckCommon.Text = My.Resources.FormStartStop_Res.Res_Common
        Me.GroupRecMode.Text = My.Resources.FormStartStop_Res.Res_RecMode
        Me.RadioInstAve.Text = My.Resources.FormStartStop_Res.Res_InstAve
        Me.RadioAve.Text = My.Resources.FormStartStop_Res.Res_Ave
        Me.RadioInst.Text = My.Resources.FormStartStop_Res.Res_Inst
        Me.GroupInterval.Text = My.Resources.FormStartStop_Res.Res_Interval
        Me.GroupMemory.Text = My.Resources.FormStartStop_Res.Res_Memory
        Me.RadioStop.Text = My.Resources.FormStartStop_Res.Res_Stop
        Me.RadioOverWrite.Text = My.Resources.FormStartStop_Res.Res_OverWrite
        Me.GroupStart.Text = My.Resources.FormStartStop_Res.Res_StartMethod
        Me.LabelStart.Text = My.Resources.FormStartStop_Res.Res_Start
        Me.RadioTime.Text = My.Resources.FormStartStop_Res.Res_Time
        Me.RadioSoon.Text = My.Resources.FormStartStop_Res.Res_Soon
        Me.GroupStop.Text = My.Resources.FormStartStop_Res.Res_StopMethod
        Me.CheckStop.Text = My.Resources.FormStartStop_Res.Res_StopSpecify
        Me.LabelStop.Text = My.Resources.FormStartStop_Res.Res_StopTime
        Me.ButtonClose.Text = My.Resources.FormStartStop_Res.Res_Close
        Me.ButtonFolder.Text = My.Resources.FormStartStop_Res.Res_Folder
        Me.LabelFile.Text = My.Resources.FormStartStop_Res.Res_File
        Me.LabelFolder.Text = My.Resources.FormStartStop_Res.Res_SaveFolder
        Me.GroupAlarm.Text = My.Resources.FormStartStop_Res.Res_Alarm
        lblAlarmNotice.Text = My.Resources.FormStartStop_Res.Res_AlarmNotice1
        Me.CheckSaveAlarm.Text = My.Resources.FormStartStop_Res.Res_SaveAlarm
        Me.CheckOutWaveCSV.Text = My.Resources.FormStartStop_Res.Res_WaveCSV
        Me.LabelNotStop.Text = My.Resources.FormStartStop_Res.Res_NotStop1
        Me.TabBasic.Text = My.Resources.FormStartStop_Res.Res_Basic
        Me.TabApp.Text = My.Resources.FormStartStop_Res.Res_App
        Me.Group2321.Text = My.Resources.FormStartStop_Res.Res_2321
        lbl2321Notice.Text = My.Resources.FormStartStop_Res.Res_2321Notice
        Me.Tab2354.Text = My.Resources.FormStartStop_Res.Res_2354
        Me.ColumnID.Text = My.Resources.FormStartStop_Res.Res_ID
        Me.ColumnOneDay.Text = My.Resources.FormStartStop_Res.Res_OneDay
        Me.ColumnAvailable.Text = My.Resources.FormStartStop_Res.Res_Available
        Me.ColumnCount.Text = My.Resources.FormStartStop_Res.Res_Count
        Me.ColumnRec.Text = My.Resources.FormStartStop_Res.Res_Rec1
        Me.Button2354Status.Text = My.Resources.FormStartStop_Res.Res_2354Status
        Me.Check2354Record.Text = My.Resources.FormStartStop_Res.Res_2354Record
        'タイトル
        Me.Text = My.Resources.FormStartStop_Res.Res_Title
    End Sub

    ''' <summary>
    ''' Column order of List2354Status, matching the order in which Update2354Status adds sub-items.
    ''' </summary>
    Private Enum EnumList2354Status
        ID
        OneDayFileSize
        CFAvailable
        Count
        RecordStatus
    End Enum
End Class
