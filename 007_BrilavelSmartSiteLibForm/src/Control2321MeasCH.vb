''' <summary>
''' A user control for editing one measurement channel's settings. LoadSetting copies the setting
''' structures into the check box, mode radios, range/sampling/filter/memory-division combos, the
''' record-length box and the pre/post trigger child controls; CheckSetting validates them and
''' SaveSetting writes them back. Between those calls the event handlers keep dependent controls in
''' step: memory division sets the record-length maximum, and record length or sampling reload the
''' trigger limits and the duration label. Channel-use, mode and range changes are raised to the
''' parent. LoadSetting must run before user interaction, because it attaches most handlers and sets
''' MeasModule, which GroupBoxVisible reads.
''' </summary>
Friend Class Control2321MeasCH
    Inherits System.Windows.Forms.UserControl

    Public Event RangeChanged(ByVal sender As Control2321MeasCH, ByVal Range As Brilavel.SmartSite.MainObject.Module2321.Enum2321Range)
    Public Event ChUseChanged(ByVal sender As Control2321MeasCH, ByVal ChUse As Boolean, ByVal ModeComp As Boolean)
    Public Event ModeChanged(ByVal sender As Control2321MeasCH, ByVal ChUse As Boolean, ByVal ModeComp As Boolean)

    Private MeasModule As Brilavel.SmartSite.MainObject.Class2321
    Private Tip As New System.Windows.Forms.ToolTip
    ''' <summary>
    ''' While True, NumRecordLength_ValueChanged does nothing; SetSameValue sets it around its
    ''' temporary value change.
    ''' </summary>
    Private EventDisable As Boolean

