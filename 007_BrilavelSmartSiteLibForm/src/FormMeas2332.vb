' Lets the user edit the settings of a Class2332 module, including recording conditions, in a form
' based on FormBaseMeas2. The constructor loads the record, PowerXch and per-member settings with
' GetSetting. Load adds a Control2332Record to the record tab, fills the Control2332 panel and
' attaches handlers for wiring, circuit, monitor, interval and alarm-list events. SaveSetting
' pushes every control back into PowerXch and runs a version-dependent alarm check and a
' double-alarm check. Only when both checks pass does it call SetSetting. The recording interval
' decides whether the Ave/Max/Min record options may be used.
Imports System.Windows.Forms
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember
Imports Brilavel.SmartSite.MainObject.Module2332
Imports Res = Brilavel.SmartSite.LibForm.My.Resources.FormMeas2332_Res

Public Class FormMeas2332
    Inherits FormBaseMeas2

    ''' <summary>
    ''' Every handler works on these fields after GetSetting fills them. MeasMemberSetting is
    ''' reassigned on a wiring change.
    ''' </summary>
    Private MeasModule As Class2332
    Private PowerXch As ClassPowerXch
    Private Record As H2300.ClassRecord
    Private MeasMemberSetting() As ClassMeasMemberSetting

    ''' <summary>
    ''' This control is created in Load rather than by the designer. It reads from and writes to
    ''' PowerXch.Save.
    ''' </summary>
    Private ControlRecord As Control2332Record

    ''' <summary>
    ''' Shared label text that is also inserted into the rejection message for the extended alarm
    ''' mode.
    ''' </summary>
    Private Shared STR_ALARM_EX As String = Res.Res_AlarmEx

    Public Sub New(ByVal a_MeasModule As Class2332, ByVal a_InMapEditor As Boolean)
        MyBase.New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ModuleFormTool.DefaultFontSetting(Me)

        MeasModule = a_MeasModule
        ' This runs before Load, so the fields are filled when the record control and the panel
        ' read them.
        MeasModule.GetSetting(Record, PowerXch, MeasMemberSetting)
        InMapEditor = a_InMapEditor
    End Sub

    Private Sub FormMeas2332_Load( _
                   ByVal sender As Object, ByVal e As System.EventArgs _
                   ) Handles MyBase.Load
        '共通設定表示
        LoadCommonSetting(MeasModule, MeasMemberSetting, Record)

        '記録条件設定
        GroRecMode.Visible = False
        ' The designer's record-mode group is hidden, and this control takes its place on
        ' TabRecord.
        ControlRecord = New Control2332Record
        TabRecord.Controls.Add(ControlRecord)
        With GroInterval
            ' Top equals Location.Y, so Y is twice GroInterval's top plus its height. For example,
            ' Top 8 and Height 40 give 56.
            ControlRecord.Location = New Point(0, .Top + .Height + .Location.Y)
        End With
        ' The record control reads PowerXch.Save here and writes back into the same object in
        ' SaveSetting.
        ControlRecord.LoadSetting(PowerXch.Save)

        '固有項目：

        '計測設定
        TabMeasure.Controls.Add(Panel1)
        Panel1.Location = New Point(0, 0)
        ' The panel also receives the map-editor flag and the recording state.
        Control2332.LoadSetting(PowerXch, Me.InMapEditor, CType(MeasModule, ClassMeasModule).IsRecording)

        '2332用の分解能表示
        Control2332.RadioDecimal4Visible(MeasModule.IsCtRatioExtend)

        '警報設定
        LabelIntAlarm3.Text = Res.Res_IntAlarm
        AddHandler Control2332.WiringChanged, AddressOf Control2332_WiringChanged
        AddHandler Control2332.CircuitChanged, AddressOf Control2332_CircuitChanged
        AddHandler Control2332.MoniButtonClick, AddressOf Control2332_MoniButtonClick

        '高度設定（モニタゼロサプレス）
        AddHandler LabModule.DoubleClick, AddressOf LabModule_DoubleClick

        'リストボックス
        AddHandler ListViewIntAlarm.ItemCheck, AddressOf ListViewIntAlarm_ItemCheck

        ' 間隔変更イベントハンドラを追加
        AddHandler Me.IntervalChanged, AddressOf Me.FormBaseMeas2_IntervalChanged

        'ComboAnyの設定
        LabelAny.Text = STR_ALARM_EX
        LabelAny.Visible = True
        ComboAny.Visible = True
        ComboAny.Items.Add(Res.Res_SetOneItem)
        ComboAny.Items.Add(Res.Res_SetIandV)
        ' When extension is off, the combo is fixed at index 0, so AlarmIandU is saved as False.
        If MeasModule.AlarmExtendEnabled Then
            ComboAny.SelectedIndex = CInt(IIf(PowerXch.AlarmIandU, 1, 0))
            ComboAny.Enabled = True
        Else
            ComboAny.SelectedIndex = 0
            ComboAny.Enabled = False
        End If
        ' The handler is attached after the initial selection so that loading does not clear the
        ' alarm checks.
        AddHandler ComboAny.SelectedIndexChanged, AddressOf ComboAny_Changed

        ' 記録間隔が「5s」未満の場合、DialogBaseFormで設定したイベントハンドラ（IntervalChanged）は
        ' 一旦EnableをOFFにするが、すぐFormBaseMeas2_IntervalChangedでONに変更されてしまう。
        ' このため、DialogBaseFormで設定したイベントハンドラによる「すべてOFF」設定を
        ' FormBaseMeas2_IntervalChangedでは認識することが出来ない。これを無視するために先に記録条件でのみOFFに設定しておく。
        If H2300.GetIntervalSec(Record.rec_interval) < 5 Then
            With Me.ControlRecord
                ' Disabling happens only when none of the three is checked. For example, at a 1 s
                ' interval with Ave already checked, all three stay enabled.
                If Not (.CheckAve.Checked Or .CheckMax.Checked Or .CheckMin.Checked) Then
                    .CheckAve.Enabled = False
                    .CheckMax.Enabled = False
                    .CheckMin.Enabled = False
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' The members depend on the wiring, so the settings are rebuilt from scratch and redisplayed.
    ''' Earlier per-member edits are lost.
    ''' </summary>
    Private Sub Control2332_WiringChanged(ByVal sender As Control2332MeasTab, ByVal Wiring As Integer)
        MeasMemberSetting = MeasModule.CreateMeasMemberSetting(Wiring)
        '共通設定表示
        LoadCommonSetting(MeasModule, MeasMemberSetting, Record)
    End Sub

    ''' <summary>
    ''' Unlike a wiring change, this keeps the current array and only adjusts which members are
    ''' enabled for the wiring and circuit.
    ''' </summary>
    Private Sub Control2332_CircuitChanged(ByVal sender As Control2332MeasTab, ByVal Wiring As Integer, ByVal Circuit As Integer)
        MeasModule.SetMemberEnabled(MeasMemberSetting, Wiring, Circuit)
    End Sub

    ''' <summary>
    ''' Nothing happens unless the panel validates. The panel is saved into PowerXch first so the
    ''' dialog sees the current wiring and moni_mode.
    ''' </summary>
    Private Sub Control2332_MoniButtonClick( _
                    ByVal sender As Control2332MeasTab _
                    )
        '積算モニタ
        If Control2332.CheckSetting Then
            '設定保存
            Control2332.SaveSetting(PowerXch)
            ' MaxInteg is a one-element array so the dialog can write back into it. Only the
            ' setting of the first Wh member is passed.
            Dim MaxInteg() As Single = New Single() {PowerXch.MaxInteg}
            Dim MemberIndexOfWh() As Integer = Class2332.GetMemberIndex_Wh(PowerXch.Wiring)
            Dim DummyMeasMemberSetting() As ClassMeasMemberSetting = _
                            New ClassMeasMemberSetting() {MeasMemberSetting(MemberIndexOfWh(0))}
            Dim tmpPowerXch As Module2332.ClassPowerXch = PowerXch
            Dim Stop_OL_disable As Boolean
            With tmpPowerXch
                Dim dlgIntegMonitor As DialogIntegMonitor = _
                                    New DialogIntegMonitor( _
                                                    MeasModule, _
                                                    DummyMeasMemberSetting, _
                                                    .moni_mode, Stop_OL_disable, _
                                                    MaxInteg, .IntegResetTime _
                                                    )
                ' .MaxInteg changes only on OK, and the dialog is disposed either way.
                If dlgIntegMonitor.ShowDialog( _
                                    ) = Windows.Forms.DialogResult.OK _
                                    Then
                    dlgIntegMonitor.SaveSetting( _
                                        .moni_mode, Stop_OL_disable, _
                                        MaxInteg, _
                                        .IntegResetTime _
                                        )
                    .MaxInteg = MaxInteg(0)
                End If
                dlgIntegMonitor.Dispose()
            End With
            tmpPowerXch = Nothing
        End If
    End Sub

    ''' <summary>
    ''' 記録間隔が変更された場合に発生する
    ''' </summary>
    ''' <param name="interval_sec">記録間隔（秒単位）</param>
    ''' <remarks></remarks>
    Private Sub FormBaseMeas2_IntervalChanged(ByVal interval_sec As Integer)
        ' Below 5 s only instantaneous recording is allowed. Inst is forced on and Max/Min/Ave are
        ' cleared and locked. For example, 1 gives Inst only. At 10, the three are re-enabled but
        ' stay unchecked until the user picks them.
        If interval_sec < 5 Then
            With Me.ControlRecord
                .CheckInst.Checked = True
                .CheckMax.Checked = False
                .CheckMin.Checked = False
                .CheckAve.Checked = False
                .CheckMax.Enabled = False
                .CheckMin.Enabled = False
                .CheckAve.Enabled = False
            End With
        Else
            With Me.ControlRecord
                .CheckMax.Enabled = True
                .CheckMin.Enabled = True
                .CheckAve.Enabled = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the module label reveals the high-level settings and records both display
    ''' flags in the application setting, through a read-modify-assign of the setting.
    ''' </summary>
    Private Sub LabModule_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        'モニタゼロサプレス設定
        Control2332.DispHiLevelSetting()

        '高度設定（モニタゼロサプレス）
        Dim tmp As ClassSSUSetting.StructHighLevelSetting = ModuleAppSetting.HighLevelSetting
        tmp.fDispIntegMonitor = True
        tmp.fDispZeroSuppress = True
        ModuleAppSetting.HighLevelSetting = tmp
    End Sub

    ''' <summary>
    ''' The record control is validated first, and its failure stops the check before the panel is
    ''' asked.
    ''' </summary>
    Protected Overrides Function CheckSetting() As Boolean
        If Not ControlRecord.CheckSetting Then
            Return False
        End If
        '計測設定
        Return Control2332.CheckSetting
    End Function

    ''' <summary>
    ''' All controls write into PowerXch before either check runs. A False return therefore leaves
    ''' the edits in PowerXch but skips SetSetting. The version check runs first, so its message
    ''' takes precedence.
    ''' </summary>
    Protected Overrides Function SaveSetting() As Boolean
        '記録条件設定
        ControlRecord.SaveSetting(PowerXch.Save)
        'コメント
        PowerXch.Comment = TextComment.Text
        '計測設定
        Control2332.SaveSetting(PowerXch)
        '警報設定
        PowerXch.AlarmIandU = (ComboAny.SelectedIndex = 1)

        '製品バージョンに応じた設定の差異を確認する
        'このチェックに引っかかる場合は無条件でエラー
        If Not CheckDependantUponFarmVersion() Then
            Return False
        End If

        '２重警報チェック
        Dim DoubleAlarm As Boolean = False
        ' Any member with its alarm enabled counts, and the scan stops at the first one.
        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            With MeasMemberSetting(i)
                If .IntAlarm.Enabled Then
                    DoubleAlarm = True
                    Exit For
                End If
            End With
        Next
        If DoubleAlarm AndAlso _
           MeasModule.IsIntAlarmDisabledOnThisMoniMode(PowerXch.moni_mode) Then
            MsgBox(Res.Res_SettingError1 & vbCrLf & vbCrLf & _
                    Res.Res_SettingError2 & vbCrLf & _
                    Res.Res_SettingError3 _
                    , MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
            Return False
        Else
            '下記のメソッドの中で真の測定器IDがセットされる
            MeasModule.SetSetting(Record, PowerXch, MeasMemberSetting, ComModuleID.SelectedIndex + 1)
            Return True
        End If
    End Function

    ''' <summary>
    ''' When each channel may have its own alarm, the check always passes. Otherwise the first
    ''' enabled alarm sets the reference Lo/Hi, and every later enabled alarm must match it exactly.
    ''' For example, 10/90 followed by 10/80 fails at the second member. If no alarm is enabled, the
    ''' check returns True.
    ''' </summary>
    Private Function CheckDependantUponFarmVersion() As Boolean
        '設定系の製品バージョン依存性をチェックする
        If MeasModule.AlarmEachChEnabled Then
            Return True '各ch警報設定型の場合は無条件でOK
        End If

        '各ch警報設定型以外の場合：設定値が全部同じでなければ無条件NG
        Dim FirstValue As Boolean = True
        Dim LoValue, HiValue As Single
        For Each MeasMemberSettingSingle As ClassMeasMemberSetting _
            In MeasMemberSetting
            With MeasMemberSettingSingle
                If .IntAlarm.Enabled Then
                    If FirstValue Then
                        'まず初期値を抽出
                        FirstValue = False
                        LoValue = .IntAlarm.LoValue
                        HiValue = .IntAlarm.HiValue
                    Else
                        '初期値と異なっていてはならない
                        If LoValue <> .IntAlarm.LoValue _
                        OrElse HiValue <> .IntAlarm.HiValue Then
                            '異なっていた場合
                            Dim text As String
                            ' The message text is chosen by whether the module's Version is 0.
                            If CType(MeasModule, Class2300MeasModule).Version = 0 Then
                                text = Res.Res_FarmVersionError1 & vbCrLf & Res.Res_FarmVersionError2
                            Else
                                text = Res.Res_FarmVersionError3
                            End If

                            ' The alarm tab is selected before the message so that the user lands
                            ' on the values that differ.
                            TabSet.SelectedTab = TabIntAlarm
                            MsgBox(text, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                            Return False
                        End If
                    End If
                End If
            End With
        Next
        Return True
    End Function

    ''' <summary>
    ''' Groups are looked up with the panel's current wiring. In single-item mode, a new check is
    ''' kept only if every other checked item, excluding itself by index, is in the same group. For
    ''' example, if a group-2 item is checked, another group-2 item is accepted and a group-3 item
    ''' is reverted.
    ''' </summary>
    Private Sub ListViewIntAlarm_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
        If e.NewValue = Windows.Forms.CheckState.Checked Then
            Dim member_index As Integer = CInt(ListViewIntAlarm.Items(e.Index).Tag)
            Dim member_group As Integer = Class2332.GetMemberGroup(Control2332.Wiring, member_index)
            If ComboAny.SelectedIndex = 0 Then
                For Each lvItem As ListViewItem In ListViewIntAlarm.Items
                    If lvItem.Index <> e.Index AndAlso _
                       lvItem.Checked AndAlso _
                       member_group <> Class2332.GetMemberGroup(Control2332.Wiring, CInt(lvItem.Tag)) Then
                        e.NewValue = Windows.Forms.CheckState.Unchecked
                        MsgBox(SysDefine.GetDefaultModuleName(13) & Res.Res_ItemCheckError, _
                                MsgBoxStyle.Exclamation, Nothing)
                        Exit Sub
                    End If
                Next
            Else
                ' In the extended mode, only members whose group is 0 or 1 may be checked.
                If member_group <> 1 And _
                   member_group <> 0 Then
                    e.NewValue = Windows.Forms.CheckState.Unchecked
                    MsgBox(String.Format(Res.Res_SetOnlyIorV, STR_ALARM_EX, CStr(ComboAny.Items(1))), _
                            MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Changing the mode unchecks every alarm item, so no check made under the previous rule
    ''' survives. Unchecks pass through ItemCheck untouched.
    ''' </summary>
    Private Sub ComboAny_Changed(ByVal send As Object, ByVal e As System.EventArgs)
        '警報リストをすべてオフにする
        For Each lvItem As ListViewItem In ListViewIntAlarm.Items
            lvItem.Checked = False
        Next
    End Sub

End Class
