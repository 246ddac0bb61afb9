''' <summary>
''' A settings panel for one output channel that either holds a PC-set output value or watches an
''' alarm from another measuring module. LoadSetting fills every control from a channel setting
''' struct; it fills the module combo, which then fills either the member combo or the eight channel
''' check boxes. User selections re-run that chain, and VisibleControl shows only the groups that
''' fit the current mode. CheckSetting validates the form and must pass before SaveSetting writes
''' the controls back into the struct. The fChanging flag mutes the selection handlers while
''' LoadSetting runs, and ChEnabledChanged passes on the embedded ControlCH's enable changes.
''' </summary>
Friend Class Control2342CH

    ''' <summary>
    ''' Raised after the embedded ControlCH changes its enabled state, once this panel has refreshed
    ''' its own visibility.
    ''' </summary>
    Public Event ChEnabledChanged(ByVal sender As Control2342CH, ByVal ChEnabled As Boolean)

    Public Sub New()
        ' Auto-scale is set before InitializeComponent creates the child controls, and the default
        ' font is applied after them.
        [Lib].ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        [Lib].ModuleFormTool.DefaultFontSetting(Me)

        InitResources()

        Me.Size = New Size(535, 415)
        ' Group2341 is moved into GroupWatch at GroupAlarm's position, so the two groups share one
        ' spot and VisibleControl shows only one of them.
        GroupWatch.Controls.Add(Me.Group2341)
        Group2341.Location = GroupAlarm.Location
        ' GroupPC is placed in GroupMode at GroupWatch's position, so PC mode and watch mode swap
        ' within the same area.
        GroupMode.Controls.Add(Me.GroupPC)
        GroupPC.Location = GroupWatch.Location

        ' Index 0 to 7 matches AlarmMember2341(0 to 7). The seven priority boxes match bits 0 to 6
        ' of AlarmRelateCH.
        Check2341 = New CheckBox() {CheckCH1, CheckCH2, CheckCH3, CheckCH4, _
                                    CheckCH5, CheckCH6, CheckCH7, CheckCH8}
        CheckPriority = New CheckBox() {CheckPriCH1, CheckPriCH2, CheckPriCH3, CheckPriCH4, _
                                        CheckPriCH5, CheckPriCH6, CheckPriCH7}
        ' Creates one tooltip per channel check box, each set to a 100 ms automatic delay.
        ReDim ToolTip2341(Check2341.GetUpperBound(0))
        For Ch As Integer = 0 To ToolTip2341.GetUpperBound(0)
            ToolTip2341(Ch) = New ToolTip
            ToolTip2341(Ch).AutomaticDelay = 100
        Next

        ' Item order matters because the selected index is AlarmOut minus 1: item 0 stores
        ' AlarmOut 1 and item 1 stores AlarmOut 2.
        With ComboAlarmOut.Items
            .Add(My.Resources.Control2342CH_Res.Res_KeepAlStat)
            .Add(My.Resources.Control2342CH_Res.Res_UpdSampling)
        End With

    End Sub

    'アラームモジュールと自身のモジュールを選択するコンボボックス
    Private ModuleList() As MainObject.Class2300MeasModule

    '監視する測定項目のリスト
    Private MemberList() As MainObject.ClassMeasMember

    ''' <summary>
    ''' Channel check boxes used when the watched module is an Alarm16Bit module.
    ''' </summary>
    Private Check2341() As CheckBox
    ''' <summary>
    ''' Priority check boxes. Box i stands for bit (1 &lt;&lt; i) of AlarmRelateCH.
    ''' </summary>
    Private CheckPriority() As CheckBox
    ''' <summary>
    ''' One tooltip per channel box, showing that channel's member comment.
    ''' </summary>
    Private ToolTip2341() As ToolTip

    ''' <summary>
    ''' Rebuilds ModuleList so it stays index-parallel with the ComboModule items, leaving out
    ''' AlarmOut-type modules. It then selects the module that is the same object as AlarmModule. If
    ''' no entry matches, the module is cleared and the member index set to -1 before the member
    ''' combo is filled.
    ''' </summary>
    Private Sub InitModuleComboBox(ByVal Myself As MainObject.Class2342, _
                                   ByVal AlarmModule As MainObject.ClassMeasModule, _
                                   ByVal AlarmMemberIndex As Integer, _
                                   ByVal AlarmMember2341() As Boolean)

        ComboModule.SuspendLayout()
        ComboModule.Items.Clear()
        ComboModule.SelectedIndex = -1
        Dim ModuleAll() As MainObject.ClassMeasModule = Myself.Parent.GetAllMeasModule

        If ModuleAll.GetLength(0) = 0 Then
            ' A zero-length array keeps the selection loop below from running.
            ReDim ModuleList(-1)
        Else
            ReDim ModuleList(ModuleAll.GetUpperBound(0))
            Dim Count As Integer = 0
            For i As Integer = 0 To ModuleAll.GetUpperBound(0)
                ' Every module returned by the parent is cast to Class2300MeasModule.
                Dim Module2300 As MainObject.Class2300MeasModule = DirectCast(ModuleAll(i), MainObject.Class2300MeasModule)
                If Module2300.ModuleType <> MainObject.Class2300MeasModule.EnumModuleType.AlarmOut Then
                    ModuleList(Count) = Module2300
                    ComboModule.Items.Add(MainObject.SysDefine.MakeViewText(Module2300))
                    Count += 1
                End If
            Next
            ' Trims to the kept entries. With 5 modules of which 2 are AlarmOut, Count is 3 and
            ' indices 0 to 2 remain. If all are AlarmOut, Count is 0 and the array ends up empty.
            ReDim Preserve ModuleList(Count - 1)
        End If

        For i As Integer = 0 To ModuleList.GetUpperBound(0)
            ' Compares references with Is, so only the same instance matches, not an equal copy.
            If ModuleList(i) Is AlarmModule Then
                ComboModule.SelectedIndex = i
                Exit For
            End If
        Next

        If ComboModule.SelectedIndex = -1 Then
            AlarmModule = Nothing
            AlarmMemberIndex = -1
        End If

        ComboModule.ResumeLayout()

        InitMemberComboBox(AlarmModule, AlarmMemberIndex, AlarmMember2341)

    End Sub

    ''' <summary>
    ''' Has three cases: no module gives an empty list, an Alarm16Bit module drives the eight check
    ''' boxes instead of the combo, and any other module lists its members and selects the one whose
    ''' MeasMemberIndex equals AlarmMemberIndex.
    ''' </summary>
    Private Sub InitMemberComboBox(ByVal AlarmModule As MainObject.ClassMeasModule, ByVal AlarmMemberIndex As Integer, ByVal AlarmMember2341() As Boolean)

        ComboMember.SuspendLayout()
        ComboMember.Items.Clear()
        ComboMember.SelectedIndex = -1

        If AlarmModule Is Nothing Then
            ReDim MemberList(-1)
        ElseIf AlarmModule.ModuleType = MainObject.Class2300MeasModule.EnumModuleType.Alarm16Bit Then
            ReDim MemberList(-1)
            Dim Member2341() As MainObject.ClassMeasMember = AlarmModule.MeasMember
            ' Reads exactly eight members and, when given, eight flags from AlarmMember2341. If
            ' the flags are Nothing, all boxes are cleared.
            For ch As Integer = 0 To 7
                If AlarmMember2341 IsNot Nothing Then
                    Check2341(ch).Checked = AlarmMember2341(ch)
                Else
                    Check2341(ch).Checked = False
                End If
                If Member2341(ch).Enabled Then
                    ToolTip2341(ch).SetToolTip(Check2341(ch), Member2341(ch).Comment)
                Else
                    ' Disabled members keep their comment with the Res_NoUse suffix appended, so
                    ' they remain selectable but marked.
                    ToolTip2341(ch).SetToolTip(Check2341(ch), Member2341(ch).Comment & My.Resources.Control2342CH_Res.Res_NoUse)
                End If
            Next
        Else
            Dim MemberAll() As MainObject.ClassMeasMember = AlarmModule.MeasMember
            If AlarmModule.ModuleType = MainObject.Class2300MeasModule.EnumModuleType.Humidity Then
                ' Humidity modules leave out their last eight members. With 10 members, the upper
                ' bound 9 becomes 1, so only the first two are listed.
                ReDim MemberList(MemberAll.GetUpperBound(0) - 8)
            Else
                ReDim MemberList(MemberAll.GetUpperBound(0))
            End If

            For i As Integer = 0 To MemberList.GetUpperBound(0)
                MemberList(i) = MemberAll(i)
                If MemberAll(i).Enabled Then
                    ComboMember.Items.Add(MemberAll(i).Comment)
                Else
                    ComboMember.Items.Add(MemberAll(i).Comment & My.Resources.Control2342CH_Res.Res_NoUse)
                End If
            Next
            For i As Integer = 0 To MemberList.GetUpperBound(0)
                If MemberList(i).MeasMemberIndex = AlarmMemberIndex Then
                    ComboMember.SelectedIndex = i
                    ' Unit labels are set here directly because the member selection handler is
                    ' muted while fChanging is set.
                    InitAlarmUnit(MemberList(ComboMember.SelectedIndex))
                    Exit For
                End If
            Next
        End If

        ComboMember.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Copies the member's unit into both the low and high limit labels. Nothing leaves the labels
    ''' unchanged.
    ''' </summary>
    Private Sub InitAlarmUnit(ByVal AlarmMember As MainObject.ClassMeasMember)
        If AlarmMember Is Nothing Then Exit Sub
        LabelLoUnit.Text = AlarmMember.Unit
        LabelHiUnit.Text = AlarmMember.Unit
    End Sub

    ''' <summary>
    ''' Populates all controls from Setting with fChanging raised, so no handler rebuilds lists or
    ''' toggles visibility mid-load. It then clears the flag and runs VisibleControl once.
    ''' </summary>
    Public Sub LoadSetting(ByVal MeasModule As MainObject.Class2342, _
                           ByVal Setting As MainObject.Module2342.ClassSetting2342.StructCHSetting, _
                           ByVal Member As MainObject.ModuleMeasMember.ClassMeasMemberSetting, _
                           ByVal CHIndex As Integer, _
                           ByVal IsRecording As Boolean)

        fChanging = True

        ControlCH.LoadSetting(Setting.LogicActiveHi, Member, IsRecording, 0)
        AddHandler ControlCH.ChEnabledChanged, AddressOf ControlCH_ChEnabledChanged

        CheckLockResetSW.Checked = Setting.UseLockResetSW
        RadioPC.Checked = Not Setting.IsWatchModule
        RadioWatch.Checked = Setting.IsWatchModule
        RadioON.Checked = Setting.OutValue
        RadioOFF.Checked = Not Setting.OutValue
        RadioNormal.Checked = Not Setting.OneShotMode
        RadioOneShot.Checked = Setting.OneShotMode
        CheckOutPON.Checked = Setting.OutOneShotPowerOn
        
        ' NumericUpDown.Value throws when outside Minimum..Maximum, so a stored value out of range
        ' falls back to the minimum.
        Try
            NumPulseWidth.Value = Setting.OneShotSec
        Catch ex As Exception
            NumPulseWidth.Value = NumPulseWidth.Minimum
        End Try

        Try
            NumOneShotDelay.Value = Setting.OneShotDelay
        Catch ex As Exception
            NumOneShotDelay.Value = NumOneShotDelay.Minimum
        End Try

        ' Only disables one-shot output for module versions without it. Nothing here re-enables
        ' those controls.
        If MeasModule.IsEnabledVersionOutOneShot = False Then
            GroupOneShot.Enabled = False
            RadioOneShot.Enabled = False
        End If

        InitModuleComboBox(MeasModule, Setting.AlarmModule, Setting.AlarmMemberIndex, Setting.AlarmMember2341)

        ' Lo/Hi texts are formatted by the selected member itself, so they match that member's
        ' alarm format.
        If ComboModule.SelectedIndex <> -1 Then
            If ModuleList(ComboModule.SelectedIndex).ModuleType = MainObject.Class2300MeasModule.EnumModuleType.Alarm16Bit Then
                RadioOR.Checked = Not Setting.Alarm2341BitAND
                RadioAND.Checked = Setting.Alarm2341BitAND
            ElseIf ComboMember.SelectedIndex <> -1 Then
                With MemberList(ComboMember.SelectedIndex)
                    TextLo.Text = .ToAlarmString(Setting.AlarmLoValueS)
                    TextHi.Text = .ToAlarmString(Setting.AlarmHiValueS)
                End With
            End If
        End If

        ' The maximum has to be raised before Value is assigned. With the 16-bit filter, a stored
        ' width of 100 is accepted. With a maximum of 32, assigning 100 throws and both filters
        ' fall back to 1.
        If CType(MeasModule, MainObject.Class2300MeasModule).IsEnabledVersionAlarmFilter16bit Then
            NumFilter1.Maximum = 36000
            NumFilter2.Maximum = 36000
        Else
            NumFilter1.Maximum = 32
            NumFilter2.Maximum = 32
        End If

        ' Both filters receive the same width. SaveSetting reads NumFilter2 for Alarm16Bit modules
        ' and NumFilter1 for the others.
        Try
            NumFilter1.Value = Setting.AlarmFilterWidth
            NumFilter2.Value = Setting.AlarmFilterWidth
        Catch ex As Exception
            NumFilter1.Value = 1
            NumFilter2.Value = 1
        End Try

        Try
            ' A stored value beyond the two items throws, and the first item is selected instead.
            ComboAlarmOut.SelectedIndex = Setting.AlarmOut - 1
        Catch ex As Exception
            ComboAlarmOut.SelectedIndex = 0
        End Try

        For i As Integer = 0 To CheckPriority.GetUpperBound(0)
            ' Bit i checks box i. For example, AlarmRelateCH 5 (binary 101) checks boxes 0 and 2.
            If Setting.AlarmRelateCH And (1 << i) Then CheckPriority(i).Checked = True
        Next

        fChanging = False

        VisibleControl()

        ' Boxes from this channel's index upward are disabled. With CHIndex 2, boxes 2 to 6 are
        ' disabled and only 0 and 1 stay selectable. A CHIndex above 6 disables none.
        For i As Integer = CHIndex To CheckPriority.GetUpperBound(0)
            CheckPriority(i).Enabled = False
        Next

    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure. A disabled channel or PC mode needs
    ''' nothing beyond ControlCH's own check. Watch mode then needs a module, and either at least
    ''' one channel box or a member with valid Lo/Hi strings. A True result is what lets SaveSetting
    ''' index ModuleList and MemberList by the current selections.
    ''' </summary>
    Public Function CheckSetting() As Boolean

        If ControlCH.CheckSetting = False Then
            Return False
        ElseIf Not ControlCH.ChEnabled OrElse RadioPC.Checked = True Then
            Return True
        ElseIf ComboModule.SelectedIndex = -1 Then
            MsgBox(My.Resources.Control2342CH_Res.Res_CheckSettingError1, MsgBoxStyle.Exclamation)
            Return False
        ElseIf ModuleList(ComboModule.SelectedIndex).ModuleType = MainObject.Class2300MeasModule.EnumModuleType.Alarm16Bit Then
            Dim i As Integer
            For i = 0 To Check2341.GetUpperBound(0)
                If Check2341(i).Checked = True Then Exit For
            Next
            ' The loop exits at the first checked box. If none is checked, i finishes at the upper
            ' bound plus 1, which is 8.
            If i = Check2341.GetUpperBound(0) + 1 Then
                MsgBox(My.Resources.Control2342CH_Res.Res_CheckSettingError2, MsgBoxStyle.Exclamation)
                Return False
            End If
        ElseIf ComboMember.SelectedIndex = -1 Then
            MsgBox(My.Resources.Control2342CH_Res.Res_CheckSettingError3, MsgBoxStyle.Exclamation)
            Return False
        Else
            ' The message shown is the one CheckAlarmString leaves in ErrMsg. The offending text
            ' box gets focus first.
            Dim ErrMsg As String = Nothing
            Select Case MainObject.ModuleMeasMember.ClassMeasMemberSetting.CheckAlarmString(TextLo.Text, TextHi.Text, ErrMsg)
                Case MainObject.ModuleMeasMember.ClassMeasMemberSetting.CheckAlarmStringResult.Correct
                    '(単一CHモジュールでCorrect) このままほっておけ！
                Case MainObject.ModuleMeasMember.ClassMeasMemberSetting.CheckAlarmStringResult.ErrorLo
                    [Lib].ModuleString.FocusTextBox(TextLo)
                    MsgBox(ErrMsg, MsgBoxStyle.Exclamation)
                    Return False
                Case MainObject.ModuleMeasMember.ClassMeasMemberSetting.CheckAlarmStringResult.ErrorHi
                    [Lib].ModuleString.FocusTextBox(TextHi)
                    MsgBox(ErrMsg, MsgBoxStyle.Exclamation)
                    Return False
            End Select
        End If
        Return True

    End Function

    ''' <summary>
    ''' Setting is ByRef so the written fields reach the caller's struct. Each branch writes only
    ''' its own fields: disabled clears the module, PC mode writes the output fields, and watch mode
    ''' writes the alarm fields. Fields of the other modes keep their earlier values.
    ''' </summary>
    Public Sub SaveSetting(ByRef Setting As MainObject.Module2342.ClassSetting2342.StructCHSetting, _
                           ByVal Member As MainObject.ModuleMeasMember.ClassMeasMemberSetting)

        ControlCH.SaveSetting(Setting.LogicActiveHi, Member)
        Setting.UseLockResetSW = CheckLockResetSW.Checked
        Setting.IsWatchModule = RadioWatch.Checked

        If Not ControlCH.ChEnabled Then
            Setting.AlarmModule = Nothing
            Setting.IsWatchModule = False

        ElseIf Setting.IsWatchModule = False Then
            Setting.OneShotMode = RadioOneShot.Checked
            Setting.OneShotSec = NumPulseWidth.Value
            Setting.OneShotDelay = NumOneShotDelay.Value
            Setting.OutOneShotPowerOn = CheckOutPON.Checked
            Setting.AlarmModule = Nothing
            ' One-shot mode always stores OutValue False, matching RadioOutMode_CheckedChanged,
            ' which forces OFF.
            If Setting.OneShotMode Then
                Setting.OutValue = False
            Else
                Setting.OutValue = RadioON.Checked
            End If
        Else
            Setting.AlarmOut = ComboAlarmOut.SelectedIndex + 1
            ' Cleared first, then rebuilt as a bitmask. Boxes 0 and 2 checked give 1 + 4 = 5.
            Setting.AlarmRelateCH = 0
            For i As Integer = 0 To CheckPriority.GetUpperBound(0)
                If CheckPriority(i).Checked Then Setting.AlarmRelateCH += (1 << i)
            Next
            Setting.AlarmModule = ModuleList(ComboModule.SelectedIndex)
            ' The module's ID, type and monitor class are stored alongside the object reference.
            Setting.AlarmModuleID = Setting.AlarmModule.ModuleID
            Setting.AlarmModuleType = Setting.AlarmModule.ModuleType
            Setting.AlarmMonitorClassID = Setting.AlarmModule.MonitorClassID
            If ModuleList(ComboModule.SelectedIndex).ModuleType = MainObject.Class2300MeasModule.EnumModuleType.Alarm16Bit Then
                For i As Integer = 0 To Check2341.GetUpperBound(0)
                    ' Writes into the existing AlarmMember2341 array by index 0 to 7.
                    Setting.AlarmMember2341(i) = Check2341(i).Checked
                Next
                Setting.Alarm2341BitAND = RadioAND.Checked
                Setting.AlarmFilterWidth = NumFilter2.Value
            Else
                With MemberList(ComboMember.SelectedIndex)
                    Setting.AlarmMemberIndex = .MeasMemberIndex
                    Setting.AlarmLoValueS = .ToAlarmLoValue(TextLo.Text)
                    Setting.AlarmHiValueS = .ToAlarmHiValue(TextHi.Text)
                    Setting.AlarmFilterWidth = NumFilter1.Value
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Visibility follows a chain: channel enabled, then PC versus watch mode, then the module type
    ''' and whether a member is selected.
    ''' </summary>
    Private Sub VisibleControl()
        Dim ChEnabled As Boolean = ControlCH.ChEnabled
        GroupMode.Visible = ChEnabled
        GroupNoReset.Visible = ChEnabled
        If ChEnabled = False Then Exit Sub

        Dim PCMode As Boolean = RadioPC.Checked
        GroupPC.Visible = PCMode
        GroupWatch.Visible = Not PCMode
        If PCMode Then Exit Sub

        If ComboModule.SelectedIndex = -1 Then
            ComboMember.Visible = False
            LabelMember.Visible = False
            GroupAlarm.Visible = False
            Group2341.Visible = False
            GroupOut.Visible = False
        ElseIf ModuleList(ComboModule.SelectedIndex).ModuleType = MainObject.Class2300MeasModule.EnumModuleType.Alarm16Bit Then
            ComboMember.Visible = False
            LabelMember.Visible = False
            GroupAlarm.Visible = False
            Group2341.Visible = True
            GroupOut.Visible = True
        Else
            ComboMember.Visible = True
            LabelMember.Visible = True
            ' The alarm and output groups stay hidden until a member is chosen.
            GroupAlarm.Visible = (ComboMember.SelectedIndex <> -1)
            Group2341.Visible = False
            GroupOut.Visible = (ComboMember.SelectedIndex <> -1)
        End If

    End Sub

    ''' <summary>
    ''' Subscribed in LoadSetting.
    ''' </summary>
    Private Sub ControlCH_ChEnabledChanged(ByVal sender As ControlIoCH, ByVal ChEnabled As Boolean)
        VisibleControl()
        RaiseEvent ChEnabledChanged(Me, ChEnabled)
    End Sub

#Region "イベント"

    ''' <summary>
    ''' Raised for the whole of LoadSetting so the selection handlers below return early.
    ''' </summary>
    Private fChanging As Boolean

    ''' <summary>
    ''' Handles both radios, so it runs once for each radio whose state changes.
    ''' </summary>
    Private Sub RadioPC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioPC.CheckedChanged, RadioWatch.CheckedChanged
        If fChanging Then Exit Sub
        VisibleControl()
    End Sub

    ''' <summary>
    ''' Picking a module refills the member list with no preselected member and all channel boxes
    ''' cleared.
    ''' </summary>
    Private Sub ComboModule_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboModule.SelectedIndexChanged
        If fChanging Then Exit Sub
        If ComboModule.SelectedIndex = -1 Then
            InitMemberComboBox(Nothing, -1, Nothing)
        Else
            InitMemberComboBox(ModuleList(ComboModule.SelectedIndex), -1, Nothing)
        End If
        VisibleControl()
    End Sub

    Private Sub ComboMember_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboMember.SelectedIndexChanged
        If fChanging Then Exit Sub
        If ComboMember.SelectedIndex <> -1 Then
            ' Lo/Hi are cleared because the old limits belonged to another member and unit. The
            ' channel comment becomes the member comment plus the Res_Watch2 suffix.
            Dim Setting As MainObject.ClassMeasMember = MemberList(ComboMember.SelectedIndex)
            InitAlarmUnit(Setting)
            TextLo.Text = ""
            TextHi.Text = ""
            ControlCH.Comment = Setting.Comment & My.Resources.Control2342CH_Res.Res_Watch2
        End If
        VisibleControl()
    End Sub

    ''' <summary>
    ''' Marks the checked OFF radio in blue, and resets it to the system colour when unchecked.
    ''' </summary>
    Private Sub RadioOFF_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioOFF.CheckedChanged
        If RadioOFF.Checked = True Then
            RadioOFF.BackColor = Drawing.Color.Blue
        Else
            RadioOFF.BackColor = SystemColors.Control
        End If
    End Sub

    ''' <summary>
    ''' Marks the checked ON radio in red, and resets it to the system colour when unchecked.
    ''' </summary>
    Private Sub RadioON_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioON.CheckedChanged
        If RadioON.Checked = True Then
            RadioON.BackColor = Drawing.Color.Red
        Else
            RadioON.BackColor = SystemColors.Control
        End If
    End Sub

    ''' <summary>
    ''' Not guarded by fChanging, so it also runs during LoadSetting. Choosing one-shot forces the
    ''' OFF radio on.
    ''' </summary>
    Private Sub RadioOutMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNormal.CheckedChanged, RadioOneShot.CheckedChanged
        GroupNormal.Enabled = RadioNormal.Checked
        GroupOneShot.Enabled = RadioOneShot.Checked
        If RadioOneShot.Checked Then RadioOFF.Checked = True
    End Sub

#End Region

#Region "リソースのアレコレ"

    ''' <summary>
    ''' Sets every caption from the Control2342CH_Res resources. Group2341 reuses the same
    ''' alarm-setting text as GroupAlarm.
    ''' </summary>
    Private Sub InitResources()

        GroupMode.Text = My.Resources.Control2342CH_Res.Res_Mode
        GroupWatch.Text = My.Resources.Control2342CH_Res.Res_Watch
        GroupOut.Text = My.Resources.Control2342CH_Res.Res_Out

        LabelAlarmOut.Text = My.Resources.Control2342CH_Res.Res_AlarmOut
        LabelPriorityCH.Text = My.Resources.Control2342CH_Res.Res_PriorityCH
        GroupAlarm.Text = My.Resources.Control2342CH_Res.Res_AlarmSetting

        LabelFilter1.Text = My.Resources.Control2342CH_Res.Res_Filter3
        LabelFilter2.Text = My.Resources.Control2342CH_Res.Res_Filter4
        LabelHiUnit.Text = My.Resources.Control2342CH_Res.Res_HiUnit
        LabelLoUnit.Text = My.Resources.Control2342CH_Res.Res_LoUnit
        LabelLo.Text = My.Resources.Control2342CH_Res.Res_Lo
        LabelHi.Text = My.Resources.Control2342CH_Res.Res_Hi
        LabelMember.Text = My.Resources.Control2342CH_Res.Res_Member
        LabelModule.Text = My.Resources.Control2342CH_Res.Res_Module
        RadioWatch.Text = My.Resources.Control2342CH_Res.Res_WatchMode
        RadioPC.Text = My.Resources.Control2342CH_Res.Res_PC

        Group2341.Text = My.Resources.Control2342CH_Res.Res_AlarmSetting
        LabelFilter4.Text = My.Resources.Control2342CH_Res.Res_Filter4
        LabelFilter3.Text = My.Resources.Control2342CH_Res.Res_Filter3
        LabelLogicCH.Text = My.Resources.Control2342CH_Res.Res_LogicCH
        RadioAND.Text = My.Resources.Control2342CH_Res.Res_AND
        RadioOR.Text = My.Resources.Control2342CH_Res.Res_OR

        GroupNoReset.Text = My.Resources.Control2342CH_Res.Res_Reset
        CheckLockResetSW.Text = My.Resources.Control2342CH_Res.Res_LockResetSW

        GroupPC.Text = My.Resources.Control2342CH_Res.Res_PC1
        RadioNormal.Text = My.Resources.Control2342CH_Res.Res_SetValueOutput
        RadioOneShot.Text = My.Resources.Control2342CH_Res.Res_OneShotOutPut
        LabelPulse1.Text = My.Resources.Control2342CH_Res.Res_PulseWidth
        LabelPulse2.Text = My.Resources.Control2342CH_Res.Res_TimeRange1
        LabelDelay1.Text = My.Resources.Control2342CH_Res.Res_PulseDelay
        LabelDelay2.Text = My.Resources.Control2342CH_Res.Res_TimeRange2
        CheckOutPON.Text = My.Resources.Control2342CH_Res.Res_OneShotPON

    End Sub

    ''' <summary>
    ''' Reads through to ControlCH, whose comment ComboMember_SelectedIndexChanged rewrites.
    ''' </summary>
    Public ReadOnly Property Comment() As String
        Get
            Return ControlCH.Comment
        End Get
    End Property

#End Region

End Class
