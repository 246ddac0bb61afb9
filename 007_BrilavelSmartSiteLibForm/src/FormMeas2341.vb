Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember
Imports SmartSiteUtility.My.Resources

''' <summary>
''' 2341 (eight logic inputs) setting dialog: per-input use and active level, logic logger mode
''' and operating time. Turning operating time on adds four members per input (40 in all).
''' </summary>
Partial Public Class FormMeas2341

    Private MeasModule As Class2341
    Private Setting2341 As Module2341.ClassSetting2341
    ''' <summary>
    ''' Setting2341, Record and Member are handed to GetSetting in the constructor, edited by this
    ''' form, and passed back together to SetSetting on 117.
    ''' </summary>
    Private Record As H2300.ClassRecord
    ''' <summary>
    ''' The first CH_COUNT_2341 entries belong to the inputs, in the same order as Setting2341.CH.
    ''' When operating time is on, further entries follow, and OpeTime_Changed swaps in a new array
    ''' when the count changes.
    ''' </summary>
    Private Member As ClassMeasMemberSetting()

    ''' <summary>
    ''' Holds one row control per input, and input i uses Setting2341.CH(i) and Member(i).
    ''' </summary>
    Private Control2341(Module2341.CH_COUNT_2341 - 1) As Control2341CH

    Public Sub New(ByVal a_MeasModule As Class2341, ByVal a_InMapEditor As Boolean)
        AutoScaleModeSetting(Me)
        InitializeComponent()
        DefaultFontSetting(Me)
        ' Runs before Load, so the unit combo already has its items when Load sets SelectedIndex.
        InitResources()
        MeasModule = a_MeasModule
        InMapEditor = a_InMapEditor
        MeasModule.GetSetting(Record, Setting2341, Member)

        For i As Integer = 0 To Control2341.GetUpperBound(0)
            Control2341(i) = New Control2341CH
            ' Rows sit 28 pixels apart from y = 8, so input 3 is placed at 8 + 3 * 28 = 92.
            Control2341(i).Location = New Point(8, 8 + i * 28)
            TabMeasure.Controls.Add(Control2341(i))
        Next
        ' Adding these to TabMeasure moves them from their current parent onto the tab, below the
        ' input rows.
        TabMeasure.Controls.Add(CheckLogicLogger)
        TabMeasure.Controls.Add(GroupOpeTime)
    End Sub

    Private Sub InitResources()
        CheckLogicLogger.Text = FormMeas2341_Res.Res_LogicLogger
        GroupOpeTime.Text = FormMeas2341_Res.Res_OpeTime
        RadioOpeTimeOff.Text = FormMeas2341_Res.Res_OpeTimeOff
        RadioOpeTimeOn.Text = FormMeas2341_Res.Res_OpeTimeOn
        LabelOpeTimeUnit.Text = FormMeas2341_Res.Res_OpeTimeUnit
        ' Index + 1 is the EnumOpeTimeMode (OnUnitSec, OnUnitMin, OnUnitHour).
        ComboOpeTimeUnit.Items.AddRange(Class2341.OperatingTimeUnit)
    End Sub

    Private Sub FormMeas2341_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadCommonSetting fills the shared tabs from Member. OpeTime_Changed calls it again
        ' after swapping the array.
        LoadCommonSetting(MeasModule, Member, Record)
        CheckLogicLogger.Checked = Setting2341.LogicLogger
        Dim Mode As Module2341.EnumOpeTimeMode = CType(Setting2341.OperatingTimeMode, Module2341.EnumOpeTimeMode)
        ' Any mode above Off counts as on, whatever unit it carries.
        RadioOpeTimeOn.Checked = (Mode > Module2341.EnumOpeTimeMode.Off)
        RadioOpeTimeOff.Checked = Not RadioOpeTimeOn.Checked
        ' The index is mode minus 1, clamped at 0. A mode value of 2 selects index 1, and any
        ' value of 1 or less selects the first unit while the combo is disabled.
        ComboOpeTimeUnit.SelectedIndex = Math.Max(0, CInt(Mode) - 1)
        ' Operating time needs a newer module, and the member count cannot change while recording.
        GroupOpeTime.Enabled = MeasModule.IsEnabledVersionOperatingTime AndAlso Not MeasModule.IsRecording()
        For i As Integer = 0 To Control2341.GetUpperBound(0)
            ' Handlers are attached only after LoadSetting, so changes raised while loading do not
            ' reach CH_UsedChanged.
            Control2341(i).LoadSetting(i, Setting2341.CH(i), Member(i))
            ' While recording, an input's use cannot be toggled, in line with the disabled
            ' operating-time group.
            Control2341(i).UsedEnabled = Not MeasModule.IsRecording()
            AddHandler Control2341(i).UsedChanged, AddressOf CH_UsedChanged
        Next
        ' Attached after the initial Checked and SelectedIndex values are set, so loading cannot
        ' trigger a member rebuild. Checking Off also unchecks On, so this one event covers both
        ' radios.
        AddHandler RadioOpeTimeOn.CheckedChanged, AddressOf OpeTime_Changed
        AddHandler ComboOpeTimeUnit.SelectedIndexChanged, AddressOf OpeTime_Changed
        ComboOpeTimeUnit.Enabled = RadioOpeTimeOn.Checked
    End Sub

    Private Sub CH_UsedChanged(ByVal Index As Integer, ByVal Used As Boolean)
        ' Member's Enabled follows the row at once, so the other tabs see the change before
        ' saving.
        Member(Index).Enabled = Used
    End Sub

    Private ReadOnly Property OpeTimeMode() As Module2341.EnumOpeTimeMode
        Get
            If RadioOpeTimeOff.Checked Then Return Module2341.EnumOpeTimeMode.Off
            ' The unit index plus 1 gives the mode. With no unit selected this yields 0, which
            ' CheckSetting rejects before saving.
            Return CType(ComboOpeTimeUnit.SelectedIndex + 1, Module2341.EnumOpeTimeMode)
        End Get
    End Property

    ''' <summary>
    ''' A new mode rebuilds the member list (8 or 40 members); the channel tab and the alarm tabs
    ''' are reloaded for it, and the input settings made so far are kept.
    ''' </summary>
    Private Sub OpeTime_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        ComboOpeTimeUnit.Enabled = RadioOpeTimeOn.Checked
        ' Off needs one member per input, and any unit needs 40.
        Dim NewCount As Integer = CInt(IIf(OpeTimeMode = Module2341.EnumOpeTimeMode.Off, Module2341.CH_COUNT_2341, 40))
        ' A unit change alone (seconds to minutes) keeps the same array, and only the member
        ' settings below are reapplied.
        If NewCount <> Member.Length Then
            Dim m() As ClassMeasMemberSetting = MeasModule.CreateMeasMemberSetting(OpeTimeMode)
            For i As Integer = 0 To Module2341.CH_COUNT_2341 - 1
                ' Copying the per-input entries keeps edits made so far. The new array must have
                ' at least CH_COUNT_2341 entries.
                m(i) = Member(i)
            Next
            Member = m
            LoadCommonSetting(MeasModule, Member, Record)
        End If
        Class2341.SetOperatingTimeMemberSetting(Member, OpeTimeMode)
        ' Redraws only the operating-time members. When Member has just CH_COUNT_2341 entries, the
        ' loop does not run.
        For i As Integer = Module2341.CH_COUNT_2341 To Member.GetUpperBound(0)
            ReDrawDependentUponUnit(i)
        Next
    End Sub

    Protected Overrides Function CheckSetting() As Boolean
        ' The only failing case is On with no unit selected, where OpeTimeMode would give 0.
        If RadioOpeTimeOn.Checked AndAlso ComboOpeTimeUnit.SelectedIndex = -1 Then
            AppMsgBox(FormMeas2341_Res.Res_MsgSetUnit, MsgBoxStyle.Exclamation)
            Return False
        End If
        Return True
    End Function

    Protected Overrides Function SaveSetting() As Boolean
        Setting2341.Comment = TextComment.Text
        Setting2341.LogicLogger = CheckLogicLogger.Checked
        Setting2341.OperatingTimeMode = OpeTimeMode
        For i As Integer = 0 To Control2341.GetUpperBound(0)
            ' Rows write input use into Member first, because SetOperatingTimeMemberSetting reads
            ' it next.
            Control2341(i).SaveSetting(Setting2341.CH(i), Member(i))
        Next
        ' Operating-time members follow the use of their input.
        Class2341.SetOperatingTimeMemberSetting(Member, OpeTimeMode)
        ' Module ID is one-based, so combo index 0 is ID 1.
        MeasModule.SetSetting(Record, Setting2341, Member, ComModuleID.SelectedIndex + 1)
        Return True
    End Function

End Class
