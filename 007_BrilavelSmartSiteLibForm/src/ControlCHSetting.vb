Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember
Imports SmartSiteUtility.My.Resources

''' <summary>
''' One member's channel settings (comment, decimal places, scaling) on the CH tab of
''' FormBaseMeas2. Edits stay in the controls until SaveSetting writes them to the member.
''' </summary>
Public Class ControlCHSetting

    ''' <summary>
    ''' Raised only for the radio that became checked, with that radio as sender and this control as
    ''' c, so one handler can serve many channel controls.
    ''' </summary>
    Public Event RadioScaling_Changed(ByVal sender As Object, ByVal c As ControlCHSetting)

    ''' <summary>
    ''' This is the member edited here: it is read by LoadSetting in the constructor and written
    ''' only by SaveSetting.
    ''' </summary>
    Private Member As ClassMeasMemberSetting
    ''' <summary>
    ''' The row stays Nothing until SetListViewItem is called. Until then DispListViewItem does
    ''' nothing and an error selects no row.
    ''' </summary>
    Private ListItem As ListViewItem
    ' Enabled of a control also reads False while a parent is disabled, so this is kept apart.
    Private ScaleUsable As Boolean

    Public Sub New(ByVal a_Member As ClassMeasMemberSetting)
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)
        InitResources()

        Member = a_Member
        ' LoadSetting runs before the handlers are attached, so checking a radio while loading
        ' raises no RadioScaling_Changed; LoadSetting calls SetScaleEnabled itself instead.
        LoadSetting()
        AddHandler R_RadioScaleOFF.CheckedChanged, AddressOf RadioScale_CheckedChanged
        AddHandler R_RadioAB.CheckedChanged, AddressOf RadioScale_CheckedChanged
        AddHandler R_Radio2P.CheckedChanged, AddressOf RadioScale_CheckedChanged
    End Sub

    Private Sub InitResources()
        LabelComment.Text = ControlCHSetting_Res.Res_CHComment
        GroupDigit.Text = ControlCHSetting_Res.Res_Decimal
        RadioDigitOFF.Text = ControlCHSetting_Res.Res_DigitOFF
        RadioDigitON.Text = ControlCHSetting_Res.Res_DigitON
        ' SelectedIndex is stored directly as DgtNum, so entry i must stand for DgtNum i, from 0
        ' to 5.
        ComboDigit.Items.AddRange(New String() {ControlCHSetting_Res.Res_DigitPoint0, ControlCHSetting_Res.Res_DigitPoint1, _
                                                ControlCHSetting_Res.Res_DigitPoint2, ControlCHSetting_Res.Res_DigitPoint3, _
                                                ControlCHSetting_Res.Res_DigitPoint4, ControlCHSetting_Res.Res_DigitPoint5})
        GroupScale.Text = ControlCHSetting_Res.Res_Scale
        R_RadioScaleOFF.Text = ControlCHSetting_Res.Res_ScalingOFF
        R_RadioAB.Text = ControlCHSetting_Res.Res_ScalingAB
        R_Radio2P.Text = ControlCHSetting_Res.Res_Scaling2P
        LabelMeas.Text = ControlCHSetting_Res.Res_MeasValue
        LabelShow.Text = ControlCHSetting_Res.Res_Show
        LabelTilde1.Text = ControlCHSetting_Res.Res_Tilde
        LabelTilde2.Text = ControlCHSetting_Res.Res_Tilde
        LabelUnit.Text = ControlCHSetting_Res.Res_Str
    End Sub

