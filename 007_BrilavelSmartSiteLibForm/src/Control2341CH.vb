Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember

''' <summary>
''' One 2341 logic input on the measure tab: use and active level (high or low).
''' Call LoadSetting before SaveSetting, because it sets CHIndex.
''' </summary>
Public Class Control2341CH
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Raised on every change of the use box, with the index stored by LoadSetting.
    ''' </summary>
    Public Event UsedChanged(ByVal Index As Integer, ByVal Used As Boolean)

    ''' <summary>
    ''' WithEvents is required for the Handles clause on CheckUse_CheckedChanged.
    ''' </summary>
    Private WithEvents CheckUse As New CheckBox
    ''' <summary>
    ''' Both radios have this control as their parent, so checking one clears the other.
    ''' </summary>
    Private RadioActiveHi As New RadioButton
    Private RadioActiveLo As New RadioButton
    Private CHIndex As Integer

    Public Sub New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        ' Layout is suspended while the three controls are placed and added, then resumed without
        ' an immediate layout pass.
        Me.SuspendLayout()
        CheckUse.AutoSize = True
        CheckUse.Location = New Point(4, 4)
        RadioActiveHi.AutoSize = True
        RadioActiveHi.Location = New Point(90, 4)
        RadioActiveHi.Text = My.Resources.Control2341CH_Res.Res_ActiveHi
        RadioActiveLo.AutoSize = True
        RadioActiveLo.Location = New Point(220, 4)
        RadioActiveLo.Text = My.Resources.Control2341CH_Res.Res_ActiveLo
        Me.Controls.AddRange(New Control() {CheckUse, RadioActiveHi, RadioActiveLo})
        ' One row holds the use box at x = 4, the high radio at x = 90 and the low radio at x =
        ' 220.
        Me.Size = New Size(360, 24)
        Me.ResumeLayout(False)
        ModuleFormTool.DefaultFontSetting(Me)
    End Sub

    Public Property Used() As Boolean
        Get
            Return CheckUse.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckUse.Checked = value
        End Set
    End Property

    Public Property UsedEnabled() As Boolean
        Get
            Return CheckUse.Enabled
        End Get
        Set(ByVal value As Boolean)
            CheckUse.Enabled = value
        End Set
    End Property

    Private Sub CheckUse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckUse.CheckedChanged
        RadioActiveHi.Enabled = Used
        RadioActiveLo.Enabled = Used
        RaiseEvent UsedChanged(CHIndex, Used)
    End Sub

    Public Sub LoadSetting(ByVal a_CHIndex As Integer, ByVal CH As Module2341.ClassSetting2341.StructCHSetting, ByVal MeasMember As ClassMeasMemberSetting)
        CHIndex = a_CHIndex
        CheckUse.Text = My.Resources.Control2341CH_Res.Res_Logic1 & (CHIndex + 1).ToString()
        ' A single Boolean decides the level, so exactly one radio is checked after loading.
        RadioActiveHi.Checked = CH.LogicActiveHi
        RadioActiveLo.Checked = Not CH.LogicActiveHi
        Used = MeasMember.Enabled
        ' Called directly because the Used setter raises no CheckedChanged when the value does not
        ' change, which would leave the radios' Enabled state stale. The call also raises
        ' UsedChanged once more.
        CheckUse_CheckedChanged(Nothing, Nothing)
    End Sub

    Public Sub SaveSetting(ByRef CH As Module2341.ClassSetting2341.StructCHSetting, ByVal MeasMember As ClassMeasMemberSetting)
        MeasMember.Enabled = Used
        ' Only the high radio is read, and a checked low radio is stored as False. The level is
        ' saved even while the input is unused.
        CH.LogicActiveHi = RadioActiveHi.Checked
    End Sub

End Class
