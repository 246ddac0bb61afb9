' Per-channel settings panel. LoadSetting fills the controls from a measurement member and a
' logic-level flag, CheckSetting validates them, and SaveSetting writes them back. Ticking or
' unticking the use checkbox shows or hides the comment and logic controls, then raises
' ChEnabledChanged for the host. SaveSetting does not validate by itself.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibForm.My.Resources
Imports Res_Common = Brilavel.SmartSite.MainObject.My.Resources.Res_Common
Public Class ControlIoCH

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ModuleFormTool.DefaultFontSetting(Me)
        InitResources()
    End Sub

    Event ChEnabledChanged(sender As ControlIoCH, ChEnabled As Boolean)

    Public Sub LoadSetting(ByVal LogicActiveHi As Boolean, ByVal Member As ModuleMeasMember.ClassMeasMemberSetting, ByVal IsRecording As Boolean, Optional ByVal CHNo As Integer = 0)


        ' The default CHNo of 0 shows the generic resource title; CHNo 3 shows "CH3".
        If CHNo = 0 Then
            GroupCH.Text = Control2341CH_Res.Res_CHSetting
        Else
            GroupCH.Text = "CH" & CHNo.ToString
        End If
        TextComment.Text = Member.Comment
        ' The handler runs only when this changes the checked value, so visibility and the event
        ' follow it.
        CheckUse.Checked = Member.Enabled

        RadioActiveLo.Checked = Not (LogicActiveHi)
        RadioActiveHi.Checked = LogicActiveHi

        ' While recording, the channel's enabled state is locked, but the comment and logic stay
        ' editable.
        CheckUse.Enabled = Not IsRecording

    End Sub


    Public Function CheckSetting() As Boolean

        ' A disabled channel passes without its comment being checked.
        If CheckUse.Checked = False Then
            Return True
        Else
            Return ModuleString.CheckCommentString(TextComment, True)
        End If

    End Function

    Public Sub SaveSetting(ByRef LogicActiveHi As Boolean, ByVal Member As ModuleMeasMember.ClassMeasMemberSetting)

        Member.Enabled = CheckUse.Checked
        ' For a disabled channel, Comment and the caller's ByRef LogicActiveHi keep their old
        ' values.
        If Member.Enabled Then
            Member.Comment = TextComment.Text
            LogicActiveHi = RadioActiveHi.Checked
        End If

    End Sub

    Private Sub CheckUse_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckUse.CheckedChanged
        LabelComment.Visible = CheckUse.Checked
        LabelLogic.Visible = CheckUse.Checked
        TextComment.Visible = CheckUse.Checked
        RadioActiveLo.Visible = CheckUse.Checked
        RadioActiveHi.Visible = CheckUse.Checked
        RaiseEvent ChEnabledChanged(Me, CheckUse.Checked)
    End Sub

    Property Comment() As String
        Get
            Return TextComment.Text
        End Get
        Set(ByVal value As String)
            TextComment.Text = value
        End Set
    End Property

    ReadOnly Property ChEnabled As Boolean
        Get
            Return CheckUse.Checked
        End Get
    End Property

    Private Sub InitResources()
        LabelLogic.Text = Control2341CH_Res.Res_Logic1
        LabelComment.Text = Control2341CH_Res.Res_Comment
        RadioActiveHi.Text = Control2341CH_Res.Res_ActiveHi
        RadioActiveLo.Text = Control2341CH_Res.Res_ActiveLo
        CheckUse.Text = Res_Common.Res_Use
    End Sub

End Class
