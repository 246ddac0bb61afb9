' Edits the trigger settings of one channel of a 2321 measurement module: start conditions, stop
' conditions, trigger filters, trigger output, wave reduction and the save/output choices used in
' comparison mode. LoadSetting must be called first. It copies the member settings, stores the
' channel context and chooses which groups are visible. It then either shows only a disabled
' notice or fills the controls through InitControl and InitData. The CheckedChanged handlers show
' or hide the sub-editors and call CheckStartTriggerStatus, which keeps StartTriggerStatus in line
' with whether any start condition is ticked. CheckSetting and SaveSetting read that state to skip
' the stop and filter parts, and SaveSetting ends by reloading the controls from the structure it
' has just written.
Imports Brilavel.SmartSite
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.Module2321

Friend Class Control2321TriggerTab

    ''' <summary>
    ''' Holds the result of each element's Clone call, made in LoadSetting, so the analog editors
    ''' work on this control's own array rather than the caller's. It is indexed through
    ''' Class2321.GetMemberIndex.
    ''' </summary>
    Private MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
    ''' <summary>
    ''' Zero-based channel number. It is shown plus one in the disabled notice and also indexes the
    ''' two-entry CHName array in InitData, so InitData expects 0 or 1.
    ''' </summary>
    Private CHIndex As Integer
    Private Range As Enum2321Range
    Private Sampling As Enum2321Sampling
    Private RecordLength As Integer
    ''' <summary>
    ''' When False, the tab shows only LabelDisable, SaveSetting leaves Trigger untouched and
    ''' CheckSetting always passes.
    ''' </summary>
    Private UseCH As Boolean

    Private TipTriggerOutSec As New System.Windows.Forms.ToolTip
    Private TipReduceWaveCount As New System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Created in code rather than by the designer, so the Disposed handler releases it together
    ''' with the two tooltips.
    ''' </summary>
    Private LabelDisable As New Label
    ''' <summary>
    ''' Only these six boxes count as start conditions in CheckStartTriggerStatus.
    ''' CheckStartAnalogEx is left out, so ticking it alone never enables the stop and other groups.
    ''' </summary>
    Private CheckStart() As CheckBox
    ''' <summary>
    ''' The position of each button in this array and in RadioOut is the value written to
    ''' SaveOnCompMode or OutOnCompMode, so reordering the arrays changes the stored values.
    ''' </summary>
    Private RadioSave() As RadioButton
    Private RadioOut() As RadioButton

    Private Enum EnumTriggerStatus
        Enable
        AllDisable
    End Enum

    ''' <summary>
    ''' Written only by CheckStartTriggerStatus. Before its first call the field holds the enum
    ''' default, Enable.
    ''' </summary>
    Private StartTriggerStatus As EnumTriggerStatus

    Public Sub New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        InitResources()

        ' The arrays are built after InitializeComponent because the designer controls exist only
        ' from that point.
        CheckStart = New CheckBox() { _
            CheckStartAnalog, _
            CheckStartCalc, _
            CheckStartLogic, _
            CheckStartExt, _
            CheckStartTimer, _
            CheckStartSync}

        RadioSave = New RadioButton() { _
           RadioSaveAll, _
           RadioSaveOk, _
           RadioSaveNg, _
           RadioNotSave}

        RadioOut = New RadioButton() { _
           RadioOutAll, _
           RadioOutOk, _
           RadioOutNg, _
           RadioNotOut}

        ' The save and output groups take the same vertical positions as the trigger-out and
        ' wave-reduction groups. LoadSetting shows one pair or the other depending on ModeComp, so
        ' the two pairs share the space.
        GroupSave.Top = GroupTriggerOut.Top
        GroupOut.Top = GroupReduceWave.Top
    End Sub

    Private Sub Control2321TriggerTab_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        TipTriggerOutSec.Dispose()
        TipReduceWaveCount.Dispose()
        LabelDisable.Dispose()
    End Sub

    ''' <summary>
    ''' Entry point that must run before any other public member. a_MemberSetting is read but never
    ''' kept, because its elements are cloned.
    ''' </summary>
    Public Sub LoadSetting(ByVal MeasModule As Class2321, _
                           ByVal a_MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting, _
                           ByVal a_CHIndex As Integer, _
                           ByVal a_UseCH As Boolean, _
                           ByVal Trigger As ClassSetting2321.StructTrigger, _
                           ByVal Meas As ClassSetting2321.StructMeas)

        ReDim MemberSetting(a_MemberSetting.GetUpperBound(0))
        For i As Integer = 0 To MemberSetting.GetUpperBound(0)
            MemberSetting(i) = CType(a_MemberSetting(i).Clone(), ModuleMeasMember.ClassMeasMemberSetting)
        Next

        CHIndex = a_CHIndex
        Range = Meas.Range
        Sampling = Meas.Sampling
        RecordLength = Meas.RecordLength
        UseCH = a_UseCH

        ' Comparison mode swaps the trigger-out and wave-reduction groups for the save and output
        ' groups.
        GroupTriggerOut.Visible = Not Meas.ModeComp
        GroupReduceWave.Visible = Not Meas.ModeComp
        GroupSave.Visible = Meas.ModeComp
        GroupOut.Visible = Meas.ModeComp

        With LabelDisable
            .Parent = Me
            .Location = New Point(10, 10)
            .AutoSize = True
            ' The channel is shown one-based, so CHIndex 0 appears as 1 in the formatted text.
            .Text = String.Format(My.Resources.Control2321TriggerTab_Res.Res_DisabledText, (CHIndex + 1).ToString)
            .Visible = Not (UseCH)
        End With

        ' The early exit skips InitControl, so on a first call with an unused channel the combo
        ' boxes stay empty.
        If Not (UseCH) Then
            GroupStart.Visible = False
            GroupStop.Visible = False
            GroupOther.Visible = False
            Exit Sub
        End If

        ' GroupStart is shown again because an earlier call for an unused channel may have hidden
        ' it. The visibility of GroupStop and GroupOther is decided later, when InitData calls
        ' CheckStartTriggerStatus.
        GroupStart.Visible = True
        InitControl(MeasModule)
        InitData(Trigger)
    End Sub

    ''' <summary>
    ''' Copies every field of Trigger into the controls. Assigning Checked raises the CheckedChanged
    ''' handlers, which set the visibility of the sub-editors as a side effect.
    ''' </summary>
    Private Sub InitData(ByVal Trigger As ClassSetting2321.StructTrigger)
        Dim CHName() As String = New String() {"A", "B"}

        ' The handler is detached while the combo is set, so that setting SelectedIndex does not
        ' reload UcStartCalc a second time right after its LoadSetting. On the first call the
        ' handler is not attached yet, and the removal does nothing.
        RemoveHandler ComboStartCalc.SelectedIndexChanged, AddressOf ComboStartCalc_SelectedIndexChanged

        With Trigger

            ' Both buttons are set explicitly so the AND/OR state never depends on the previous
            ' state of the pair.
            RadioOR.Checked = Not (.fTriggerAnd)
            RadioAND.Checked = .fTriggerAnd

            CheckStartAnalog.Checked = .fStartAnalog
            CheckStartCalc.Checked = .fStartCalc
            CheckStartLogic.Checked = .fStartLogic
            CheckStartExt.Checked = .fStartExt
            CheckStartTimer.Checked = .fStartTimer
            CheckStartSync.Checked = .fStartChSync
            ' Set after the Ext and Timer boxes and the AND/OR radios, so the enabled state is
            ' already current. The later call to CheckStartTriggerStatus clears this box again if
            ' its conditions do not hold.
            CheckStartAnalogEx.Checked = .fStartAnalogEx

            ' The analog start editor and the extra analog editor both work on the channel's
            ' Analog member.
            Dim MemberIndex As Integer = Class2321.GetMemberIndex(CHIndex, Enum2321MemberInCH.Analog)
            UcStartAnalog.LoadSetting(MemberSetting(MemberIndex), .StartAnalog, MemberIndex, Range)
            UcStartAnalogEx.LoadSetting(MemberSetting(MemberIndex), .StartAnalogEx, MemberIndex, Range)

            ' The calc condition chooses its member from StartCalcMember, and the combo index is
            ' that same enum value, so the combo items must be listed in enum order.
            MemberIndex = Class2321.GetMemberIndex(CHIndex, .StartCalcMember)
            UcStartCalc.LoadSetting(MemberSetting(MemberIndex), .StartCalc, MemberIndex, Range)
            ComboStartCalc.SelectedIndex = .StartCalcMember

            UcStartLogic.LoadSetting(.StartLogic, CHName(CHIndex))
            ComboStartExt.SelectedIndex = .StartExt
            ComboStartTimerInterval.SelectedIndex = .StartTimerInterval
            NumHour.Value = .StartTimerDate

            CheckStopAnalog.Checked = .fStopAnalog
            CheckStopLogic.Checked = .fStopLogic
            CheckStopExt.Checked = .fStopExt

            MemberIndex = Class2321.GetMemberIndex(CHIndex, Enum2321MemberInCH.Analog)
            UcStopAnalog.LoadSetting(MemberSetting(MemberIndex), .StopAnalog, MemberIndex, Range)
            UcStopLogic.LoadSetting(.StopLogic, CHName(CHIndex))
            ComboStopExt.SelectedIndex = .StopExt

            ' Both filters are loaded with the current sampling setting and the limits 0 to 255.
            UcFilterAnalog.LoadSetting(My.Resources.Control2321TriggerTab_Res.Res_Analog, .FilterAnalog, Sampling, 0, 255)
            UcFilterLogic.LoadSetting(Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Logic, .FilterLogic, Sampling, 0, 255)

            ComboTriggerOut.SelectedIndex = .TriggerOut

            With NumTriggerOut
                ' The limits are set before Value so the range check uses the new bounds. An
                ' out-of-range stored value, such as 0, throws, the exception is swallowed, and
                ' the control keeps its current value.
                .Minimum = 1
                .Maximum = 255
                Try
                    .Value = CType(Trigger.TriggerOutSec, Decimal)
                Catch ex As Exception
                End Try
            End With
            ' The tooltip text is built from Minimum and Maximum, so it must come after the limits
            ' are set.
            SetToolTip(TipTriggerOutSec, NumTriggerOut)

            CheckReduceWave.Checked = .fReduceWave
            With NumReduceWaveCount
                .Minimum = 2
                .Maximum = 32000
                Try
                    .Value = CType(Trigger.ReduceWaveCount, Decimal)
                Catch ex As Exception
                End Try
            End With
            SetToolTip(TipReduceWaveCount, NumReduceWaveCount)

            ' SaveOnCompMode and OutOnCompMode index four-entry arrays directly, so each must lie
            ' between 0 and 3.
            RadioSave(.SaveOnCompMode).Checked = True
            RadioOut(.OutOnCompMode).Checked = True

        End With

        ' Called explicitly because CheckedChanged fires only on a real change. If every box
        ' already had its value, the status would otherwise not be recomputed for this Trigger.
        CheckStartTriggerStatus()
        AddHandler ComboStartCalc.SelectedIndexChanged, AddressOf ComboStartCalc_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Writes the control state back into Trigger, then reloads the controls from it through
    ''' InitData so they show the normalised values, such as a cleared AnalogEx flag or stop flags
    ''' forced off.
    ''' </summary>
    Public Sub SaveSetting(ByVal Trigger As ClassSetting2321.StructTrigger)

        If Not (UseCH) Then
            Exit Sub
        End If

        With Trigger
            .fTriggerAnd = RadioAND.Checked

            .fStartAnalog = CheckStartAnalog.Checked
            .fStartCalc = CheckStartCalc.Checked
            .fStartLogic = CheckStartLogic.Checked
            .fStartExt = CheckStartExt.Checked
            .fStartTimer = CheckStartTimer.Checked
            .fStartChSync = CheckStartSync.Checked
            ' Kept only when Ext or Timer is also on. For example, the box ticked with both Ext
            ' and Timer off saves False, which matches the enable rule in CheckStartTriggerStatus.
            .fStartAnalogEx = CheckStartAnalogEx.Checked AndAlso (.fStartExt OrElse .fStartTimer)

            ' Only the editors of ticked conditions write their data. The data of unticked
            ' conditions keeps its earlier values in Trigger.
            If .fStartAnalog Then
                UcStartAnalog.SaveSetting(.StartAnalog)
            End If

            If .fStartCalc Then
                UcStartCalc.SaveSetting(.StartCalc)
                .StartCalcMember = CType(ComboStartCalc.SelectedIndex, Enum2321MemberInCH)
            End If

            If .fStartLogic Then
                UcStartLogic.SaveSetting(.StartLogic)
            End If

            If .fStartExt Then
                .StartExt = CType(ComboStartExt.SelectedIndex, Enum2321TriggerType)
            End If

            If .fStartTimer Then
                .StartTimerInterval = CType(ComboStartTimerInterval.SelectedIndex, Enum2321TimerInterval)
                .StartTimerDate = Convert.ToInt32(NumHour.Value)
            End If

            If .fStartAnalogEx Then
                UcStartAnalogEx.SaveSetting(.StartAnalogEx)
            End If

            ' With no start condition ticked, every stop flag is forced off, and the stop editor
            ' data is left as it was.
            If StartTriggerStatus = EnumTriggerStatus.Enable Then
                .fStopAnalog = CheckStopAnalog.Checked
                .fStopLogic = CheckStopLogic.Checked
                .fStopExt = CheckStopExt.Checked

                If .fStopAnalog Then UcStopAnalog.SaveSetting(.StopAnalog)
                If .fStopLogic Then UcStopLogic.SaveSetting(.StopLogic)
                If .fStopExt Then .StopExt = CType(ComboStopExt.SelectedIndex, Enum2321TriggerType)
            Else
                .fStopAnalog = False
                .fStopLogic = False
                .fStopExt = False
            End If

            ' The filters are saved only while a start condition exists, which matches
            ' CheckSetting skipping their validation in that case.
            If StartTriggerStatus = EnumTriggerStatus.Enable Then
                UcFilterAnalog.SaveSetting(.FilterAnalog)
                UcFilterLogic.SaveSetting(.FilterLogic)
            End If

            ' The trigger output and wave-reduction values are always written, whether or not
            ' their groups are visible in the current mode.
            .TriggerOut = CType(ComboTriggerOut.SelectedIndex, Enum2321TriggerOut)
            .TriggerOutSec = CType(NumTriggerOut.Value, Integer)
            .fReduceWave = CheckReduceWave.Checked
            .ReduceWaveCount = CType(NumReduceWaveCount.Value, Integer)

            ' Stores the index of the first checked button. If none is checked, the earlier value
            ' stays in place.
            For i As Integer = 0 To RadioSave.GetUpperBound(0)
                If RadioSave(i).Checked Then
                    .SaveOnCompMode = i
                    Exit For
                End If
            Next

            For i As Integer = 0 To RadioOut.GetUpperBound(0)
                If RadioOut(i).Checked Then
                    .OutOnCompMode = i
                    Exit For
                End If
            Next

        End With

        InitData(Trigger)
    End Sub

    ''' <summary>
    ''' Returns False at the first editor that rejects its input, checking the start editors, then
    ''' the stop editors, then the filters. Only the conditions that are ticked are examined.
    ''' </summary>
    Public Function CheckSetting() As Boolean

        If Not (UseCH) Then
            Return True
        End If

        If CheckStartAnalog.Checked Then
            If Not (UcStartAnalog.CheckSetting) Then
                Return False
            End If
        End If

        If CheckStartCalc.Checked Then
            If Not (UcStartCalc.CheckSetting) Then
                Return False
            End If
        End If

        If CheckStartLogic.Checked Then
            If Not (UcStartLogic.CheckSetting) Then
                Return False
            End If
        End If

        If CheckStartExt.Checked OrElse CheckStartTimer.Checked Then
            ' Passes when the extra analog box is unticked or its editor accepts its input. Under
            ' AND that box is always cleared, so this check matters only in OR mode with Ext or
            ' Timer on.
            If Not (CheckStartAnalogEx.Checked) OrElse UcStartAnalogEx.CheckSetting Then
            Else
                Return False
            End If
        End If

        ' The stop Ext choice is a combo box and has no editor to validate, so only the analog and
        ' logic stop editors are checked.
        If StartTriggerStatus = EnumTriggerStatus.Enable Then
            If CheckStopAnalog.Checked Then
                If Not (UcStopAnalog.CheckSetting) Then
                    Return False
                End If
            End If

            If CheckStopLogic.Checked Then
                If Not (UcStopLogic.CheckSetting) Then
                    Return False
                End If
            End If
        End If

        ' With no start condition, the filters are neither validated nor saved, so the check ends
        ' here with success.
        If StartTriggerStatus <> EnumTriggerStatus.Enable Then
            Return True
        End If

        If Not (UcFilterAnalog.CheckSetting) Then
            Return False
        End If

        If Not (UcFilterLogic.CheckSetting) Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Enables features according to the module version and fills the combo boxes.
    ''' </summary>
    Private Sub InitControl(ByVal MeasModule As Class2321)

        Dim Ver237 As Boolean = MeasModule.IsVersionMoreThan237
        GroupAndOr.Enabled = Ver237
        GroupReduceWave.Enabled = Ver237
        CheckStartAnalogEx.Visible = Ver237

        Dim VerWaveComp As Boolean = MeasModule.IsEnabledVersionWaveComp
        GroupSave.Enabled = VerWaveComp
        GroupOut.Enabled = VerWaveComp

        ' LoadSetting may run more than once, and this guard keeps the combo items from being
        ' added twice and the sync label suffix from being appended twice. The combo item order
        ' must match the enum values that SaveSetting casts the indices to.
        If ComboStartCalc.Items.Count = 0 Then
            ComboStartCalc.Items.AddRange(Class2321.GetStrArrayAnalogMemberInCH)
            ComboStartExt.Items.AddRange(Class2321.GetStrArrayExtTriggerType)
            ComboStartTimerInterval.Items.AddRange(Class2321.GetStrArrayTimerInterval)
            If CHIndex = 0 Then
                CheckStartSync.Text &= My.Resources.Control2321TriggerTab_Res.Res_CheckStartSync2
            Else
                CheckStartSync.Text &= My.Resources.Control2321TriggerTab_Res.Res_CheckStartSync1
            End If
            ComboStopExt.Items.AddRange(Class2321.GetStrArrayExtTriggerType)
            ComboTriggerOut.Items.AddRange(Class2321.GetStrArrayTriggerOut)
        End If
    End Sub

    ''' <summary>
    ''' Setting AutomaticDelay also resets the other tooltip delays, so AutoPopDelay is assigned
    ''' after it to keep the 6000 ms display time. The text is a range prefix, then Minimum, a
    ''' separator and Maximum, for example 1 and 255 for NumTriggerOut.
    ''' </summary>
    Private Sub SetToolTip(ByVal t As System.Windows.Forms.ToolTip, ByVal Num As System.Windows.Forms.NumericUpDown)
        t.AutomaticDelay = 50
        t.AutoPopDelay = 6000
        t.SetToolTip(Num, My.Resources.Control2321TriggerTab_Res.Res_DecimalRange + Num.Minimum.ToString + My.Resources.Control2321TriggerTab_Res.Res_DecimalRangeFromTo + Num.Maximum.ToString)
    End Sub

