Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember
Imports SmartSiteUtility.My.Resources

''' <summary>
''' Integration monitor of the 230x/2331/2332 setting dialogs: how the integrated value is reset
''' (moni_mode), its upper limit per channel (mode 2) and the daily reset time (mode 4). The
''' values are written back only by SaveSetting, after OK.
''' </summary>
Public Class DialogIntegMonitor

    ''' <summary>moni_mode of each ComboMode entry (2: reset at the upper limit, 4: daily at a time).</summary>
    Private Shared ModeValue() As Integer = {H2300.MONI_MODE_INST, H2300.MONI_MODE_INTEG, H2300.MONI_MODE_MAXRESET, _
                                             H2300.MONI_MODE_DAYRESET, H2300.MONI_MODE_MONTHRESET, H2300.MONI_MODE_MANUALRESET}

    Private MaxCount As Integer

    Public Sub New(ByVal MeasModule As ClassMeasModule, _
                   ByVal MeasMemberSetting() As ClassMeasMemberSetting, _
                   ByVal moni_mode As Integer, _
                   ByVal RecUseMoniMode As Boolean, _
                   ByVal MaxInteg() As Single, _
                   ByVal IntegResetTime As Date)
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)
        InitResources()

        Me.Text = DialogIntegMonitor_Res.Res_Title & " - " & MeasModule.FullName
        If MeasMemberSetting.Length > 0 Then
            LabelMember.Text = DialogIntegMonitor_Res.Res_Member & " " & MeasMemberSetting(0).Comment & " [" & MeasMemberSetting(0).Unit & "]"
        End If
        MaxCount = Math.Min(MaxInteg.Length, 2)
        Dim t() As TextBox = {TextMax1, TextMax2}
        For i As Integer = 0 To MaxCount - 1
            t(i).Text = ClassMeasMemberSetting.ToAlarmString(MaxInteg(i), ModuleValue.ToExpIndex(0))
        Next
        DateResetTime.Value = New Date(2000, 1, 1, IntegResetTime.Hour, IntegResetTime.Minute, IntegResetTime.Second)
        CheckRecUse.Checked = RecUseMoniMode
        ' An unknown mode leaves the combo empty, so OK asks for a choice.
        ComboMode.SelectedIndex = Array.IndexOf(ModeValue, moni_mode)
    End Sub

    Private Sub InitResources()
        ComboMode.Items.AddRange(New String() {DialogIntegMonitor_Res.Res_1sReset, DialogIntegMonitor_Res.Res_IntervalReset, _
                                               DialogIntegMonitor_Res.Res_Reset, DialogIntegMonitor_Res.Res_DayReset, _
                                               DialogIntegMonitor_Res.Res_MonthReset, DialogIntegMonitor_Res.Res_ManualReset})
        GroupReset.Text = DialogIntegMonitor_Res.Res_Title
        LabelMax1.Text = DialogIntegMonitor_Res.Res_CH1MaxIntg
        LabelMax2.Text = DialogIntegMonitor_Res.Res_CH2MaxIntg
        CheckRecUse.Text = DialogIntegMonitor_Res.Res_MonitorDispIntgReset
        Cancel_Button.Text = DialogIntegMonitor_Res.Res_Cancel
    End Sub

    Private ReadOnly Property Mode() As Integer
        Get
            If ComboMode.SelectedIndex = -1 Then Return -1
            Return ModeValue(ComboMode.SelectedIndex)
        End Get
    End Property

    Private Sub ComboMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboMode.SelectedIndexChanged
        ' Visible of a control reads False until its form is shown, so the flags are kept locally.
        Dim MaxVisible As Boolean = (Mode = H2300.MONI_MODE_MAXRESET)
        LabelMax1.Visible = MaxVisible
        TextMax1.Visible = MaxVisible
        LabelMax2.Visible = MaxVisible AndAlso MaxCount > 1
        TextMax2.Visible = MaxVisible AndAlso MaxCount > 1
        DateResetTime.Visible = (Mode = H2300.MONI_MODE_DAYRESET)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If Mode = -1 Then
            ComboMode.Focus()
            Return
        End If
        If Mode = H2300.MONI_MODE_MAXRESET Then
            Dim ErrMsg As String = Nothing
            Dim t() As TextBox = {TextMax1, TextMax2}
            For i As Integer = 0 To MaxCount - 1
                If ModuleString.IsValid(t(i).Text, VALID_MIN, VALID_MAX, ErrMsg) = False OrElse CSng(t(i).Text) <= 0 Then
                    ModuleString.FocusTextBox(t(i))
                    MsgBox(CStr(IIf(String.IsNullOrEmpty(ErrMsg), DialogIntegMonitor_Res.Res_CH1MaxIntg, ErrMsg)), MsgBoxStyle.Exclamation)
                    Return
                End If
            Next
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>Writes the dialog's values back; the upper limits only in mode 2, the time only in mode 4.</summary>
    Public Sub SaveSetting(ByRef moni_mode As Integer, _
                           ByRef RecUseMoniMode As Boolean, _
                           ByVal MaxInteg() As Single, _
                           ByRef IntegResetTime As Date)
        moni_mode = Mode
        RecUseMoniMode = CheckRecUse.Checked
        If Mode = H2300.MONI_MODE_MAXRESET Then
            Dim t() As TextBox = {TextMax1, TextMax2}
            For i As Integer = 0 To MaxCount - 1
                MaxInteg(i) = CSng(t(i).Text)
            Next
        ElseIf Mode = H2300.MONI_MODE_DAYRESET Then
            IntegResetTime = DateResetTime.Value
        End If
    End Sub

End Class
