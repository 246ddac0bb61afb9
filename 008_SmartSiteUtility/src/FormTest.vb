' A hidden settings and maintenance dialog. The constructor copies values from ModuleAppSetting
' into check boxes and numeric fields. Only ButtonOK_Click writes them back, so Cancel leaves
' stored settings untouched. The action buttons on the tabs are different: after confirmation
' boxes they act on the measurement and communication modules at once, and closing without OK does
' not undo them. Long actions disable TabControl1 while they run. fDoInitialize and fLoading let
' change handlers tell programmatic updates made during construction apart from user edits.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Data
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject.ModuleRecord

Friend Class FormTest
    ''' <summary>
    ''' Module arrays handed in by the caller, which most action buttons iterate. The PC alarm
    ''' filter and the start-date fixup in Button2_Click use SystemManager.GetAllMeasModule instead.
    ''' </summary>
    Private MeasModule() As ClassMeasModule
    Private ComModule() As ClassComModule
    ''' <summary>
    ''' Captured once in the constructor from SysMain. The maintenance and version-up dialogs fetch
    ''' the current manager again rather than using this field.
    ''' </summary>
    Private SystemManager As ClassSystemManager

    ''' <summary>
    ''' True from construction until the Shown event, so handlers can ignore CheckedChanged events
    ''' raised while controls are being filled.
    ''' </summary>
    Private fLoading As Boolean
    ''' <summary>
    ''' Raised only inside the constructor, around the block that copies stored values into
    ''' controls. CheckRadioLog_CheckedChanged reads it to suppress its notice.
    ''' </summary>
    Private fDoInitialize As Boolean            'UIにデータを反映中
    ''' <summary>
    ''' Starts False and is set True only by double-clicking GroupBox7. It is then passed to
    ''' MakeRecDummyFile, and nothing resets it for the life of the form.
    ''' </summary>
    Private ForReport As Boolean

