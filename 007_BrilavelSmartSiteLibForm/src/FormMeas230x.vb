' Edits the measurement settings of a two-channel logger module in a dialog based on
' FormBaseMeas2, with extra options for the AC230xxx and AC2305xx module types. The constructor
' takes the module's Record, LowPower and per-channel settings from MeasModule.GetSetting. Load
' fills the common controls, the two channel tabs and the module-type options from those objects.
' Tab changes, range changes and saving copy the control values back into the same objects.
' SaveSetting then passes them to MeasModule.SetSetting, but only after CheckSetting has passed.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.Module230x
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibForm.My.Resources

Partial Public Class FormMeas230x
    Inherits FormBaseMeas2
    '■フィールド
    Private MeasModule As Class230x
    ''' <summary>
    ''' Module-level options shared by both channel tabs: edge direction, preheat, heat time index,
    ''' monitor mode and the integration values edited in DialogIntegMonitor.
    ''' </summary>
    Private LowPower As ClassLowPower
    Private Record As H2300.ClassRecord
    ''' <summary>
    ''' One entry per channel tab, so two entries are expected. The save loop indexes it by the two
    ''' tabs, while the load loop uses its own bound.
    ''' </summary>
    Private MeasMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting

    '■メソッド[生成と破棄]
    Public Sub New(ByVal a_MeasModule As Class230x, ByVal a_InMapEditor As Boolean)
        'フォームの生成
        AutoScaleModeSetting(Me)
        InitializeComponent()
        DefaultFontSetting(Me)

        ' Runs after InitializeComponent so the resource texts replace the designer texts.
        InitResources()

        '機種専用データの取得
        Me.MeasModule = a_MeasModule
        ' The three fields are filled here, before Load or any handler reads them.
        Me.MeasModule.GetSetting(Record, LowPower, MeasMemberSetting)

        InMapEditor = a_InMapEditor
    End Sub

    ''' <summary>
    ''' The order matters here. Common settings come first, then the type-specific controls, then
    ''' the heat time items. LoadSettingMeasTab comes last because it sets
    ''' Combo_HeatTime.SelectedIndex, which needs those items.
    ''' </summary>
    Private Sub FormMeas230x_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '通常設定(全機種共通/レコードのみ)
        LoadCommonSetting(MeasModule, MeasMemberSetting, Record)

        '機種固有分
        If MeasModule.ModuleType = ModuleType.AC230xxx Then
            'HiLevelの機能(使用できないチャンネルを表示する) 
            RadRecIns_Max.Enabled = False
            ' AC230xxx modules cannot record Max, so both radio buttons that include it are
            ' disabled.
            RadRecMax.Enabled = False
            Label2304.Text = FormMeas230x_Res.Res_Note1 & _
                             ControlChars.CrLf & ControlChars.CrLf & _
                             FormMeas230x_Res.Res_Note2 & _
                             ControlChars.CrLf & ControlChars.CrLf & _
                             FormMeas230x_Res.Res_Note3
            Label2304.ForeColor = System.Drawing.Color.Blue
            Label2304.Visible = True
            ' The hidden double-click that reveals the monitor button is wired only for AC230xxx.
            AddHandler LabModule.DoubleClick, AddressOf LabelModule_DoubleClick
            ' The edge group is shown if a Hi-to-Lo edge is already stored, even when the
            ' high-level flag is off, so a stored value stays visible.
            If LowPower.Edge2304Hi2Lo OrElse _
               (ModuleAppSetting.HighLevelSetting.fDisp2304EdgeSelect AndAlso MeasModule.IsEnabledVersion2304EdgeSelect) Then
                GroupEdge.Location = New System.Drawing.Point(8, 235)
                GroupEdge.Visible = True
            End If
        ElseIf MeasModule.ModuleType = ModuleType.AC2305xx Then
            ' The same rule applies to preheat: an active preheat setting always shows the panel.
            If LowPower.preheat OrElse _
               (ModuleAppSetting.HighLevelSetting.fDisp2305PreHeat AndAlso MeasModule.PreHeatEnabled) Then
                With Panel_Preheat
                    .Location = New System.Drawing.Point(11, 153)

                    .Visible = True
                End With
            End If
        End If
        ' Adds the six heat times, and heat_time is an index into this list. For example,
        ' heat_time 2 selects the third item.
        FormTool.ComItemSet(ItemPreHeat(), Combo_HeatTime, 0)

        '各処理は固有
        TabMeasure.Controls.Add(Panel1)
        Panel1.Location = New System.Drawing.Point(0, 0)
        LoadSettingMeasTab()

        '機種固有分２：特機のボタン表示非表示
        ButtonMonitor.Visible = (MeasModule.ModuleType = ModuleType.AC230xxx) AndAlso ModuleAppSetting.HighLevelSetting.fDispIntegMonitor

        AddHandler TabSet.Deselecting, AddressOf TabSet_Deselecting
    End Sub

    ''' <summary>
    ''' A range change on either tab pulls both tabs back into the settings at once, so the
    ''' unit-dependent display is refreshed straight away.
    ''' </summary>
    Private Sub CHMeas_2305RangeChanged(ByVal Index As Integer, ByVal value As Integer)
        SaveLowPowerAndMeasMemberSetting()
    End Sub

    Private Function ItemPreHeat() As String()
        Return New String() {FormMeas230x_Res.Res_1sec, FormMeas230x_Res.Res_2sec, FormMeas230x_Res.Res_5sec, FormMeas230x_Res.Res_10sec, FormMeas230x_Res.Res_30sec, FormMeas230x_Res.Res_60sec}
    End Function

    ''' <summary>
    ''' Preheat and the alarm output cannot be used together, so the alarm output controls are
    ''' disabled. Checking preheat also forces instant recording, which CheckSettingCommon requires.
    ''' </summary>
    Private Sub Check_preHeat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check_preHeat.CheckedChanged
        Dim SenderCheck As CheckBox = CType(sender, CheckBox)
        ' プレヒートのチェックボックスチェック時の挙動
        With Me
            .Lab_HeatTime.Enabled = SenderCheck.Checked
            .Combo_HeatTime.Enabled = SenderCheck.Checked
            .LabelIntAlarm3.Enabled = Not (SenderCheck.Checked)
            .ComboAlarmOut.Enabled = Not (SenderCheck.Checked)
            If SenderCheck.Checked Then
                RadRecIns.Checked = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Index is the channel tab's position, which matches the index of MeasMemberSetting.
    ''' </summary>
    Private Sub CHMeas_EnabledChanged(ByVal Index As Integer, ByVal Enabled As Boolean)
        MeasMemberSetting(Index).Enabled = Enabled
    End Sub

    '・・・２３０ｘ固有
    Protected Overrides Function CheckSetting() As Boolean
        ' The measurement tab is checked before the common rules, and the first failure stops the
        ' save.
        If Not CheckSettingMeasTab() Then Return False
        If Not CheckSettingCommon() Then Return False
        Return True
    End Function

    Protected Overrides Function SaveSetting() As Boolean
        ' If this fails, nothing reaches MeasModule. Even so, SaveSettingMeasTab may already have
        ' changed LowPower and MeasMemberSetting.
        If Not SaveSettingMeasTab() Then Return False

        LowPower.Comment = TextComment.Text
        ' The module ID combo is zero-based, while the ID is one-based. For example, index 0 is
        ' sent as ID 1.
        MeasModule.SetSetting(Record, LowPower, MeasMemberSetting, ComModuleID.SelectedIndex + 1)

        Return True
    End Function

    Private Sub LoadSettingMeasTab()
        '各チャンネルのタブの設定
        Dim CHMeas() As Control230xMeasTab = _
                 {Control230xMeasTab1, Control230xMeasTab2}
        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            With CHMeas(i)
                .LoadSetting(MeasModule.ModuleType, i, LowPower, MeasMemberSetting(i))
                ' While the module is recording, the per-channel Used setting cannot be changed.
                .UsedEnabled = Not MeasModule.IsRecording()
                AddHandler .Range2305Changed, AddressOf CHMeas_2305RangeChanged
                AddHandler .UsedChanged, AddressOf CHMeas_EnabledChanged
            End With
        Next

        'その他の設定
        RadioLo2Hi.Checked = Not LowPower.Edge2304Hi2Lo
        RadioHi2Lo.Checked = LowPower.Edge2304Hi2Lo
        Check_preHeat.Checked = LowPower.preheat
        Combo_HeatTime.SelectedIndex = LowPower.heat_time
        '機能を追加した時にファームウェア上瞬時記録が無効なため、その対応
        If MeasModule.IsRecording() Then
            If RadRecIns.Checked = False Then
                Check_preHeat.Enabled = False
            End If
        End If
        SetButtonClearVisible()
    End Sub

    Private Function CheckSettingMeasTab() As Boolean
        Return True
    End Function


    ''' <summary>
    ''' Copies both tabs into LowPower and MeasMemberSetting and passes them to
    ''' SetDefaultDispSetting. Each channel's unit-dependent display is then redrawn.
    ''' </summary>
    Private Sub SaveLowPowerAndMeasMemberSetting()
        '各チャンネルのタブの設定
        Dim CHMeas() As Control230xMeasTab = {Control230xMeasTab1, Control230xMeasTab2}
        For i As Integer = 0 To CHMeas.GetUpperBound(0)
            CHMeas(i).SaveSetting(LowPower, MeasMemberSetting(i))
        Next

        'MeasModule にこれらの情報をセット
        MeasModule.SetDefaultDispSetting(LowPower, MeasMemberSetting)

        '単位に関わる表示部分の書き換え
        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            ReDrawDependentUponUnit(i)
        Next
    End Sub

    Private Function SaveSettingMeasTab() As Boolean
        SaveLowPowerAndMeasMemberSetting()

        ' The search stops at the first channel whose integration alarm is on.
        Dim intalmEnabled As Boolean = False
        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            If MeasMemberSetting(i).IntAlarm.Enabled Then
                intalmEnabled = True
                Exit For
            End If
        Next
        ' These LowPower fields are written before the alarm check, so a rejected save still
        ' leaves them updated.
        LowPower.Edge2304Hi2Lo = RadioHi2Lo.Checked
        LowPower.preheat = Check_preHeat.Checked
        LowPower.heat_time = Combo_HeatTime.SelectedIndex

        If intalmEnabled Then
            ' An enabled integration alarm is refused when the monitor mode is 2 or 4.
            If LowPower.moni_mode = 2 OrElse LowPower.moni_mode = 4 Then
                MsgBox(FormMeas230x_Res.Res_AlarmEnabledError1 & ControlChars.CrLf & ControlChars.CrLf & FormMeas230x_Res.Res_AlarmEnabledError2 & ControlChars.CrLf & FormMeas230x_Res.Res_AlarmEnabledError3, MsgBoxStyle.Exclamation)
                Return False
            End If
        End If

        Return True
    End Function

    Private Function CheckSettingCommon() As Boolean
        ' Only AC2305xx modules with preheat checked are validated, and every other case passes.
        If MeasModule.ModuleType() = ModuleType.AC2305xx Then
            'プレヒートタイム>記録間隔はエラー
            If Check_preHeat.Checked = False Then
                Return True
            End If

            ' Both values are in seconds, and the preheat must fit within one interval. For
            ' example, 30 s preheat with a 10 s interval fails. 10 s preheat with a 10 s interval
            ' passes to the next check.
            If MeasModule.PreHeatTime(Combo_HeatTime.SelectedIndex) > H2300.GetIntervalSec(ComInterval.SelectedIndex) Then
                MsgBox(FormMeas230x_Res.Res_preheatError1 & ControlChars.CrLf & ControlChars.CrLf & FormMeas230x_Res.Res_preheatError2 & ControlChars.CrLf & FormMeas230x_Res.Res_preheatError3 & H2300.GetIntervalSec(ComInterval.SelectedIndex).ToString & FormMeas230x_Res.Res_sec & ControlChars.CrLf & FormMeas230x_Res.Res_preheatError4 & MeasModule.PreHeatTime(Combo_HeatTime.SelectedIndex).ToString & FormMeas230x_Res.Res_sec, MsgBoxStyle.Exclamation)
                Return False

            ElseIf RadRecIns.Checked = False Then
                '記録モードは瞬時のみ
                If MsgBox(FormMeas230x_Res.Res_preheatError5 & ControlChars.CrLf & ControlChars.CrLf & FormMeas230x_Res.Res_preheatError6, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                    RadRecIns.Checked = True
                    Return True
                Else
                    'キャンセル
                    Return False
                End If
            End If
        End If


        Return True
    End Function

    '■イベントハンドラ
    Private Sub TabSet_Deselecting(ByVal sender As Object, ByVal e As TabControlCancelEventArgs) '条件付きで okボタンが無効にならないようにするため、条件付きボタンの処理とセーブの処理を分離。タブを移る時にチェック
        ' The result of SaveSettingMeasTab is not used here. Its alarm message can therefore
        ' appear without stopping the tab change, and only CheckSettingMeasTab can cancel it.
        If e.TabPage Is TabMeasure Then
            If CheckSettingMeasTab() Then
                SaveSettingMeasTab()
            Else
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub LabelModule_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        '・・・モジュールの表示，特機のみ（202X）
        If MeasModule.ModuleType = ModuleType.AC230xxx Then
            ButtonMonitor.Visible = True
            ' The high-level setting is read, changed and assigned back, so the stored setting
            ' keeps the monitor button shown next time.
            Dim HighLevel As ClassSSUSetting.StructHighLevelSetting = ModuleAppSetting.HighLevelSetting
            HighLevel.fDispIntegMonitor = True
            ModuleAppSetting.HighLevelSetting = HighLevel
        End If
    End Sub

    Private Sub ButtonMonitor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonMonitor.Click
        With LowPower  '(ネームスペース階層が深いので，省略名使用)
            ' The dialog starts from the four LowPower monitor values. On OK, SaveSetting receives
            ' the same fields, and the clear button is re-evaluated because moni_mode may have
            ' changed.
            Dim dlg As New DialogIntegMonitor(MeasModule, MeasMemberSetting, .moni_mode, .RecUseMoniMode, .MaxInteg, .IntegResetTime)
            If dlg.ShowDialog = DialogResult.OK Then
                dlg.SaveSetting(.moni_mode, .RecUseMoniMode, .MaxInteg, .IntegResetTime)
                SetButtonClearVisible()
            End If
            ' Runs whether the dialog was accepted or not.
            dlg.Dispose()
        End With
    End Sub

    Private Sub SetButtonClearVisible()
        '・・・B_NO= 1000 パルス積算
        ButtonClear.Visible = (MeasModule.ModuleType() = ModuleType.AC230xxx) AndAlso (LowPower.moni_mode = 6)
    End Sub


    Private Sub ButtonPulseClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonClear.Click
        If MsgBox(FormMeas230x_Res.Res_Message1, MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then
            'キャンセル
            Return
        End If

        ' The cast requires MeasModule to be a Class2300MeasModule. Controls are disabled only
        ' when the command was sent, and SendClearCompleted enables them again.
        If CType(Me.MeasModule, Class2300MeasModule).SendMeasClearCommand(AddressOf SendClearCompleted) = True Then
            ControlEnabled(False, False)
        End If
    End Sub

    Private Sub SendClearCompleted(ByVal CommStatus As Integer)
        ControlEnabled(True, False)
        ' Status 1 gets a plain message box, and any other status gets an exclamation box. In both
        ' cases the text comes from CommDriver.
        If CommStatus = 1 Then
            MsgBox(CommDriver.GetCommStatusMessage(CommStatus) _
                    , MsgBoxStyle.OkOnly)
        Else
            MsgBox(CommDriver.GetCommStatusMessage(CommStatus) _
                    , MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub InitResources()
        ButtonMonitor.Text = FormMeas230x_Res.Res_Monitor

        Check_preHeat.Text = FormMeas230x_Res.Res_preheat
        Lab_HeatTime.Text = FormMeas230x_Res.Res_heattime
        Lab_preHeat.Text = FormMeas230x_Res.Res_preheatNote1
        Lab_preheat2.Text = FormMeas230x_Res.Res_preheatNote2
    End Sub

End Class
