Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.Module2306
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember
Imports SmartSiteUtility.My.Resources

''' <summary>
''' One 2306 channel on the measure tab: use, range, reference junction and burn-out detection.
''' Call LoadSetting before SaveSetting, because it sets CHIndex.
''' </summary>
Public Class Control2306MeasTab
    ''' <summary>
    ''' Raised whenever the use box's checked state changes, including when LoadSetting sets Used to
    ''' a different value. It carries the index stored by LoadSetting.
    ''' </summary>
    Public Event UsedChanged(ByVal Index As Integer, ByVal Used As Boolean)

    ''' <summary>Thermocouple ranges K, E, J, T, R are 0 to 4 (Module2306.RANGE_KIND).</summary>
    Private Const RANGE_TC_MAX As Integer = 4

    ''' <summary>
    ''' The index is zero-based; the group caption ends with the index plus one, so index 0 shows as
    ''' 1.
    ''' </summary>
    Private CHIndex As Integer

    Public Sub New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        ' InitResources fills controls created by InitializeComponent, so it must run after it.
        InitResources()
    End Sub

    Private Sub InitResources()
        ' Same order as Module2306.RANGE_KIND: the combo index is the stored range.
        ComboRange.Items.AddRange(New String() {"K", "E", "J", "T", "R", "Pt100", "JPt100", _
                                                Control2306MeasTab_Res.Res_RANGE_50mV, Control2306MeasTab_Res.Res_RANGE_500mV, _
                                                Control2306MeasTab_Res.Res_RANGE_5V, Control2306MeasTab_Res.Res_RANGE_50V, _
                                                Control2306MeasTab_Res.Res_RANGE_30mA})
        LabelRange.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Range
        CheckUse.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Use
        CheckPoint.Text = Control2306MeasTab_Res.Res_Point
        CheckCutoff.Text = Control2306MeasTab_Res.Res_Cutoff
    End Sub

    ''' <summary>計測ﾁｬﾝﾈﾙの使用設定</summary>
    Public Property Used() As Boolean
        Get
            Return CheckUse.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckUse.Checked = value
        End Set
    End Property

    ''' <summary>計測ﾁｬﾝﾈﾙの使用設定操作の有無</summary>
    Public Property UsedEnabled() As Boolean
        Get
            Return CheckUse.Enabled
        End Get
        Set(ByVal value As Boolean)
            CheckUse.Enabled = value
        End Set
    End Property

    Private Sub CheckUse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckUse.CheckedChanged
        SetEnabled()
        RaiseEvent UsedChanged(CHIndex, Used)
    End Sub

    Private Sub ComboRange_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboRange.SelectedIndexChanged
        ' Moving between a thermocouple range and any other range changes whether the reference
        ' junction and burn-out boxes can be used.
        SetEnabled()
    End Sub

    Private Sub SetEnabled()
        ComboRange.Enabled = Used
        LabelRange.Enabled = Used
        ' Reference junction and burn-out detection apply to thermocouples only.
        Dim TC As Boolean = Used AndAlso ComboRange.SelectedIndex <= RANGE_TC_MAX
        CheckPoint.Enabled = TC
        CheckCutoff.Enabled = TC
    End Sub

    Public Sub LoadSetting(ByVal a_CHIndex As Integer, ByVal Multi As ClassMulti, ByVal MeasMember As ClassMeasMemberSetting)
        CHIndex = a_CHIndex
        GroupBox1.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_CH & (CHIndex + 1).ToString()
        With Multi.CHSetting(CHIndex)
            ' A stored range outside the twelve combo entries leaves the previous selection, or
            ' none, in place.
            If .range >= 0 AndAlso .range < ComboRange.Items.Count Then ComboRange.SelectedIndex = .range
            ' Any nonzero stored flag loads as checked, and SaveSetting writes it back as 1.
            CheckPoint.Checked = (.standard_point_OUT <> 0)
            CheckCutoff.Checked = (.cutoff_detect_ON <> 0)
        End With
        ' Used is set after the range, so the CheckedChanged handler sees the loaded range.
        ' SetEnabled is still called because the setter raises no event when the value is
        ' unchanged.
        Used = MeasMember.Enabled
        SetEnabled()
    End Sub

    Public Sub SaveSetting(ByVal Multi As ClassMulti, ByVal MeasMember As ClassMeasMemberSetting)
        MeasMember.Enabled = Used
        With Multi.CHSetting(CHIndex)
            .ch_use = CInt(IIf(Used, 1, 0))
            ' With no entry selected, the stored range is kept as it was.
            If ComboRange.SelectedIndex <> -1 Then .range = ComboRange.SelectedIndex
            ' Both boxes are saved even while disabled, so a non-thermocouple range keeps whatever
            ' state they had.
            .standard_point_OUT = CInt(IIf(CheckPoint.Checked, 1, 0))
            .cutoff_detect_ON = CInt(IIf(CheckCutoff.Checked, 1, 0))
        End With
    End Sub

End Class
