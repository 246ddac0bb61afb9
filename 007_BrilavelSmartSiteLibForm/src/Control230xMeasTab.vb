' Edits one measurement channel of a 230x-series module inside a user control. LoadSetting stores
' the channel index and a module type code, shows the channel's enabled flag and fills up to two
' combo boxes from the matching LowPower array slot. SaveSetting later writes the selections back
' to the same slot. The type code (0 to 4) picks both the layout and the arrays touched. Handlers
' are attached only at the end of LoadSetting, so filling the controls raises neither UsedChanged
' nor Range2305Changed.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.Module230x
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember


Friend Class Control230xMeasTab
    Public Event UsedChanged(ByVal Index As Integer, ByVal Used As Boolean)
    ''' <summary>
    ''' The value is Combo1's selected index, not a voltage; it is -1 when nothing is selected.
    ''' </summary>
    Public Event Range2305Changed(ByVal Index As Integer, ByVal value As Integer)
    Public Sub New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        ' Runs after InitializeComponent because it sets text on CheckUse, which that call
        ' creates.
        InitResources()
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

    Private Sub Use_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only the Enabled state follows the checkbox, so rows hidden by the module layout stay
        ' hidden when the channel is turned on.
        Dim cenabled As Boolean = Used
        Label1.Enabled = cenabled
        Label2.Enabled = cenabled
        Combo1.Enabled = cenabled
        Combo2.Enabled = cenabled
        RaiseEvent UsedChanged(CHIndex, Used)
    End Sub

    Private Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent Range2305Changed(CHIndex, Combo1.SelectedIndex)
    End Sub

    '*****************************************************************
    ' 測定設定情報の読込
    '*****************************************************************
    Private CHIndex As Integer
    ''' <summary>
    ''' Codes 0 to 4 stand for modules 2301 to 2305 in SelectModule. Any other value leaves the
    ''' designer layout and saves only the enabled flag.
    ''' </summary>
    Private ModuleType As Integer
    Public Sub LoadSetting(ByVal a_ModuleType As Integer, ByVal a_CHIndex As Integer, ByVal LowPower As ClassLowPower, ByVal MeasMember As ClassMeasMemberSetting)
        CHIndex = a_CHIndex
        ModuleType = a_ModuleType
        Used = MeasMember.Enabled
        ' Called directly because the CheckedChanged handler is not attached yet. This syncs the
        ' enabled state of the labels and combos to the loaded flag.
        Use_CheckedChanged(Nothing, Nothing)
        ' The title shows the channel one-based, so channel index 0 gets the resource text
        ' followed by 1.
        GroupBox1.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_CH & (CHIndex + 1).ToString()
        SelectModule(LowPower)
        ' Attached after SelectModule fills the combos, so setting the initial check state and
        ' selections raises no events.
        AddHandler CheckUse.CheckedChanged, AddressOf Use_CheckedChanged
        ' Only type 4 (module 2305) reports combo changes; the other types report just the use
        ' checkbox.
        If (ModuleType = 4) Then
            AddHandler Combo1.SelectedIndexChanged, AddressOf Combo_SelectedIndexChanged
        End If
    End Sub

    '*****************************************************************
    ' 設定内容の妥当性があるかをチェックする
    '*****************************************************************
    Public Function CheckSetting() As Boolean
        Return True
    End Function

    '*****************************************************************
    ' 測定設定情報の保存
    '*****************************************************************
    Public Sub SaveSetting(ByVal LowPower As ClassLowPower, ByVal MeasMember As ClassMeasMemberSetting)
        MeasMember.Enabled = Used
        With LowPower
            ' Each type writes back to the same array it was loaded from in SelectModule. Type 0
            ' stores only MeasMember.Enabled.
            If (ModuleType = 1) Then
                .pt_type(CHIndex) = Combo1.SelectedIndex
            ElseIf (ModuleType = 2) Then
                .tc_type(CHIndex) = Combo1.SelectedIndex
            ElseIf (ModuleType = 3) Then
                .m_filter(CHIndex) = Combo1.SelectedIndex
                ' Type 3 is the only type that stores a second value, taken from Combo2.
                .threshold(CHIndex) = Combo2.SelectedIndex
            ElseIf (ModuleType = 4) Then
                .m_range(CHIndex) = Combo1.SelectedIndex
            End If
        End With
    End Sub

    Private Sub SelectModule(ByVal LowPower As ClassLowPower)
        If (ModuleType = 0) Then
            Module2301(LowPower)
        ElseIf (ModuleType = 1) Then
            Module2302(LowPower)
        ElseIf (ModuleType = 2) Then
            Module2303(LowPower)
        ElseIf (ModuleType = 3) Then
            Module2304(LowPower)
        ElseIf (ModuleType = 4) Then
            Module2305(LowPower)
        End If
    End Sub

    Private Sub Module2301(ByVal LowPower As ClassLowPower)
        ' Module 2301 has no per-channel options, so both option rows are hidden.
        Label1.Visible = False
        Combo1.Visible = False
        Label2.Visible = False
        Combo2.Visible = False
    End Sub

    Private Sub Module2302(ByVal LowPower As ClassLowPower)
        Label1.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_MEAS_PT
        ' Passes the item list, the combo and this channel's stored index. The stored number is a
        ' position in the Item2302 list.
        FormTool.ComItemSet(Item2302, Combo1, LowPower.pt_type(CHIndex))
        Label2.Visible = False
        Combo2.Visible = False
    End Sub

    Private Sub Module2303(ByVal LowPower As ClassLowPower)
        Label1.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_MEAS_TC
        FormTool.ComItemSet(Item2303, Combo1, LowPower.tc_type(CHIndex))
        Label2.Visible = False
        Combo2.Visible = False
    End Sub

    Private Sub Module2304(ByVal LowPower As ClassLowPower)
        Label1.Text = My.Resources.Control230xMeasTab_Res.Res_Filter
        FormTool.ComItemSet(Item2304, Combo1, LowPower.m_filter(CHIndex))
        Label2.Text = My.Resources.Control230xMeasTab_Res.Res_InputTerminal
        ' Only the 2304 layout keeps the second row visible and shows the Lo/Hi choice.
        FormTool.ComItemSet(Item2304_2, Combo2, LowPower.threshold(CHIndex))
    End Sub
    ''' <summary>
    ''' Built once when the class is first used. The other item lists are functions that build a new
    ''' array on each call.
    ''' </summary>
    Private Shared Item2304_2 As String() = New String() {My.Resources.Control230xMeasTab_Res.Res_Lo, My.Resources.Control230xMeasTab_Res.Res_Hi}

    Private Sub Module2305(ByVal LowPower As ClassLowPower)
        Label1.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Range
        FormTool.ComItemSet(Item2305, Combo1, LowPower.m_range(CHIndex))
        Label2.Visible = False
        Combo2.Visible = False
    End Sub

    Private Function Item2302() As String()
        ' Index 0 is the first entry and index 1 the second; these positions are the values kept
        ' in pt_type.
        Return New String() {Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_RANGE_Pt100, Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_RANGE_JPt100}
    End Function

    Private Function Item2303() As String()
        ' Five entries, so tc_type holds 0 to 4 in this order.
        Return New String() {Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_RANGE_K, _
                             Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_RANGE_E, _
                             Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_RANGE_J, _
                             Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_RANGE_T, _
                             Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_RANGE_R}

    End Function

    Private Function Item2304() As String()
        ' OFF is index 0 and ON is index 1, as stored in m_filter.
        Return New String() {My.Resources.Control230xMeasTab_Res.Res_OFF, My.Resources.Control230xMeasTab_Res.Res_ON}
    End Function

    Private Function Item2305() As String()
        ' Five entries, so m_range and the Range2305Changed value run from 0 (first entry) to 4
        ' (last).
        Return New String() {My.Resources.Control230xMeasTab_Res.Res_A, My.Resources.Control230xMeasTab_Res.Res_50mV, _
                             My.Resources.Control230xMeasTab_Res.Res_500mV, My.Resources.Control230xMeasTab_Res.Res_5V, My.Resources.Control230xMeasTab_Res.Res_50V}

    End Function


    '*****************************************************************
    ' 項目名称を設定する
    '*****************************************************************
    Private Sub InitResources()
        CheckUse.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Use
    End Sub

End Class