#Region " フォームの初期化・管理 "
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="MeasModules">計測モジュールの配列</param>
    ''' <param name="ComModules">通信モジュールの配列</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal MeasModules() As ClassMeasModule, ByVal ComModules() As ClassComModule)

        'この呼び出しは、Windows フォーム デザイナで必要です。
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()

        ' The scaling mode is set before InitializeComponent and the default font after it, so the
        ' font applies to controls the designer has already created.
        ModuleFormTool.DefaultFontSetting(Me)

        ' Both flags go up before any control value is set, because assigning Checked in code
        ' raises CheckedChanged just as a click does.
        fLoading = True
        InitResources()
        fDoInitialize = True
        MeasModule = MeasModules
        ComModule = ComModules
        SystemManager = SysMain.GetCurrentSystemManager

        DateTimePicker1.Format = DateTimePickerFormat.Custom
        ' The picker shows the application's date format with "-" as separator, followed by a
        ' 24-hour time with seconds.
        DateTimePicker1.CustomFormat = ModuleString.getDateFormat(True, True, True, False, "-", False) + " HH:mm:ss"

        With ModuleAppSetting.HighLevelSetting
            CheckIntAlarm.Checked = .fDispIntAlarmWatch
            CheckInteg.Checked = .fDispIntegMonitor
            CheckZeroSuppress.Checked = .fDispZeroSuppress
            CheckAlarmAtRecInterval.Checked = .fDispAlarmAtRecInterval
            Check2304EdgeSelect.Checked = .fDisp2304EdgeSelect
            Check2305PreHeat.Checked = .fDisp2305PreHeat
            Check2341OperatingTime.Checked = .fDisp2341OperatingTime
            CheckLoginMode.Checked = .fDispLoginMode
        End With
        CheckLanEveryDisconnect.Checked = ModuleAppSetting.LanEveryDisconnect
        CheckLanRetryOnConnectError.Checked = ModuleAppSetting.LanRetryOnConnectError
        CheckRecordNotStop.Checked = ModuleAppSetting.SystemSettingRecordNotStop
        chkDispMemoryFullStop.Checked = ModuleAppSetting.DispMemoryFullStopConfig
        CheckDispVirtualModule.Checked = ModuleAppSetting.DispVirtualCalcModule
        CheckDispExtApp.Checked = ModuleAppSetting.DispExtAppSetting
        CheckWaveCollect.Checked = ModuleAppSetting.SystemSettingRecordNotWave
        CheckToolBar.Checked = ModuleAppSetting.ToolBarEmphasisSetting
        CheckNoSuperscriptionRecord.Checked = ModuleAppSetting.NoSuperscriptionRecordSetting
        CheckDivideRecFolder.Checked = ModuleAppSetting.DivideRecFolderForComModule
        CheckNewMailForm.Checked = ModuleAppSetting.UseNewMailForm
        Check2354MsgDisable.Checked = ModuleAppSetting.Disable2354CfErrorWarning

        With ModuleAppSetting.RadioLogSetting
            CheckRadioLog.Checked = .Enabled
            ' Setting Value outside the control's Minimum..Maximum throws
            ' ArgumentOutOfRangeException, and the exception is swallowed here. An out-of-range
            ' stored interval therefore leaves the designer value in the field, and OK will save
            ' that value.
            Try
                NumIntervalMinute.Value = .IntervalMinute
            Catch ex As Exception
            End Try
        End With
        With ModuleAppSetting.ServerSetting
            ' The two radio buttons mirror one Boolean; only RadioServerHold is read back on OK.
            RadioServerNormal.Checked = Not .fMeasValueHoldInAlarm
            RadioServerHold.Checked = .fMeasValueHoldInAlarm
        End With

        GroupServer.Visible = Module9768Option.IsServerEnabled
        ' These option checks run after the stored values are loaded, so they override them on
        ' screen. Pressing OK then persists the forced True values.
        If Module9768Option.IsOptionDravoNorEnabled Then
            CheckWaveCollect.Checked = True
        End If
        If Module9768Option.IsOptionRecordLimit Then
            CheckToolBar.Checked = True
            CheckNoSuperscriptionRecord.Checked = True
        End If

        ' Maintenance is unavailable in simulation. Dummy record creation needs simulation and an
        ' active recording on the current system manager.
        ButtonMaintenance.Enabled = Not SIMULATION
        Button2.Enabled = SIMULATION AndAlso SystemManager.IsRecording()

        ' From here on, CheckedChanged events are treated as user edits.
        fDoInitialize = False
    End Sub

    Private Sub FormTest_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        fLoading = False
    End Sub
#End Region

#Region " OKボタン、閉じるボタン "
    ''' <summary>
    ''' OKボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>隠し設定情報を保存して閉じます</remarks>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' The whole HighLevelSetting is read, changed and assigned back, so any of its fields this
        ' form does not show keep their stored values.
        Dim HighLevel As ClassSSUSetting.StructHighLevelSetting = ModuleAppSetting.HighLevelSetting    '上のレベルまで保持されているデータをいったんコピーして、ここの設定値を入れる
        With HighLevel
            .fDispIntAlarmWatch = CheckIntAlarm.Checked
            .fDispIntegMonitor = CheckInteg.Checked
            .fDispZeroSuppress = CheckZeroSuppress.Checked
            .fDispAlarmAtRecInterval = CheckAlarmAtRecInterval.Checked
            .fDisp2304EdgeSelect = Check2304EdgeSelect.Checked
            .fDisp2305PreHeat = Check2305PreHeat.Checked
            .fDisp2341OperatingTime = Check2341OperatingTime.Checked
            .fDispLoginMode = CheckLoginMode.Checked
        End With
        ModuleAppSetting.HighLevelSetting = HighLevel
        ModuleAppSetting.LanEveryDisconnect = CheckLanEveryDisconnect.Checked
        ModuleAppSetting.LanRetryOnConnectError = CheckLanRetryOnConnectError.Checked
        ModuleAppSetting.SystemSettingRecordNotStop = CheckRecordNotStop.Checked
        ModuleAppSetting.DispMemoryFullStopConfig = chkDispMemoryFullStop.Checked
        ModuleAppSetting.DispVirtualCalcModule = CheckDispVirtualModule.Checked
        ModuleAppSetting.DispExtAppSetting = CheckDispExtApp.Checked
        ModuleAppSetting.SystemSettingRecordNotWave = CheckWaveCollect.Checked
        ModuleAppSetting.ToolBarEmphasisSetting = CheckToolBar.Checked
        ModuleAppSetting.NoSuperscriptionRecordSetting = CheckNoSuperscriptionRecord.Checked
        ModuleAppSetting.DivideRecFolderForComModule = CheckDivideRecFolder.Checked
        ModuleAppSetting.UseNewMailForm = CheckNewMailForm.Checked
        ModuleAppSetting.Disable2354CfErrorWarning = Check2354MsgDisable.Checked
        ' RadioLog and Server follow the same pattern: read from ModuleAppSetting, modify, then
        ' assign back through the property.
        Dim RadioLog As ClassSSUSetting.ClassRadioLogSetting = ModuleAppSetting.RadioLogSetting
        With RadioLog
            .Enabled = CheckRadioLog.Checked
            ' CInt rounds the Decimal value to the nearest integer, with halves going to the even
            ' neighbour.
            .IntervalMinute = CInt(NumIntervalMinute.Value)
        End With
        ModuleAppSetting.RadioLogSetting = RadioLog
        Dim Server As ClassSSUSetting.ClassServerSetting = ModuleAppSetting.ServerSetting
        With Server
            .fMeasValueHoldInAlarm = RadioServerHold.Checked
        End With
        ModuleAppSetting.ServerSetting = Server

        Close()
    End Sub

    ''' <summary>
    ''' Closes without writing anything to ModuleAppSetting.
    ''' </summary>
    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Close()
    End Sub
