' A user control that holds two groups of check boxes, one for modes (Inst, Ave, Max, Min) and one
' for members (U, I, P, Q, PF, Freq, Wh), and copies their states to and from a StructSave. The
' constructor sets text from resources, then groups the boxes into arrays and attaches change
' handlers. LoadSetting and SaveSetting map each box to the struct field of the same name. The
' handlers re-check a default box whenever a group is left with nothing checked.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.Module2332.ClassPowerXch

Public Class Control2332Record
    Private CheckMode() As CheckBox
    Private CheckMember() As CheckBox

    Public Sub New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        ' この呼び出しはデザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ModuleFormTool.DefaultFontSetting(Me)
        InitResources()
        ' The arrays must exist before the AddHandler loops and the handlers, which scan them to
        ' test whether any box in the group is still checked.
        CheckMode = New CheckBox() {CheckInst, CheckAve, CheckMax, CheckMin}
        CheckMember = New CheckBox() {CheckU, CheckI, CheckP, CheckQ, CheckPF, CheckFreq, CheckWh}
        Dim Index As Integer
        For Index = 0 To CheckMode.GetUpperBound(0)
            AddHandler CheckMode(Index).CheckedChanged, AddressOf CheckMode_CheckedChanged
        Next
        For Index = 0 To CheckMember.GetUpperBound(0)
            AddHandler CheckMember(Index).CheckedChanged, AddressOf CheckMember_CheckedChanged
        Next
    End Sub

    ''' <summary>
    ''' The handlers are already attached, so each assignment can fire them, and a struct with every
    ''' flag of one group False can end with CheckInst or CheckI checked.
    ''' </summary>
    Public Sub LoadSetting(ByVal s As StructSave)
        CheckInst.Checked = s.Inst
        CheckAve.Checked = s.Ave
        CheckMax.Checked = s.Max
        CheckMin.Checked = s.Min
        CheckU.Checked = s.U
        CheckI.Checked = s.I
        CheckP.Checked = s.P
        CheckQ.Checked = s.Q
        CheckPF.Checked = s.PF
        CheckFreq.Checked = s.Freq
        CheckWh.Checked = s.Wh
    End Sub

    ''' <summary>
    ''' Always returns True, so no state of this control is rejected.
    ''' </summary>
    Public Function CheckSetting() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' ByRef lets the caller's structure value receive the updated fields.
    ''' </summary>
    Public Sub SaveSetting(ByRef s As StructSave)
        s.Inst = CheckInst.Checked
        s.Ave = CheckAve.Checked
        s.Max = CheckMax.Checked
        s.Min = CheckMin.Checked
        s.U = CheckU.Checked
        s.I = CheckI.Checked
        s.P = CheckP.Checked
        s.Q = CheckQ.Checked
        s.PF = CheckPF.Checked
        s.Freq = CheckFreq.Checked
        s.Wh = CheckWh.Checked
    End Sub

    ''' <summary>
    ''' Unchecking the only checked member, say CheckP, finds no checked box and checks CheckI. That
    ''' assignment raises this event again, which now exits at CheckI.
    ''' </summary>
    Private Sub CheckMember_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Index As Integer
        For Index = 0 To CheckMember.GetUpperBound(0)
            If CheckMember(Index).Checked Then
                Exit Sub
            End If
        Next
        CheckI.Checked = True
    End Sub

    ''' <summary>
    ''' Works the same way as the member handler, with CheckInst as the fallback box.
    ''' </summary>
    Private Sub CheckMode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Index As Integer
        For Index = 0 To CheckMode.GetUpperBound(0)
            If CheckMode(Index).Checked Then
                Exit Sub
            End If
        Next
        CheckInst.Checked = True
    End Sub

    Private Sub InitResources()
        GroupMode.Text = My.Resources.Control2332Record_Res.Res_Mode
        GroupMember.Text = My.Resources.Control2332Record_Res.Res_Member
        ' Member labels come from the shared common resources, while the group and mode labels
        ' come from this control's own resources.
        CheckWh.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Wh
        CheckFreq.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_FREQ
        CheckPF.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_PF
        CheckQ.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Q
        CheckP.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_P
        CheckI.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_I
        CheckU.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_U
        CheckMin.Text = My.Resources.Control2332Record_Res.Res_MinValue
        CheckMax.Text = My.Resources.Control2332Record_Res.Res_MaxValue
        CheckAve.Text = My.Resources.Control2332Record_Res.Res_Ave
        CheckInst.Text = My.Resources.Control2332Record_Res.Res_Inst
    End Sub
End Class