#Region "NumRecordLength KeyPress"
    ''' <summary>
    ''' Set by KeyPress for an accepted key and consumed by KeyUp, so KeyUp only acts after a
    ''' character that was not rejected.
    ''' </summary>
    Private fKeyPress As Boolean

    Private Sub NumRecordLength_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumRecordLength.KeyPress
        fKeyPress = True

        ' Backspace passes through and leaves the flag set, so deleting digits is also
        ' re-evaluated on KeyUp.
        If Asc(e.KeyChar) = System.Windows.Forms.Keys.Back Then
        Else
            Dim str As String = Me.NumRecordLength.Text
            ' Decimal points and minus signs are swallowed, so only non-negative whole numbers can
            ' be typed; clearing the flag makes the matching KeyUp a no-op.
            If e.KeyChar = "." Or e.KeyChar = "-" Then
                e.Handled = True
                fKeyPress = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Commits typed text to Value while typing instead of waiting for focus to leave.
    ''' </summary>
    Private Sub NumRecordLength_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumRecordLength.KeyUp
        Dim str As String
        If fKeyPress = False Then
        Else
            fKeyPress = False
            str = Me.NumRecordLength.Text
            ' Shorter text cannot be complete yet: if Minimum were 100, typing "5" would just
            ' blank the duration label and wait for more digits.
            If str.Length < Me.NumRecordLength.Minimum.ToString.Length Then
                Me.LabelSecond.Text = ""
                Exit Sub
            End If
            If IsNumeric(str) = True Then
                Try
                    Dim Val As Decimal = CDec(str)
                    ' Assigning an unchanged Value raises no ValueChanged, so SetSameValue forces
                    ' the refresh; out-of-range or unconvertible text also goes through
                    ' SetSameValue, which redisplays the current value.
                    If Val = Me.NumRecordLength.Value Then
                        SetSameValue()
                    ElseIf Me.NumRecordLength.Minimum <= Val AndAlso Val <= Me.NumRecordLength.Maximum Then
                        Me.NumRecordLength.Value = Val
                    Else
                        SetSameValue()
                    End If
                Catch ex As System.Exception
                    SetSameValue()
                End Try
                ' Assigning Value rewrites the text, so focus is retaken and the caret put back at
                ' the end of what was typed.
                Me.NumRecordLength.Select()
                Me.NumRecordLength.Select(str.Length, 0)
            Else
                ' Non-numeric text leaves Value alone; only the label is redrawn from it.
                DispRecordSecond()
            End If
        End If 'End="If fKeyPress = False Then"
    End Sub
#End Region

    ''' <summary>
    ''' Scale mode is set before InitializeComponent and the font after it, then the localized
    ''' captions are applied.
    ''' </summary>
    Sub New()

        ' この呼び出しはデザイナーで必要です。
        Brilavel.SmartSite.[Lib].ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化処理を追加します。
        Brilavel.SmartSite.[Lib].ModuleFormTool.DefaultFontSetting(Me)

        InitResources()
    End Sub

    Private Sub Control2321Point_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Tip.Dispose()
        Tip = Nothing
        MeasModule = Nothing
    End Sub

    ''' <summary>
    ''' Order matters: combos are filled before their indexes are set, and the memory division's
    ''' maximum is set before RecordLength, because a Value outside the range throws and is
    ''' swallowed, leaving the previous value. Trigger limits depend on record length, so they load
    ''' after it. Handlers are attached only after the values are loaded, so loading raises no
    ''' parent events.
    ''' </summary>
    Public Sub LoadSetting(ByVal a_MeasModule As Brilavel.SmartSite.MainObject.Class2321, ByVal CHNo As Integer, _
                           ByVal fUse As Boolean, ByVal Meas As Brilavel.SmartSite.MainObject.Module2321.ClassSetting2321.StructMeas, _
                           ByVal Trigger As Brilavel.SmartSite.MainObject.Module2321.ClassSetting2321.StructTrigger)
        ' A Static local in an instance method is kept per control instance, so handlers are
        ' attached once however often LoadSetting is called.
        Static EventLoad As Boolean

        MeasModule = a_MeasModule

        GroupBox1.Text = "CH" & CHNo.ToString

        InitControl(MeasModule)

        CheckUse.Checked = fUse
        Me.RadioNormal.Checked = Not Meas.ModeComp
        Me.RadioComp.Checked = Meas.ModeComp

        ' Each combo index is the enum's integer value, so item order must match the enum order.
        Me.ComboRange.SelectedIndex = CInt(Meas.Range)
        Me.ComboSampling.SelectedIndex = CInt(Meas.Sampling)
        Me.ComboFilter.SelectedIndex = CInt(Meas.Filter)
        Me.ComboMemoryDIV.SelectedIndex = CInt(Meas.MemoryDIV)

        Me.NumRecordLength.Maximum = MainObject.Class2321.GetMaxRecordLength(Meas.MemoryDIV)
        Try
            Me.NumRecordLength.Value = Meas.RecordLength
        Catch ex As Exception
        End Try
        SetToolTip(Tip, Me.NumRecordLength)

        LoadPrePostTrigger(Trigger.PreTrigger, Trigger.PostTrigger)

        If EventLoad = False Then
            AddHandler RadioNormal.CheckedChanged, AddressOf RadioButton_CheckedChanged
            AddHandler RadioComp.CheckedChanged, AddressOf RadioButton_CheckedChanged
            AddHandler CheckUse.CheckedChanged, AddressOf CheckUse_CheckedChanged
            AddHandler ComboSampling.SelectedIndexChanged, AddressOf ComboSampling_SelectedIndexChanged
            AddHandler NumRecordLength.ValueChanged, AddressOf NumRecordLength_ValueChanged
            AddHandler ComboMemoryDIV.SelectedIndexChanged, AddressOf ComboMemoryDIV_SelectedIndexChanged
            AddHandler ComboRange.SelectedIndexChanged, AddressOf ComboRange_SelectedIndexChanged
            EventLoad = True
        End If

        GroupBoxVisible()
        DispRecordSecond()

        ' Handlers are already attached here, so switching to Comp mode raises ModeChanged.
        If Brilavel.SmartSite.[Lib].Module9768Option.IsOptionDravoNorEnabled() = True Then
            Me.RadioComp.Checked = True
        End If

        ' The channel cannot be switched on or off while the module is recording.
        If MeasModule.IsRecording = True Then
            CheckUse.Enabled = False
        Else
            CheckUse.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Validates in order and stops at the first failure with a message box.
    ''' </summary>
    Public Function CheckSetting() As Boolean

        ' Comp mode does not accept the memory division at index 0.
        If Me.RadioComp.Checked = True AndAlso Me.ComboMemoryDIV.SelectedIndex = 0 Then
            MsgBox(My.Resources.Control2321MeasCH_Res.Res_MemoryDIVErrorOnCompMode, MsgBoxStyle.Exclamation)
            Return False
        End If

        If Me.UcPreTrigger.CheckSetting() = False Then
            Return False
        End If

        If Me.UcPostTrigger.CheckSetting() = False Then
            Return False
        End If

        Dim PreTrigger As Integer
        Dim PostTrigger As Integer
        UcPreTrigger.SaveSetting(PreTrigger)
        UcPostTrigger.SaveSetting(PostTrigger)

        ' The trigger sum must fit in two less than the record length: a record length of 1000
        ' allows Pre + Post up to 998.
        Dim RecordLength As Integer = Convert.ToInt32(Me.NumRecordLength.Value) - 2
        If PreTrigger + PostTrigger > RecordLength Then
            MsgBox(String.Format(My.Resources.Control2321MeasCH_Res.Res_CheckSettingError, RecordLength.ToString()), MsgBoxStyle.Exclamation)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' An unused channel writes only fUse; Meas keeps whatever it held.
    ''' </summary>
    Public Sub SaveSetting(ByRef fUse As Boolean, ByRef Meas As Brilavel.SmartSite.MainObject.Module2321.ClassSetting2321.StructMeas, _
                           ByVal Trigger As Brilavel.SmartSite.MainObject.Module2321.ClassSetting2321.StructTrigger)


        fUse = CheckUse.Checked
        If fUse = False Then
            Exit Sub
        End If

        Meas.ModeComp = Me.RadioComp.Checked
        Meas.Range = CType(ComboRange.SelectedIndex, Brilavel.SmartSite.MainObject.Module2321.Enum2321Range)
        Meas.Sampling = CType(ComboSampling.SelectedIndex, Brilavel.SmartSite.MainObject.Module2321.Enum2321Sampling)
        Meas.Filter = CType(ComboFilter.SelectedIndex, Brilavel.SmartSite.MainObject.Module2321.Enum2321Filter)
        Meas.MemoryDIV = CType(ComboMemoryDIV.SelectedIndex, Brilavel.SmartSite.MainObject.Module2321.Enum2321MemoryDIV)
        Meas.RecordLength = Convert.ToInt32(NumRecordLength.Value)

        With Trigger
            UcPreTrigger.SaveSetting(.PreTrigger)
            UcPostTrigger.SaveSetting(.PostTrigger)
        End With
    End Sub

    Private Sub LoadPrePostTrigger(ByVal PreTrigger As Integer, ByVal PostTrigger As Integer)
        Dim Sampling As Brilavel.SmartSite.MainObject.Module2321.Enum2321Sampling = _
            CType(ComboSampling.SelectedIndex, Brilavel.SmartSite.MainObject.Module2321.Enum2321Sampling)
        Dim RecordLength As Integer = Convert.ToInt32(NumRecordLength.Value)
        ' Both trigger controls get the current sampling and the range 0 to RecordLength - 2,
        ' matching the check in CheckSetting.
        Me.UcPreTrigger.LoadSetting(My.Resources.Control2321MeasCH_Res.Res_PreTrigger, PreTrigger, Sampling, 0, RecordLength - 2)
        Me.UcPostTrigger.LoadSetting(My.Resources.Control2321MeasCH_Res.Res_PostTrigger, PostTrigger, Sampling, 0, RecordLength - 2)
    End Sub

    ''' <summary>
    ''' Reads the current trigger values and reloads them so they are checked against the new record
    ''' length and sampling.
    ''' </summary>
    Private Sub ReLoadPrePostTrigger()
        Dim PreTrigger As Integer
        UcPreTrigger.SaveSetting(PreTrigger)
        Dim PostTrigger As Integer
        UcPostTrigger.SaveSetting(PostTrigger)
        LoadPrePostTrigger(PreTrigger, PostTrigger)
    End Sub

    ''' <summary>
    ''' Mode group visibility depends on the module's capability; the combos are filled only once,
    ''' guarded by ComboRange's item count, so repeated loads don't duplicate items.
    ''' </summary>
    Private Sub InitControl(ByVal MeasModule As Brilavel.SmartSite.MainObject.Class2321)

        GroupMode.Visible = MeasModule.IsEnabledVersionWaveComp


        If ComboRange.Items.Count <> 0 Then Exit Sub

        ComboRange.Items.AddRange(Brilavel.SmartSite.MainObject.Class2321.GetStrArrayRange)
        ComboSampling.Items.AddRange(Brilavel.SmartSite.MainObject.Class2321.GetStrArraySampling)
        ComboFilter.Items.AddRange(Brilavel.SmartSite.MainObject.Class2321.GetStrArrayFilter)
        ComboMemoryDIV.Items.AddRange(Brilavel.SmartSite.MainObject.Class2321.GetStrArrayMemoryDIV)

    End Sub

    ''' <summary>
    ''' Tooltip shows the Minimum-to-Maximum range and is rebuilt whenever Maximum changes.
    ''' </summary>
    Private Sub SetToolTip(ByVal t As System.Windows.Forms.ToolTip, ByVal Num As System.Windows.Forms.NumericUpDown)
        t.AutomaticDelay = 50
        t.AutoPopDelay = 6000
        t.SetToolTip(Num, My.Resources.Control2321MeasCH_Res.Res_DecimalRange & Num.Minimum.ToString & My.Resources.Control2321MeasCH_Res.Res_DecimalRangeFromTo & Num.Maximum.ToString)
    End Sub

    Private Sub GroupBoxVisible()

        ' Mode is shown only when the module supports it and the channel is in use; the other
        ' groups follow the check box alone.
        GroupMode.Visible = MeasModule.IsEnabledVersionWaveComp AndAlso CheckUse.Checked
        GroupAnalog.Visible = CheckUse.Checked
        GroupSampling.Visible = CheckUse.Checked
        GroupMemory.Visible = CheckUse.Checked

    End Sub

    Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ModeChanged(Me, CheckUse.Checked, RadioComp.Checked)
    End Sub

    Private Sub CheckUse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        GroupBoxVisible()
        RaiseEvent ChUseChanged(Me, CheckUse.Checked, RadioComp.Checked)
    End Sub

    Private Sub ComboRange_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent RangeChanged(Me, CType(Me.ComboRange.SelectedIndex, Brilavel.SmartSite.MainObject.Module2321.Enum2321Range))
    End Sub

    Private Sub ComboMemoryDIV_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim index As Integer = Me.ComboMemoryDIV.SelectedIndex
        ' -1 means no selection and has no record-length maximum.
        If index = -1 Then
            Exit Sub
        End If

        ' Lowering Maximum below the current Value makes NumericUpDown clamp Value, which raises
        ' ValueChanged and reloads the trigger limits.
        Me.NumRecordLength.Maximum = Brilavel.SmartSite.MainObject.Class2321.GetMaxRecordLength(CType(index, Brilavel.SmartSite.MainObject.Module2321.Enum2321MemoryDIV))
        SetToolTip(Tip, Me.NumRecordLength)
    End Sub

    Private Sub NumRecordLength_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.EventDisable = True Then Exit Sub

        ReLoadPrePostTrigger()
        DispRecordSecond()
    End Sub

    Private Sub ComboSampling_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ReLoadPrePostTrigger()
        DispRecordSecond()
    End Sub

    ''' <summary>
    ''' Duration is record length times the sampling period; under one second it is shown in
    ''' milliseconds, e.g. 1000 × 0.0005 s = 0.5 s gives "(500.00ms)".
    ''' </summary>
    Private Sub DispRecordSecond(Optional ByVal fClear As Boolean = False)
        Dim Sec As Double = Me.NumRecordLength.Value * MainObject.Class2321.GetSamplingSec(CType(Me.ComboSampling.SelectedIndex, Brilavel.SmartSite.MainObject.Module2321.Enum2321Sampling))
        If Sec < 1.0# Then
            Sec *= 1000.0#
            Me.LabelSecond.Text = "(" & Sec.ToString("F2") & "ms)"
        Else
            Me.LabelSecond.Text = "(" & Sec.ToString("F2") & "s)"
        End If
    End Sub

    Private Sub NumRecordLength_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumRecordLength.Leave
        SetSameValue()
    End Sub

    ''' <summary>
    ''' Moves Value to the opposite extreme with handlers muted, then restores the original value
    ''' with them live, so ValueChanged fires for the original value: the text is redisplayed,
    ''' triggers reload and the label updates.
    ''' </summary>
    Private Sub SetSameValue()
        Dim tmp As Decimal = Me.NumRecordLength.Value
        Me.EventDisable = True
        If Me.NumRecordLength.Value = Me.NumRecordLength.Maximum Then
            Me.NumRecordLength.Value = Me.NumRecordLength.Minimum
        Else
            Me.NumRecordLength.Value = Me.NumRecordLength.Maximum
        End If
        Me.EventDisable = False
        Me.NumRecordLength.Value = tmp
    End Sub

    ''' <summary>
    ''' Sets all captions from the localized resources; the duration label starts empty until
    ''' DispRecordSecond runs.
    ''' </summary>
    Private Sub InitResources()
        Me.CheckUse.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Use
        Me.GroupMode.Text = My.Resources.Control2321MeasCH_Res.Res_Mode
        Me.RadioNormal.Text = My.Resources.Control2321MeasCH_Res.Res_Normal
        Me.RadioComp.Text = My.Resources.Control2321MeasCH_Res.Res_Comp
        Me.GroupAnalog.Text = My.Resources.Control2321MeasCH_Res.Res_GroupAnalog
        Me.Label1.Text = My.Resources.Control2321MeasCH_Res.Res_MeasRange
        Me.Label3.Text = My.Resources.Control2321MeasCH_Res.Res_Filter
        Me.GroupSampling.Text = My.Resources.Control2321MeasCH_Res.Res_GroupSampling
        Me.Label2.Text = My.Resources.Control2321MeasCH_Res.Res_LblSampling
        Me.GroupMemory.Text = My.Resources.Control2321MeasCH_Res.Res_GroupMemory
        Me.Label6.Text = My.Resources.Control2321MeasCH_Res.Res_MemoryDiv
        Me.Label4.Text = My.Resources.Control2321MeasCH_Res.Res_DataLength
        Me.LabelSecond.Text = ""
    End Sub

End Class