#End Region

#Region " モジュール設定 "
    '式書き換え移動処理
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Two confirmations must be accepted, and both default to Cancel. AndAlso keeps the second
        ' box from appearing when the first is cancelled.
        If MsgBox(My.Resources.FormTest_Res.Res_AlarmSetMove1 + vbCrLf + My.Resources.FormTest_Res.Res_AlarmSetMove2, MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Ok AndAlso MsgBox(My.Resources.FormTest_Res.Res_Really, MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Ok Then
            TabControl1.Enabled = False
            StartPCAlarmToIntAlarm()
            MsgBox(My.Resources.FormTest_Res.Res_AlarmSetMoveEnd)
            TabControl1.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Only modules that SysDefine reports as 2300 measurement modules are cast to
    ''' Class2300MeasModule; the check keeps other module types away from the cast.
    ''' </summary>
    Private Sub StartPCAlarmToIntAlarm()
        Dim Module2300 As ClassMeasModule
        For Each Module2300 In MeasModule
            If SysDefine.Is2300MeasModule(Module2300.ModuleType) Then
                CType(Module2300, Class2300MeasModule).CopyPCAlarmToIntAlarm()
            End If
        Next
    End Sub

    Private Sub ButtonAlarmInt2Pc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonAlarmInt2Pc.Click
        If MsgBox(My.Resources.FormTest_Res.Res_MsgAlarmInt2Pc, MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Ok AndAlso MsgBox(My.Resources.FormTest_Res.Res_Really, MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Ok Then
            TabControl1.Enabled = False
            ' Unlike StartPCAlarmToIntAlarm, CopyIntAlarmToPCAlarm is called on every measurement
            ' module through the base class, with no type filter.
            For Each Module2300 As ClassMeasModule In MeasModule
                Module2300.CopyIntAlarmToPCAlarm()
            Next
            MsgBox(My.Resources.FormTest_Res.Res_AlarmSetMoveEnd)
            TabControl1.Enabled = True
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If MsgBox(My.Resources.FormTest_Res.Res_Gather1Confirm1 + vbCrLf + vbCrLf + My.Resources.FormTest_Res.Res_Gather1Confirm2 + vbCrLf + My.Resources.FormTest_Res.Res_Gather1Confirm3, MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then

            ' The picker time is converted to H2300's integer time so it can be rounded against
            ' each module's interval in seconds.
            Dim Str2300 As Integer = H2300.To2300Time(DateTimePicker1.Value)
            Dim MeasModule As ClassMeasModule

            TabControl1.Enabled = False
            ' The local MeasModule shadows the field, so Me.MeasModule is needed to reach the
            ' array.
            For Each MeasModule In Me.MeasModule
                Dim CollectSetting As ClassCollectionSetting = MeasModule.GetCollectionSetting()
                ' Modules that are not recording keep their collection setting unchanged.
                If CollectSetting.Recording Then
                    ' Integer division rounds down to a whole interval, then one interval is
                    ' added, giving the next boundary strictly after the picked time. With Str2300
                    ' 1000 and IntervalSec 300, 1000\300 is 3, so the result is 1200; exactly 900
                    ' also gives 1200. IntervalSec must be nonzero, because integer division by
                    ' zero throws.
                    Dim Str2300Next As Integer = (Str2300 \ CollectSetting.IntervalSec + 1) * CollectSetting.IntervalSec
                    CollectSetting.NextDate = H2300.ToDate(Str2300Next)
                    MeasModule.SetCollectionSetting(CollectSetting)
                End If
            Next
            MsgBox(My.Resources.FormTest_Res.Res_TimeOperation)
            TabControl1.Enabled = True
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If MsgBox(My.Resources.FormTest_Res.Res_AlarmDataCollectConfirm, MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            'アラームは2300系のみ
            Dim Module2300 As ClassMeasModule
            TabControl1.Enabled = False
            For Each Module2300 In Me.MeasModule
                ' Non-2300 modules are skipped before the cast below.
                If Not SysDefine.Is2300MeasModule(Module2300.ModuleType) Then Continue For
                Dim Setting As New Module2300MeasModule.ClassAlarmCollectSetting
                ' Each 2300 module gets a fresh ClassAlarmCollectSetting with CollectedAlarmNo set
                ' to Integer.MaxValue, replacing its previous setting object.
                Setting.CollectedAlarmNo = Integer.MaxValue
                CType(Module2300, Class2300MeasModule).AlarmCollectSetting = Setting
            Next
            MsgBox(My.Resources.FormTest_Res.Res_AlarmDataCollectEnd)
            TabControl1.Enabled = True
        End If
    End Sub

    Private Sub ButtonMaintenance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMaintenance.Click
        ' The dialog is disposed explicitly, because a form shown with ShowDialog is not disposed
        ' when it closes.
        Dim Dialog As New DialogMaintenance(SysMain.GetCurrentSystemManager, Nothing)
        Dialog.ShowDialog()
        Dialog.Dispose()
    End Sub
    Private Sub ButtonModuleVerup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonModuleVerup.Click
        Dim Dialog As New DialogVersionUp(SysMain.GetCurrentSystemManager, Nothing, False)
        Dialog.ShowDialog()
        Dialog.Dispose()
    End Sub

    Private Sub ButtonWriteVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWriteVersion.Click
        If MsgBox(My.Resources.FormTest_Res.Res_Version, MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            For Each MeasModule As ClassMeasModule In Me.MeasModule
                ' Only 2300 measurement modules whose Version is below &H384 are rewritten, each
                ' to &H383. Modules at &H384 or above are left alone.
                If SysDefine.Is2300MeasModule(MeasModule.ModuleType) AndAlso MeasModule.Version < &H384 Then
                    CType(MeasModule, Class2300MeasModule).WriteVersion(&H383)
                End If
            Next
            ' Communication modules of the 2300 family get &H383 written with no version check.
            For Each ComModule As ClassComModule In Me.ComModule
                If SysDefine.Is2300ComModule(ComModule.ModuleType) Then
                    CType(ComModule, Class235x).WriteVersion(&H383)
                End If
            Next
            MsgBox(My.Resources.FormTest_Res.Res_Version2)
        End If
    End Sub
#End Region

#Region " 記録 "
    ''' <summary>隠し設定・ダミー記録のの作成の注意文をダブルクリックで表示</summary>
    Private Sub GroupBox7_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox7.DoubleClick
        ' Works once: the note is appended on the first double-click only, and ForReport stays
        ' True afterwards.
        If ForReport = False Then
            ForReport = True
            GroupBox7.Text = GroupBox7.Text + My.Resources.FormTest_Res.Res_ReportNote
        End If
    End Sub

    ''' <summary>
    ''' Builds dummy record files over the DateTimeRecStart..DateTimeRecStop range, then moves
    ''' record start dates back to midnight of the start day.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If MsgBox(My.Resources.FormTest_Res.Res_RecordNote, MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            Dim ComModule As ClassComModule
            Dim fModify As Boolean
            Dim TempDate As Date

            TabControl1.Enabled = False
            ' OK and Close are disabled as well, so the form cannot be closed while files are
            ' being generated.
            ButtonOK.Enabled = False
            ButtonCancel.Enabled = False

            For Each ComModule In Me.ComModule
                If SysDefine.Is2300ComModule(ComModule.ModuleType) Then
                    ' The handler is attached only for the duration of each call, so that module's
                    ' progress text reaches LabelDoDummy. It is detached right after, leaving no
                    ' handler behind on the module.
                    AddHandler ComModule.DebugMessage, AddressOf ComModule_Message
                    CType(ComModule, Class235x).MakeRecDummyFile(DateTimeRecStart.Value, DateTimeRecStop.Value, ForReport)
                    RemoveHandler ComModule.DebugMessage, AddressOf ComModule_Message
                End If
            Next
            ' 864000000000 ticks is one day (10,000,000 ticks per second times 86400 seconds).
            ' Dividing and multiplying back drops the time of day, so 14:30 becomes 00:00 of the
            ' same day. The result has DateTimeKind.Unspecified.
            TempDate = New Date((DateTimeRecStart.Value.Ticks \ 864000000000L) * 864000000000L)   'その日の00:00:00に直すため
            ' fModify is read after construction. When it stays False, no start dates are touched,
            ' but the file is still written below.
            Dim HrpFile As ClassHrpFile = New ClassHrpFile(SystemManager.GetRecordManager.HrpFile, fModify)
            If fModify Then
                For Each MeasModule As ClassMeasModule In SystemManager.GetAllMeasModule()
                    ' Every measurement module's start date in the HRP file is set to that
                    ' midnight, whether or not the module is recording.
                    HrpFile.SetStartDate(MeasModule.ComID, MeasModule.ModuleID, TempDate, True)
                    Dim CollectSetting As ClassCollectionSetting = MeasModule.GetCollectionSetting()
                    ' Start dates only ever move earlier, never later. A recording start of 09:00
                    ' on the same day moves to 00:00; one on an earlier day stays.
                    If CollectSetting.Recording AndAlso CollectSetting.StartDate > TempDate Then
                        CollectSetting.StartDate = TempDate
                        MeasModule.SetCollectionSetting(CollectSetting)
                    End If
                Next
            End If
            HrpFile.WriteFile()

            TabControl1.Enabled = True
            ButtonOK.Enabled = True
            ButtonCancel.Enabled = True
            MsgBox(My.Resources.FormTest_Res.Res_RecordNote2)
        End If
    End Sub

    ''' <summary>
    ''' Raised from the loop in Button2_Click on the UI thread. Refresh repaints the label at once,
    ''' since the loop gives queued paint messages no chance to run.
    ''' </summary>
    Private Sub ComModule_Message(ByVal sender As ClassComModule, ByVal Str As String)
        LabelDoDummy.Text = Str
        LabelDoDummy.Refresh()
    End Sub

    ''' <summary>
    ''' The interval is editable only while the log is enabled.
    ''' </summary>
    Private Sub CheckRadioLog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckRadioLog.CheckedChanged
        NumIntervalMinute.Enabled = CheckRadioLog.Checked
        ' The notice appears only when the user ticks the box. During construction fDoInitialize
        ' suppresses it, and unticking never shows it.
        If Not fDoInitialize AndAlso NumIntervalMinute.Enabled Then
            MsgBox(My.Resources.FormTest_Res.Res_LogChanged, MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub CheckRecordNotStop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckRecordNotStop.CheckedChanged
        If fLoading Then Return

    End Sub

    Private Sub ButtonFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFilter.Click
        If MsgBox(My.Resources.FormTest_Res.Res_AlarmSettingNote, MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            Dim MeasModule As ClassMeasModule
            ButtonFilter.Enabled = False
            ' CInt rounds NumFilter to an Integer, and that single value goes to every module.
            Dim Filter As Integer = CInt(NumFilter.Value)
            ' Uses the system manager's full module list, not the array passed to the constructor.
            ' Only ButtonFilter is disabled meanwhile; the tabs stay usable.
            For Each MeasModule In SystemManager.GetAllMeasModule
                MeasModule.SetPcAlarmFilter(Filter)
            Next
            ButtonFilter.Enabled = True
            MsgBox(My.Resources.FormTest_Res.Res_AlarmSettingNote2)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Sets each caption from FormTest_Res. It is called from the constructor after
    ''' InitializeComponent, so these texts replace the designer's. Multi-part captions are joined
    ''' with vbCrLf to span several lines.
    ''' </summary>
    Private Sub InitResources()

        Button1.Text = My.Resources.FormTest_Res.Res_AlarmSetMove
        ButtonAlarmInt2Pc.Text = My.Resources.FormTest_Res.Res_AlarmInt2Pc
        Button3.Text = My.Resources.FormTest_Res.Res_Gather1
        Button4.Text = My.Resources.FormTest_Res.Res_Gather2
        CheckLanEveryDisconnect.Text = My.Resources.FormTest_Res.Res_LanEveryDisconnect1 + vbCrLf + My.Resources.FormTest_Res.Res_LanEveryDisconnect2
        GroupRec.Text = My.Resources.FormTest_Res.Res_Rec
        CheckDispExtApp.Text = My.Resources.FormTest_Res.Res_DispExtApp
        CheckRecordNotStop.Text = My.Resources.FormTest_Res.Res_RecordNotStop1 + vbCrLf + My.Resources.FormTest_Res.Res_RecordNotStop2 + vbCrLf + My.Resources.FormTest_Res.Res_RecordNotStop3

        Label1.Text = My.Resources.FormTest_Res.Res_RecDataGather1 + vbCrLf + My.Resources.FormTest_Res.Res_RecDataGather2 + vbCrLf + My.Resources.FormTest_Res.Res_RecDataGather3
        GroupBox2.Text = My.Resources.FormTest_Res.Res_ComSet
        CheckLanRetryOnConnectError.Text = My.Resources.FormTest_Res.Res_LanRetryOnConnectError1 + vbCrLf + My.Resources.FormTest_Res.Res_LanRetryOnConnectError2
        GroupBox3.Text = My.Resources.FormTest_Res.Res_ComModule
        CheckZeroSuppress.Text = My.Resources.FormTest_Res.Res_ZeroSuppress
        CheckAlarmAtRecInterval.Text = My.Resources.FormTest_Res.Res_ChkAlarmAtRecInteval
        Check2304EdgeSelect.Text = My.Resources.FormTest_Res.Res_Check2304EdgeSelect
        Check2305PreHeat.Text = My.Resources.FormTest_Res.Res_Check2305PreHeat
        Check2341OperatingTime.Text = My.Resources.FormTest_Res.Res_Check2341OperatingTime

        CheckInteg.Text = My.Resources.FormTest_Res.Res_Integ
        GroupBox5.Text = My.Resources.FormTest_Res.Res_2351
        CheckRadioLog.Text = My.Resources.FormTest_Res.Res_RadioLog
        Label2.Text = My.Resources.FormTest_Res.Res_Minute
        GroupBox4.Text = My.Resources.FormTest_Res.Res_AlarmFunction
        CheckIntAlarm.Text = My.Resources.FormTest_Res.Res_IntAlarm
        GroupMemoryFullStop.Text = My.Resources.FormTest_Res.Res_MemoryFullStop
        chkDispMemoryFullStop.Text = My.Resources.FormTest_Res.Res_DispMemoryFullStop

        GroupBox1.Text = My.Resources.FormTest_Res.Res_MapEditor
        CheckDispVirtualModule.Text = My.Resources.FormTest_Res.Res_DispVirtualModule
        ButtonModuleVerup.Text = My.Resources.FormTest_Res.Res_ModuleVerup
        ButtonMaintenance.Text = My.Resources.FormTest_Res.Res_Maintenance
        ButtonCancel.Text = My.Resources.FormTest_Res.Res_Close
        ' Text here is the form's own title bar.
        Text = My.Resources.FormTest_Res.Res_Title

        GroupBox6.Text = My.Resources.FormTest_Res.Res_ModuleVirsion
        ButtonWriteVersion.Text = My.Resources.FormTest_Res.Res_Rewriting
        Label3.Text = My.Resources.FormTest_Res.Res_Note
        Label7.Text = My.Resources.FormTest_Res.Res_Note2
        Label8.Text = My.Resources.FormTest_Res.Res_Note3

        TabPage1.Text = My.Resources.FormTest_Res.Res_ModuleSetting
        TabPage2.Text = My.Resources.FormTest_Res.Res_Record
        TabPage3.Text = My.Resources.FormTest_Res.Res_Com
        TabPage4.Text = My.Resources.FormTest_Res.Res_Other

        GroupBox7.Text = My.Resources.FormTest_Res.Res_DummyFile
        Label5.Text = My.Resources.FormTest_Res.Res_from
        Label6.Text = My.Resources.FormTest_Res.Res_to
        Label4.Text = My.Resources.FormTest_Res.Res_Simulation
        Button2.Text = My.Resources.FormTest_Res.Res_Make

        CheckWaveCollect.Text = My.Resources.FormTest_Res.Res_WaveCollect
        CheckToolBar.Text = My.Resources.FormTest_Res.Res_ToolBar
        CheckNoSuperscriptionRecord.Text = My.Resources.FormTest_Res.Res_Superscription

        GroupBox8.Text = My.Resources.FormTest_Res.Res_GroupFilter
        LabelFilter1.Text = My.Resources.FormTest_Res.Res_LabelFilter
        LabelSec.Text = My.Resources.FormTest_Res.Res_LabelSec

        ButtonFilter.Text = My.Resources.FormTest_Res.Res_ButtonFilter

        GroupManageMode.Text = My.Resources.FormTest_Res.Res_GroupManageMode
        CheckLoginMode.Text = My.Resources.FormTest_Res.Res_ChkLoginMode
        CheckDivideRecFolder.Text = My.Resources.FormTest_Res.Res_DivideRecFolder
    End Sub
End Class
