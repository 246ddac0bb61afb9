' Edits one compensation level: an enable checkbox, a calculation-parameter combo and a nested
' ControlLevel2 editor. LoadSetting stores the channel's main member setting and the level's
' CompValue, then fills the controls. Changing the combo or the checkbox raises the handler, which
' shows or hides the editors and reloads ControlLevel2. Depending on the chosen parameter,
' ControlLevel2 gets either the member setting or a unit string. CheckSetting and SaveSetting
' defer to ControlLevel2 only while the level is enabled.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember
Imports Brilavel.SmartSite.MainObject.Module2321


Class Control2321CompValueLevel

    ''' <summary>
    ''' Parameter indices 0 through 5 give ControlLevel2 the member setting; higher indices give it
    ''' Nothing plus an explicit unit.
    ''' </summary>
    Private Const PARA_INDEX_DEPENDENT_MEMBER As Integer = 5

    Private MemberSetting As ClassMeasMemberSetting
    Private CompValue As Module2321.ClassSetting2321.ClassComp.ClassCompValue

    Sub New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)
        InitResources()
    End Sub

    Public Sub LoadSetting(ByVal MemberSettings() As ClassMeasMemberSetting, ByVal CHIndex As Integer, ByVal aCompValue As Module2321.ClassSetting2321.ClassComp.ClassCompValue, ByVal Index As Integer)
        ' Only the channel's main member is kept from the array; the other entries are not used
        ' here.
        MemberSetting = MemberSettings(Class2321.GetMainMemberIndex(CHIndex))

        CompValue = aCompValue

        ' Index is zero-based and the label is one-based: Index 2 shows "No.3".
        CheckUse.Text = "No." & (Index + 1).ToString
        CheckUse.Checked = CompValue.fUse

        ComboCalc.Items.Clear()
        ComboCalc.Items.AddRange(Class2321.GetStrArrayCompValueParameter)
        ' MemberSetting and CompValue are assigned before this line, so a SelectedIndexChanged
        ' raised here passes the handler's Nothing guard and loads ControlLevel2.
        ComboCalc.SelectedIndex = CompValue.Parameter

    End Sub

    Public Function CheckSetting() As Boolean
        If CheckUse.Checked = False Then
            Return True
        End If

        ' An unchecked level passes without validating ControlLevel2.
        Return ControlLevel2.CheckSetting
    End Function

    Public Sub SaveSetting(ByVal CompValue As Module2321.ClassSetting2321.ClassComp.ClassCompValue)
        With CompValue
            .fUse = CheckUse.Checked

            ' A disabled level keeps its previous Parameter and Level values unchanged.
            If .fUse = False Then
                Return
            End If

            .Parameter = ComboCalc.SelectedIndex
            ControlLevel2.SaveSetting(.Level)
        End With
    End Sub


    Private Sub ComboCalc_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboCalc.SelectedIndexChanged, CheckUse.CheckedChanged
        ' Before the first LoadSetting, MemberSetting is Nothing, so events raised during
        ' construction are ignored.
        If MemberSetting Is Nothing Then
            Return
        End If

        Dim Index As Integer = ComboCalc.SelectedIndex

        Dim fVisible As Boolean = CheckUse.Checked
        ComboCalc.Visible = fVisible
        ControlLevel2.Visible = fVisible
        LabelCalc.Visible = fVisible

        ' For example, index 3 loads ControlLevel2 with the member setting, while index 8 loads it
        ' with Nothing and sets the unit to the member's unit plus a per-second suffix.
        If Index <= PARA_INDEX_DEPENDENT_MEMBER Then
            ControlLevel2.LoadSetting(CompValue.Level, MemberSetting)
        Else

            ControlLevel2.LoadSetting(CompValue.Level, Nothing)

            Dim Unit2 As String = Nothing
            Select Case Index
                Case 6, 7
                    Unit2 = "s"
                Case 8
                    Unit2 = MemberSetting.Disp.UnitWithoutExp & My.Resources.Res_Control2321CompValue.Res_MulSec
                Case 9
                    ' Index 9 uses an empty unit; any index above 9 leaves Unit2 as Nothing.
                    Unit2 = String.Empty
            End Select

            ControlLevel2.SetUnit(Unit2)

        End If

    End Sub

    Private Sub InitResources()
        LabelCalc.Text = My.Resources.Res_Control2321CompValue.Res_Calc2
    End Sub

End Class