#Region "読込"
    Private Sub LoadSetting()
        With Member
            TextComment.Text = .Comment
            RadioDigitON.Checked = .Disp.DgtCustomized
            RadioDigitOFF.Checked = Not .Disp.DgtCustomized
            ' DgtNum -1 (no rounding) and values over 5 have no entry; the combo is left empty.
            If .Disp.DgtNum >= 0 AndAlso .Disp.DgtNum < ComboDigit.Items.Count Then ComboDigit.SelectedIndex = .Disp.DgtNum
            ' Logic members can set neither decimal places nor scaling, so both groups are
            ' disabled for them.
            GroupDigit.Enabled = Not .IsLogic
            ' SaveSetting reads this flag later to force scaling off, whatever the radios show.
            ScaleUsable = .ScaleEnabled AndAlso Not .IsLogic
            GroupScale.Enabled = ScaleUsable

            ' Any mode other than AB or 2P, including an unknown value, shows as off.
            Select Case .Disp.ScaleMode
                Case SCALE_MODE_AB
                    R_RadioAB.Checked = True
                Case SCALE_MODE_2P
                    R_Radio2P.Checked = True
                Case Else
                    R_RadioScaleOFF.Checked = True
            End Select
            ' Invariant culture always writes a dot as the decimal separator; for example, 1.5
            ' shows as 1.5.
            TextA.Text = .Disp.ScaleA.ToString(Globalization.CultureInfo.InvariantCulture)
            TextB.Text = .Disp.ScaleB.ToString(Globalization.CultureInfo.InvariantCulture)
            ' The measured ends use the default exponent index and the display ends use the
            ' member's current one, matching how SaveSetting reads them back.
            TextMeasLo.Text = ClassMeasMemberSetting.ToAlarmString(.Disp.Scale2PMeasLo, .Disp.DefDgtExpIndex)
            TextMeasHi.Text = ClassMeasMemberSetting.ToAlarmString(.Disp.Scale2PMeasHi, .Disp.DefDgtExpIndex)
            TextDispLo.Text = ClassMeasMemberSetting.ToAlarmString(.Disp.Scale2PDispLo, .Disp.DgtExpIndex)
            TextDispHi.Text = ClassMeasMemberSetting.ToAlarmString(.Disp.Scale2PDispHi, .Disp.DgtExpIndex)
            TextUnit.Text = .Disp.UnitWithoutExp
        End With
        SetScaleEnabled()
    End Sub

    Private Sub SetScaleEnabled()
        ' Only the panel of the selected scaling mode is editable, and the unit box is editable
        ' for AB and 2P.
        PanelAB.Enabled = R_RadioAB.Checked
        Panel2P.Enabled = R_Radio2P.Checked
        TextUnit.Enabled = Not R_RadioScaleOFF.Checked
        ComboDigit.Enabled = RadioDigitON.Checked
    End Sub

    Private Sub RadioScale_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Each radio pair raises twice (off, then on); only the checked one is reported.
        If Not CType(sender, RadioButton).Checked Then Return
        SetScaleEnabled()
        RaiseEvent RadioScaling_Changed(sender, Me)
    End Sub

    ''' <summary>
    ''' RadioDigitOFF needs no handler, because toggling the pair always changes RadioDigitON as
    ''' well.
    ''' </summary>
    Private Sub RadioDigitON_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioDigitON.CheckedChanged
        SetScaleEnabled()
    End Sub
#End Region