#Region "イベント"
    Private Sub CheckStartAnalog_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckStartAnalog.CheckedChanged
        UcStartAnalog.Visible = CType(sender, CheckBox).Checked
        CheckStartTriggerStatus()
    End Sub

    Private Sub CheckStartCalc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckStartCalc.CheckedChanged
        UcStartCalc.Visible = CType(sender, CheckBox).Checked
        ComboStartCalc.Visible = CType(sender, CheckBox).Checked
        CheckStartTriggerStatus()
    End Sub

    Private Sub CheckStartLogic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckStartLogic.CheckedChanged
        UcStartLogic.Visible = CType(sender, CheckBox).Checked
        CheckStartTriggerStatus()
    End Sub

    Private Sub CheckStartExt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckStartExt.CheckedChanged
        ComboStartExt.Visible = CType(sender, CheckBox).Checked
        CheckStartTriggerStatus()
    End Sub

    Private Sub CheckStartTimer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckStartTimer.CheckedChanged
        ComboStartTimerInterval.Visible = CType(sender, CheckBox).Checked
        ' The hour panel is shown only when the timer condition is on and the interval is Day. The
        ' interval's own handler applies the same rule.
        PanelHour.Visible = (CheckStartTimer.Checked AndAlso _
                             ComboStartTimerInterval.SelectedIndex = Enum2321TimerInterval.Day)
        CheckStartTriggerStatus()
    End Sub

    Private Sub CheckStartSync_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckStartSync.CheckedChanged
        CheckStartTriggerStatus()
    End Sub

    ''' <summary>
    ''' This handler does not call CheckStartTriggerStatus, because this box is not a start
    ''' condition.
    ''' </summary>
    Private Sub CheckStartAnalogEx_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckStartAnalogEx.CheckedChanged
        UcStartAnalogEx.Visible = CType(sender, CheckBox).Checked
    End Sub

    ''' <summary>
    ''' RadioOR has no handler of its own. A change of mode is caught here, since RadioAND's
    ''' CheckedChanged fires whenever its Checked value flips.
    ''' </summary>
    Private Sub RadioAND_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAND.CheckedChanged
        CheckStartTriggerStatus()
    End Sub

    Private Sub CheckStartTriggerStatus()

        ' The extra analog condition is allowed only in OR mode with Ext or Timer on. Otherwise it
        ' is unticked, and its handler then hides UcStartAnalogEx.
        If RadioOR.Checked AndAlso (CheckStartExt.Checked OrElse CheckStartTimer.Checked) Then
            CheckStartAnalogEx.Enabled = True
        Else
            CheckStartAnalogEx.Enabled = False
            CheckStartAnalogEx.Checked = False
        End If

        ' i is declared outside the loop so its final value is kept. If no box is checked the loop
        ' runs to the end, and with six boxes i becomes 6, which is upper bound plus one, so the
        ' status becomes AllDisable.
        Dim i As Integer = 0
        For i = 0 To CheckStart.GetUpperBound(0)
            If CheckStart(i).Checked Then Exit For
        Next

        If i = CheckStart.GetUpperBound(0) + 1 Then
            StartTriggerStatus = EnumTriggerStatus.AllDisable
            GroupStop.Visible = False
            GroupOther.Visible = False
        Else
            StartTriggerStatus = EnumTriggerStatus.Enable
            GroupStop.Visible = True
            GroupOther.Visible = True
        End If
    End Sub

    Private Sub ComboStartTimerInterval_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboStartTimerInterval.SelectedIndexChanged
        PanelHour.Visible = (CheckStartTimer.Checked AndAlso _
                             ComboStartTimerInterval.SelectedIndex = Enum2321TimerInterval.Day)
    End Sub

    Private Sub CheckStopAnalog_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckStopAnalog.CheckedChanged
        UcStopAnalog.Visible = CType(sender, CheckBox).Checked
    End Sub

    Private Sub CheckStopLogic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckStopLogic.CheckedChanged
        UcStopLogic.Visible = CType(sender, CheckBox).Checked
    End Sub

    Private Sub CheckStopExt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckStopExt.CheckedChanged
        ComboStopExt.Visible = CType(sender, CheckBox).Checked
    End Sub

    Private Sub CheckReduceWave_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckReduceWave.CheckedChanged
        PanelReduceWave.Enabled = CheckReduceWave.Checked
    End Sub

    ''' <summary>
    ''' Wired by AddHandler in InitData, not with Handles, so InitData can detach it. Index -1,
    ''' which means no selection, is ignored. Any other index reloads UcStartCalc with the chosen
    ''' member's settings.
    ''' </summary>
    Private Sub ComboStartCalc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If ComboStartCalc.SelectedIndex <> -1 Then
            Dim MemberIndex As Integer = Class2321.GetMemberIndex(CHIndex, CType(ComboStartCalc.SelectedIndex, Enum2321MemberInCH))
            UcStartCalc.ReLoadSetting(MemberSetting(MemberIndex), MemberIndex, Range)
        End If

    End Sub

    Private Sub ComboTriggerOut_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboTriggerOut.SelectedIndexChanged
        ' The seconds box and its unit label are shown only for the Extend output type. Index -1
        ' leaves them unchanged.
        If ComboTriggerOut.SelectedIndex <> -1 Then
            Dim TriggerOut As Enum2321TriggerOut = CType(ComboTriggerOut.SelectedIndex, Enum2321TriggerOut)
            NumTriggerOut.Visible = (TriggerOut = Enum2321TriggerOut.Extend)
            LabelTriggerOut.Visible = (TriggerOut = Enum2321TriggerOut.Extend)
        End If
    End Sub
#End Region
    'RES
    Private Sub InitResources()
        ' Runs in the constructor, before InitControl appends the channel suffix to
        ' CheckStartSync.Text. Running it later would drop that suffix.
        GroupStart.Text = My.Resources.Control2321TriggerTab_Res.Res_GroupStart
        Label1.Text = My.Resources.Control2321TriggerTab_Res.Res_TriggerMultiplication1
        Label3.Text = My.Resources.Control2321TriggerTab_Res.Res_TriggerMultiplication2
        CheckStartAnalogEx.Text = My.Resources.Control2321TriggerTab_Res.Res_CheckStartAnalogEx
        Label2.Text = My.Resources.Control2321TriggerTab_Res.Res_Hour
        CheckStartSync.Text = My.Resources.Control2321TriggerTab_Res.Res_Sync
        CheckStartTimer.Text = My.Resources.Control2321TriggerTab_Res.Res_Timer
        CheckStartExt.Text = My.Resources.Control2321TriggerTab_Res.Res_Ext
        CheckStartLogic.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Logic
        CheckStartCalc.Text = My.Resources.Control2321TriggerTab_Res.Res_Calc
        CheckStartAnalog.Text = My.Resources.Control2321TriggerTab_Res.Res_Analog
        GroupStop.Text = My.Resources.Control2321TriggerTab_Res.Res_GroupStop
        CheckStopExt.Text = My.Resources.Control2321TriggerTab_Res.Res_Ext
        CheckStopLogic.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Logic
        CheckStopAnalog.Text = My.Resources.Control2321TriggerTab_Res.Res_Analog
        GroupOther.Text = My.Resources.Control2321TriggerTab_Res.Res_GroupOther
        Label8.Text = My.Resources.Control2321TriggerTab_Res.Res_Trigger
        Label9.Text = My.Resources.Control2321TriggerTab_Res.Res_ReduceWave_Save
        CheckReduceWave.Text = My.Resources.Control2321TriggerTab_Res.Res_ReduceWave
        Label7.Text = My.Resources.Control2321TriggerTab_Res.Rec_TriggerOut
        LabelTriggerOut.Text = My.Resources.Control2321TriggerTab_Res.Res_Sec
        Label5.Text = My.Resources.Control2321TriggerTab_Res.Res_TriggerFilterData
        LabelOut.Text = My.Resources.Control2321TriggerTab_Res.Res_Out
        LabelSave.Text = My.Resources.Control2321TriggerTab_Res.Res_Save
        RadioNotOut.Text = My.Resources.Control2321TriggerTab_Res.Res_NotOut
        RadioNotSave.Text = My.Resources.Control2321TriggerTab_Res.Res_NotSave
        RadioOutAll.Text = My.Resources.Control2321TriggerTab_Res.Res_OutAll
        RadioOutNg.Text = My.Resources.Control2321TriggerTab_Res.Res_OutNg
        RadioOutOk.Text = My.Resources.Control2321TriggerTab_Res.Res_OutOk
        RadioSaveAll.Text = My.Resources.Control2321TriggerTab_Res.Res_SaveAll
        RadioSaveOk.Text = My.Resources.Control2321TriggerTab_Res.Res_SaveOk
        RadioSaveNg.Text = My.Resources.Control2321TriggerTab_Res.Res_SaveNg
    End Sub
End Class
