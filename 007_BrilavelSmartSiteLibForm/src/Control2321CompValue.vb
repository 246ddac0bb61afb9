' Groups four compensation-level editors into one settings panel for a single channel. LoadSetting
' clones the member settings and gives each level editor the CompValue entry at its own position.
' LoadSetting also decides whether SaveSetting and CheckSetting do any work. That flag starts
' False, so until LoadSetting runs, saving writes nothing and checking always passes.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember


Class Control2321CompValue

    ''' <summary>
    ''' True only when the channel is used and compensation mode is on; otherwise SaveSetting is
    ''' skipped and CheckSetting returns True.
    ''' </summary>
    Private fNeedSave As Boolean

    Private ControlLevel() As Control2321CompValueLevel

    Sub New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)
        InitResources()

        ' Position i in this array edits Comp.CompValue(i) in LoadSetting and SaveSetting, so the
        ' order must match.
        ControlLevel = {Control2321CompLevel1, Control2321CompLevel2, Control2321CompLevel3, Control2321CompLevel4}
    End Sub

    Public Sub LoadSetting(ByVal MemberSetting() As ClassMeasMemberSetting, ByVal CHIndex As Integer, ByVal UseCH As Boolean, ByVal Comp As Module2321.ClassSetting2321.ClassComp, ByVal Meas As Module2321.ClassSetting2321.StructMeas)
        ' Each level receives these clones rather than the caller's array elements.
        Dim MainSetting(MemberSetting.GetUpperBound(0)) As ClassMeasMemberSetting
        For i As Integer = 0 To MemberSetting.GetUpperBound(0)
            MainSetting(i) = MemberSetting(i).Clone
        Next
        For i As Integer = 0 To ControlLevel.GetUpperBound(0)
            ControlLevel(i).LoadSetting(MainSetting, CHIndex, Comp.CompValue(i), i)
        Next

        ' For example, UseCH True with Meas.ModeComp False gives False, so edits made in the
        ' levels are never written back.
        fNeedSave = UseCH AndAlso Meas.ModeComp
    End Sub

    Public Sub SaveSetting(ByVal Comp As Module2321.ClassSetting2321.ClassComp)
        If fNeedSave Then
            For i As Integer = 0 To ControlLevel.GetUpperBound(0)
                ControlLevel(i).SaveSetting(Comp.CompValue(i))
            Next
        End If
    End Sub

    Public Function CheckSetting() As Boolean
        If fNeedSave = False Then
            Return True
        End If

        ' Stops at the first level that fails, so later levels are not checked.
        For i As Integer = 0 To ControlLevel.GetUpperBound(0)
            If ControlLevel(i).CheckSetting() = False Then
                Return False
            End If
        Next

        Return True
    End Function

    Private Sub InitResources()
        GroupValue.Text = My.Resources.Res_Control2321CompValue.Res_ValueSetting
    End Sub

End Class