#Region "チェックと保存"
    Public Function CheckSetting() As Boolean
        If CheckCommentString(TextComment, True) = False Then Return False
        ' Custom digits with no entry chosen are refused; this happens, for example, after loading
        ' a DgtNum of -1.
        If RadioDigitON.Checked AndAlso ComboDigit.SelectedIndex = -1 Then
            Return SettingError(Nothing, ControlCHSetting_Res.Res_SettingError)
        End If

        Dim ErrMsg As String = Nothing
        If R_RadioAB.Checked Then
            For Each t As TextBox In New TextBox() {TextA, TextB}
                ' IsValid fills ErrMsg, and SettingError shows it. The boxes are checked in order,
                ' and the first failure ends the check.
                If ModuleString.IsValid(t.Text, SCALE_AB_ABSMIN, SCALE_AB_ABSMAX, ErrMsg) = False Then Return SettingError(t, ErrMsg)
            Next
            ' An A of zero is refused even when it lies inside the allowed range.
            If CSng(TextA.Text) = 0 Then Return SettingError(TextA, ControlCHSetting_Res.Res_SettingError)
        ElseIf R_Radio2P.Checked Then
            For Each t As TextBox In New TextBox() {TextMeasLo, TextMeasHi, TextDispLo, TextDispHi}
                If ModuleString.IsValid(t.Text, SCALE_2P_ABSMIN, SCALE_2P_ABSMAX, ErrMsg) = False Then Return SettingError(t, ErrMsg)
            Next
            ' Equal measured values give no slope.
            If CSng(TextMeasLo.Text) = CSng(TextMeasHi.Text) Then Return SettingError(TextMeasHi, ControlCHSetting_Res.Res_SettingError)
        End If
        Return True
    End Function

    Private Function SettingError(ByVal t As TextBox, ByVal ErrMsg As String) As Boolean
        ' The member's row is selected first, so the user sees which channel the message is about;
        ' the message also starts with the member name.
        If ListItem IsNot Nothing Then ListItem.Selected = True
        If t IsNot Nothing Then ModuleString.FocusTextBox(t)
        MsgBox(Member.Name & " : " & ErrMsg, MsgBoxStyle.Exclamation)
        Return False
    End Function

    ''' <summary>Call CheckSetting first: the scaling texts are converted without a check.</summary>
    Public Sub SaveSetting()
        With Member
            .Comment = TextComment.Text
            ' Custom digits are kept only when an entry is chosen; otherwise DgtNum falls back to
            ' the default.
            .Disp.DgtCustomized = RadioDigitON.Checked AndAlso ComboDigit.SelectedIndex <> -1
            If .Disp.DgtCustomized Then
                .Disp.DgtNum = ComboDigit.SelectedIndex
            Else
                .Disp.DgtNum = .Disp.DefDgtNum
            End If
            ' When scaling is unusable, the radios are ignored and scaling is treated as off.
            If R_RadioScaleOFF.Checked OrElse ScaleUsable = False Then
                ' ClearScale runs only when a scaling mode was actually set.
                If .Disp.ScaleMode <> SCALE_MODE_OFF Then .ClearScale()
                ' Unit and exponent return to their defaults, so a unit typed into TextUnit is
                ' dropped.
                .Disp.UnitWithoutExp = .Disp.DefUnitWithoutExp
                .Disp.DgtExpIndex = .Disp.DefDgtExpIndex
            ElseIf R_RadioAB.Checked Then
                .Disp.ScaleMode = SCALE_MODE_AB
                .Disp.ScaleA = CSng(TextA.Text)
                .Disp.ScaleB = CSng(TextB.Text)
                .Disp.UnitWithoutExp = TextUnit.Text
            Else
                .Disp.ScaleMode = SCALE_MODE_2P
                ' The low ends use the Lo conversion and the high ends the Hi conversion. The
                ' measured points use the default exponent index and the display points the
                ' current one, as in LoadSetting.
                .Disp.Scale2PMeasLo = ClassMeasMemberSetting.ToAlarmLoValue(TextMeasLo.Text, .Disp.DefDgtExpIndex)
                .Disp.Scale2PMeasHi = ClassMeasMemberSetting.ToAlarmHiValue(TextMeasHi.Text, .Disp.DefDgtExpIndex)
                .Disp.Scale2PDispLo = ClassMeasMemberSetting.ToAlarmLoValue(TextDispLo.Text, .Disp.DgtExpIndex)
                .Disp.Scale2PDispHi = ClassMeasMemberSetting.ToAlarmHiValue(TextDispHi.Text, .Disp.DgtExpIndex)
                ' Called after all four points are assigned, so it works from the new values.
                .CalcScaleAB()
                .Disp.UnitWithoutExp = TextUnit.Text
            End If
        End With
    End Sub
#End Region

#Region "一覧表示と外部からの設定"
    Public Property Comment() As String
        Get
            Return TextComment.Text
        End Get
        Set(ByVal value As String)
            TextComment.Text = value
        End Set
    End Property

    Public WriteOnly Property SetCHCommentEnable() As Boolean
        Set(ByVal value As Boolean)
            ' Only the comment box's Enabled state changes; the comment text and the saved comment
            ' are untouched.
            TextComment.Enabled = value
        End Set
    End Property

    Public Sub SetListViewItem(ByVal Item As ListViewItem)
        ListItem = Item
    End Sub

    ''' <summary>Shows the member's saved values in its list row (comment, decimals, unit, scaling).</summary>
    Public Sub DispListViewItem()
        If ListItem Is Nothing Then Return
        With Member
            ' The scaling column follows the mode saved in Member, but the 2P end points come from
            ' the text boxes; the two match after SaveSetting.
            Dim Scale As String = ControlCHSetting_Res.Res_ScalingOFF
            If .Disp.ScaleMode = SCALE_MODE_AB Then
                Scale = "A=" & .Disp.ScaleA.ToString(Globalization.CultureInfo.InvariantCulture) & _
                        " B=" & .Disp.ScaleB.ToString(Globalization.CultureInfo.InvariantCulture)
            ElseIf .Disp.ScaleMode = SCALE_MODE_2P Then
                Scale = TextMeasLo.Text & ControlCHSetting_Res.Res_Tilde & TextMeasHi.Text & " -> " & _
                        TextDispLo.Text & ControlCHSetting_Res.Res_Tilde & TextDispHi.Text
            End If
            ' Logic members and members without scaling get an empty scaling column, whatever
            ' their mode.
            If .IsLogic OrElse Not .ScaleEnabled Then Scale = ""
            ' The row is rebuilt from scratch: the name goes in Text, then the comment, decimals,
            ' unit and scaling columns.
            ListItem.SubItems.Clear()
            ListItem.Text = .Name
            ' A DgtNum below zero shows as an empty decimals column, while 2 shows as "2".
            ListItem.SubItems.AddRange(New String() {.Comment, CStr(IIf(.Disp.DgtNum < 0, "", .Disp.DgtNum.ToString())), .Unit, Scale})
        End With
    End Sub

    ''' <summary>The owner changed the member's default unit or digits (e.g. a new range).</summary>
    Public Sub DefaultUnitChanged()
        ' The unit box follows the new default only while scaling is off, so a unit the user typed
        ' for scaling is kept.
        If R_RadioScaleOFF.Checked Then TextUnit.Text = Member.Disp.DefUnitWithoutExp
        ' Likewise, the decimal combo follows the default only while custom digits are off and the
        ' default has an entry.
        If Not RadioDigitON.Checked AndAlso Member.Disp.DefDgtNum >= 0 AndAlso Member.Disp.DefDgtNum < ComboDigit.Items.Count Then
            ComboDigit.SelectedIndex = Member.Disp.DefDgtNum
        End If
        ' The row shows Member's values, so it is refreshed to show the changed defaults.
        DispListViewItem()
    End Sub

    ''' <summary>2321: the sub members follow the display settings of the channel's head member.</summary>
    Public Sub SetDisableDispSettingFor2321(ByVal MainMemberName As String)
        ' The decimal group is disabled and the scaling group hidden, and the label names the head
        ' member whose settings apply.
        GroupDigit.Enabled = False
        GroupScale.Visible = False
        LabelDisable.Text = String.Format(ControlCHSetting_Res.Res_SetDisableDispSettingFor2321, MainMemberName)
        LabelDisable.Visible = True
    End Sub
#End Region

End Class
