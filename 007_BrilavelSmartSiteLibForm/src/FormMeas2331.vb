' Lets the user edit the settings of a Class2331 measurement module in a form based on
' FormBaseMeas2. The constructor loads the record, power and per-member settings from the module
' with GetSetting. Load shows them, places the Control2331 measuring panel and wires its events.
' SaveSetting writes the edited values into Power and, when the double-alarm check passes, hands
' everything back with SetSetting. The alarm-extension combo decides whether the alarm list
' accepts one checked item or only the members returned by GetMemberIndex_I and GetMemberIndex_U.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember
Imports Brilavel.SmartSite.MainObject.Module2331
Imports Res = Brilavel.SmartSite.LibForm.My.Resources.FormMeas2331_Res

Public Class FormMeas2331
    Inherits FormBaseMeas2

    ''' <summary>
    ''' Every handler works on these four fields. MeasMemberSetting is reassigned only on a wiring
    ''' change; the others keep the values GetSetting gives in the constructor.
    ''' </summary>
    Private MeasModule As Class2331
    Private Power As ClassPower
    Private Record As H2300.ClassRecord
    Private MeasMemberSetting() As ClassMeasMemberSetting

    ''' <summary>
    ''' Shared label text that is also inserted into the GetMemberIndex_I/GetMemberIndex_U rejection
    ''' message, so the label and the message name the option the same way.
    ''' </summary>
    Private Shared STR_ALARM_EX As String = Res.Res_AlarmEx
    Public Sub New(ByVal a_MeasModule As Class2331, ByVal a_InMapEditor As Boolean)
        MyBase.New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ModuleFormTool.DefaultFontSetting(Me)

        MeasModule = a_MeasModule
        ' This runs before Load, so the fields are already filled when LoadCommonSetting and
        ' LoadSetting read them.
        MeasModule.GetSetting(Record, Power, MeasMemberSetting)
        InMapEditor = a_InMapEditor
    End Sub

    Private Sub FormMeas2331_Load( _
                   ByVal sender As Object, ByVal e As System.EventArgs _
                   ) Handles MyBase.Load

        '共通設定表示
        LoadCommonSetting(MeasModule, MeasMemberSetting, Record)

        '固有項目：

        '計測設定
        TabMeasure.Controls.Add(Panel1)
        Panel1.Location = New Point(0, 0)
        ' Panel1 is moved into TabMeasure at the origin before the panel is filled from Power.
        Control2331.LoadSetting(Power, CType(MeasModule, ClassMeasModule).IsRecording)
        AddHandler Control2331.WiringChanged, AddressOf Control2331_WiringChanged
        AddHandler Control2331.MoniButtonClick, AddressOf Control2331_MoniButtonClick

        '高度設定（モニタゼロサプレス）
        AddHandler LabModule.DoubleClick, AddressOf LabModule_DoubleClick

        '警報設定
        AddHandler ListViewIntAlarm.ItemCheck, AddressOf ListViewIntAlarm_ItemCheck

        'ComboAnyの設定
        LabelAny.Text = STR_ALARM_EX
        LabelAny.Visible = True
        ComboAny.Visible = True
        ComboAny.Items.Add(Res.Res_SetOneItem)
        ComboAny.Items.Add(Res.Res_SetIandV)
        ' When extension is off, the combo is locked at index 0, so SaveSetting always stores
        ' AlarmIandU as False. When it is on, AlarmIandU True selects index 1.
        If MeasModule.AlarmExtendEnabled Then
            ComboAny.SelectedIndex = CInt(IIf(Power.AlarmIandU, 1, 0))
            ComboAny.Enabled = True
        Else
            ComboAny.SelectedIndex = 0
            ComboAny.Enabled = False
        End If
        ' The handler is attached after the initial SelectedIndex is set, so loading the combo
        ' does not clear the alarm checks that LoadCommonSetting just shown.
        AddHandler ComboAny.SelectedIndexChanged, AddressOf ComboAny_Changed
    End Sub

    ''' <summary>
    ''' The member list depends on the wiring, so the per-member settings are rebuilt from the new
    ''' wiring and redisplayed. Any alarm edits made under the old wiring are replaced.
    ''' </summary>
    Private Sub Control2331_WiringChanged(ByVal sender As Control2331MeasTab, ByVal Wiring As Integer)
        MeasMemberSetting = MeasModule.CreateMeasMemberSetting(Wiring)
        Power.Wiring = Wiring
        '共通設定表示
        LoadCommonSetting(MeasModule, MeasMemberSetting, Record)
    End Sub

    ''' <summary>
    ''' Nothing happens unless the panel validates. The panel is then saved into Power so that
    ''' Power.Wiring and moni_mode are current before the dialog opens.
    ''' </summary>
    Private Sub Control2331_MoniButtonClick( _
                    ByVal sender As Control2331MeasTab _
                    )
        '積算モニタ
        If Control2331.CheckSetting Then
            '設定保存
            Control2331.SaveSetting(Power)
            ' MaxInteg is wrapped in a one-element array so the dialog can write back into it.
            ' Only the setting of the first Wh member is passed, as a one-element array.
            Dim MaxInteg() As Single = New Single() {Power.MaxInteg}
            Dim MemberIndexOfWh() As Integer = Class2331.GetMemberIndex_Wh(Power.Wiring)
            Dim DummyMeasMemberSetting() As ClassMeasMemberSetting = _
                            New ClassMeasMemberSetting() {MeasMemberSetting(MemberIndexOfWh(0))}
            Dim tmpPower2331 As Module2331.ClassPower = Power
            Dim Stop_OL_disable As Boolean
            With tmpPower2331
                Dim dlgIntegMonitor As DialogIntegMonitor = _
                                    New DialogIntegMonitor(MeasModule, _
                                                    DummyMeasMemberSetting, _
                                                    .moni_mode, Stop_OL_disable, _
                                                    MaxInteg, .IntegResetTime _
                                                    )
                ' A value is copied to .MaxInteg only on OK. A cancel leaves the integration
                ' fields as they were, and the dialog is disposed in both cases.
                If dlgIntegMonitor.ShowDialog( _
                                    ) = Windows.Forms.DialogResult.OK _
                                    Then
                    dlgIntegMonitor.SaveSetting(.moni_mode, Stop_OL_disable, _
                                        MaxInteg, .IntegResetTime)
                    .MaxInteg = MaxInteg(0)
                End If
                dlgIntegMonitor.Dispose()
            End With
            tmpPower2331 = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the module label reveals the high-level settings in the panel and records
    ''' both display flags in the application setting.
    ''' </summary>
    Private Sub LabModule_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        'モニタゼロサプレス設定
        Control2331.DispHiLevelSetting()

        '高度設定（モニタゼロサプレス）
        Dim tmp As ClassSSUSetting.StructHighLevelSetting = ModuleAppSetting.HighLevelSetting
        ' The setting is read into a local, changed, and then assigned back, so that the flags
        ' reach ModuleAppSetting.
        tmp.fDispIntegMonitor = True
        tmp.fDispZeroSuppress = True
        ModuleAppSetting.HighLevelSetting = tmp
    End Sub

    Protected Overrides Function CheckSetting() As Boolean
        '計測設定
        Return Control2331.CheckSetting
    End Function

    ''' <summary>
    ''' Power is updated before the double-alarm check. A False return leaves those edits in Power
    ''' but skips SetSetting.
    ''' </summary>
    Protected Overrides Function SaveSetting() As Boolean
        'コメント
        Power.Comment = TextComment.Text
        '計測設定
        Control2331.SaveSetting(Power)
        '警報設定
        Power.AlarmIandU = (ComboAny.SelectedIndex = 1)

        '２重警報チェック
        Dim MemberIndexOfWh() As Integer = Class2331.GetMemberIndex_Wh(Power.Wiring)
        ' Only the alarm of the first Wh member is tested against the monitor mode.
        If MeasModule.IsIntAlarmDisabledOnThisMoniMode(Power.moni_mode) AndAlso _
           MeasMemberSetting(MemberIndexOfWh(0)).IntAlarm.Enabled Then
            MsgBox(Res.Res_SettingError1 & vbCrLf & vbCrLf & _
                    Res.Res_SettingError2 & vbCrLf & _
                    Res.Res_SettingError3 _
                    , MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
            Return False
        Else
            '下記のメソッドの中で真の測定器IDがセットされる
            MeasModule.SetSetting(Record, Power, MeasMemberSetting, ComModuleID.SelectedIndex + 1)
            Return True
        End If
    End Function
    ''' <summary>
    ''' ItemCheck fires before the item's Checked changes, so the item being checked is not yet
    ''' counted by the loop. In single-item mode, any other checked item vetoes the new check. For
    ''' example, if item 2 is checked and the user checks item 4, item 4 is reverted.
    ''' </summary>
    Private Sub ListViewIntAlarm_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
        If e.NewValue = Windows.Forms.CheckState.Checked Then
            If ComboAny.SelectedIndex = 0 Then
                Dim lv As ListView = CType(sender, ListView)
                For i As Integer = 0 To lv.Items.Count - 1
                    If lv.Items(i).Checked Then
                        e.NewValue = Windows.Forms.CheckState.Unchecked
                        MsgBox(SysDefine.GetDefaultModuleName(5) & Res.Res_ItemCheckError, _
                                  MsgBoxStyle.Exclamation, Nothing)
                        Exit Sub
                    End If
                Next
            Else
                Dim member_index As Integer = CInt(ListViewIntAlarm.Items(e.Index).Tag)
                'IおよびVのみは許可
                Dim MemberIndexOfI() As Integer = Class2331.GetMemberIndex_I(Power.Wiring)
                For i As Integer = 0 To MemberIndexOfI.GetUpperBound(0)
                    If member_index = MemberIndexOfI(i) Then
                        Exit Sub
                    End If
                Next
                Dim MemberIndexOfU() As Integer = Class2331.GetMemberIndex_U(Power.Wiring)
                For i As Integer = 0 To MemberIndexOfU.GetUpperBound(0)
                    If member_index = MemberIndexOfU(i) Then
                        Exit Sub
                    End If
                Next
                e.NewValue = Windows.Forms.CheckState.Unchecked
                MsgBox(String.Format(Res.Res_SetOnlyIorV, STR_ALARM_EX, CStr(ComboAny.Items(1))), _
                            MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switching modes clears every check so that no item chosen under the old rule survives.
    ''' Unchecking never triggers a veto, because the ItemCheck handler acts only on Checked.
    ''' </summary>
    Private Sub ComboAny_Changed(ByVal send As Object, ByVal e As System.EventArgs)
        '警報リストをすべてオフにする
        For Each lvItem As ListViewItem In ListViewIntAlarm.Items
            lvItem.Checked = False
        Next
    End Sub

End Class
