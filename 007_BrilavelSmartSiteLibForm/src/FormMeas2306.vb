' Provides the settings dialog for a Class2306 measurement module. The constructor pulls the
' record, multi and per-member settings from the module, and Load fills the measurement and
' channel tabs from them. Edits flow back into those shared objects: the use switches write
' straight into the member settings, and the other tab values are written when a tab is left or
' when SaveSetting runs. SaveSetting then hands everything back to the module through SetSetting.
' CheckSetting rejects filter and recording-interval combinations that the module does not allow,
' either on confirm or when the user leaves the record tab.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember
Imports Brilavel.SmartSite.MainObject.Module2306

Partial Public Class FormMeas2306
    Inherits FormBaseMeas2

#Region "変数"
    ''' <summary>
    ''' Module being edited; it supplies the settings in the constructor and receives them again in
    ''' SaveSetting.
    ''' </summary>
    Private MeasModule As Class2306                                 '計測モジュール
    Private Multi As ClassMulti                                     'マルチ設定
    Private Record As H2300.ClassRecord                             '記録設定
    Private MeasMemberSetting() As ClassMeasMemberSetting           '計測メンバー設定
    ''' <summary>
    ''' Stays True until Load finishes, so that setting the filter combo from saved settings does
    ''' not overwrite each member's alarm filter width.
    ''' </summary>
    Private InitLoadFlag As Boolean = True
    ''' <summary>
    ''' Values match the item order that InitResources adds to Combo_Filter, so SelectedIndex can be
    ''' compared directly with these members.
    ''' </summary>
    Private Enum FILTER_KIND
        FILTER_OFF
        FILTER_60Hz
        FILTER_50Hz
        FILTER_10Hz
    End Enum
    ' 2010/10/05 Design edit
    Private AlarmFilterWidth() As Integer = {1, 2, 2, 10}

    ''' <summary>
    ''' Hint text for each filter, also indexed by FILTER_KIND, with two resource lines joined by CR
    ''' LF.
    ''' </summary>
    Private FilterComment() As String = { _
                                    My.Resources.FormMeas2306_Res.Res_FilterComment1 + Chr(13) + Chr(10) + _
                                    My.Resources.FormMeas2306_Res.Res_FilterComment2, _
                                    My.Resources.FormMeas2306_Res.Res_FilterComment3 + Chr(13) + Chr(10) + _
                                    My.Resources.FormMeas2306_Res.Res_FilterComment4, _
                                    My.Resources.FormMeas2306_Res.Res_FilterComment5 + Chr(13) + Chr(10) + _
                                    My.Resources.FormMeas2306_Res.Res_FilterComment6, _
                                    My.Resources.FormMeas2306_Res.Res_FilterComment7 + Chr(13) + Chr(10) + _
                                    My.Resources.FormMeas2306_Res.Res_FilterComment8}

    ' 2010/09/24 Add ZeroSuppress
    Private CheckZero() As CheckBox

#End Region


#Region "初期処理"
    ''' <summary>
    ''' Resources are loaded before GetSetting, so the filter combo already holds its four items
    ''' when Load selects one of them.
    ''' </summary>
    Public Sub New(ByVal a_MeasModule As Class2306, ByVal a_InMapEditor As Boolean)
        'VB6移行----------start
        ModuleFormTool.AutoScaleModeSetting(Me)
        'VB6移行----------end
        InitializeComponent()
        'VB6移行----------start
        ModuleFormTool.DefaultFontSetting(Me)
        'VB6移行----------end
        InitResources()

        MeasModule = a_MeasModule
        MeasModule.GetSetting(Record, Multi, MeasMemberSetting)
        ' 2010/06/08
        InMapEditor = a_InMapEditor
    End Sub
    ''' <summary>
    ''' Both tabs must be loaded before the Deselecting handler is added and before InitLoadFlag is
    ''' cleared, because loading changes the filter combo.
    ''' </summary>
    Private Sub FormMeas2306_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadCommonSetting(MeasModule, MeasMemberSetting, Record)

        '計測タブの初期化
        TabMeasure.Controls.Add(Panel1)
        Panel1.Location = New Point(0, 0)
        ' 2010/10/18 パネルの位置調整
        ' 2010/10/05 Design edit
        LabelIntAlarm3.Visible = False
        ' The alarm output controls stay hidden on this form.
        ComboAlarmOut.Visible = False
        LoadSettingMeasTab()
        '現在のチャネルタブの初期化
        LoadSettingCHTab()

        AddHandler TabSet.Deselecting, AddressOf TabSet_Deselecting

        InitLoadFlag = False

    End Sub
#End Region

#Region "他のComboBoxへの連携"
    ''' <summary>
    ''' Handles UsedChanged from the measurement tab controls and writes the change into the member
    ''' setting at once, so the record tab check sees the current enabled state before anything is
    ''' saved.
    ''' </summary>
    Private Sub CHMeas_EnabledChanged(Index As Integer, Enabled As Boolean)
        MeasMemberSetting(Index).Enabled = Enabled
    End Sub

    ' 2010/10/05 Design edit
    Private Sub Combo_Filter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo_Filter.SelectedIndexChanged
        Dim selindex As Integer = CType(sender, ComboBox).SelectedIndex

        '20100413
        Lab_FilterMsg.Text = FilterComment(selindex)

        ' Only a user's change spreads the width to every member. For example, choosing the 10Hz
        ' item (index 3) sets each IntAlarm.FilterWidth to 10.
        If InitLoadFlag = False Then
            For Each MMS In MeasMemberSetting
                MMS.IntAlarm.FilterWidth = AlarmFilterWidth(selindex)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Zero suppression is only offered while scaling is on. Turning scaling off disables the
    ''' channel's checkbox and also clears it, so the cleared state is what SaveSettingCHTab stores.
    ''' </summary>
    Private Sub RadioScaling_CheckedChanged(ByVal sender As System.Object, ByVal c As ControlCHSetting)
        Dim index As Integer = Array.IndexOf(CHSet, c)
        CheckZero(index).Enabled = CHSet(index).R_RadioScaleOFF.Checked = False
        If CHSet(index).R_RadioScaleOFF.Checked = True Then
            CheckZero(index).Checked = False
        End If
    End Sub
#End Region


#Region "決定時の確認処理"
    ''' <summary>全ての設定の正当性を確認する</summary>
    Protected Overrides Function CheckSetting() As Boolean
        ' The channel tab is not checked here because CheckSettingCHTab has no rule to enforce.
        If CheckSettingMeasTab() = False Then Return False
        If CheckSettingRecordTab() = False Then Return False
        Return True

    End Function

    ''' <summary>全ての設定をテンポラリに保存する</summary>
    Protected Overrides Function SaveSetting() As Boolean
        If SaveSettingMeasTab() = False Then Return False
        If SaveSettingCHTab() = False Then Return False

        Multi.Comment = TextComment.Text
        ' The filter is saved as the combo index, which is the same number LoadSettingMeasTab
        ' later selects again.
        Multi.filter = Combo_Filter.SelectedIndex

        ' The module ID is the combo index plus one, so the first entry saves as ID 1.
        MeasModule.SetSetting(Record, Multi, MeasMemberSetting, ComModuleID.SelectedIndex + 1)

        Return True
    End Function
#End Region

#Region "[計測]タブの表示と設定保存"
    ''' <summary>
    ''' Loading indexes the eight controls by MeasMemberSetting, and saving indexes
    ''' MeasMemberSetting by the eight controls, so both assume eight members.
    ''' </summary>
    Private Sub LoadSettingMeasTab()
        Dim control2306MeasTab() As Control2306MeasTab = _
            {Control2306MeasTab1, Control2306MeasTab2, Control2306MeasTab3, Control2306MeasTab4, _
             Control2306MeasTab5, Control2306MeasTab6, Control2306MeasTab7, Control2306MeasTab8}

        ' 2010/10/05 Design edit
        Combo_Filter.SelectedIndex = Multi.filter

        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            Dim c2306MeasTab As Control2306MeasTab = control2306MeasTab(i)
            c2306MeasTab.LoadSetting(i, Multi, MeasMemberSetting(i))
            ' While the module is recording, the use switches are locked, so channels cannot be
            ' turned on or off during a recording.
            c2306MeasTab.UsedEnabled = Not CType(MeasModule, ClassMeasModule).IsRecording()
            AddHandler c2306MeasTab.UsedChanged, AddressOf CHMeas_EnabledChanged

        Next i
    End Sub

    Private Function CheckSettingMeasTab() As Boolean
        Return True
    End Function

    Private Function SaveSettingMeasTab() As Boolean
        Dim control2306MeasTab() As Control2306MeasTab = _
            {Control2306MeasTab1, Control2306MeasTab2, Control2306MeasTab3, Control2306MeasTab4, _
             Control2306MeasTab5, Control2306MeasTab6, Control2306MeasTab7, Control2306MeasTab8}

        For i As Integer = 0 To control2306MeasTab.GetUpperBound(0)
            control2306MeasTab(i).SaveSetting(Multi, MeasMemberSetting(i))
        Next
        ' The display defaults are refreshed only after all eight controls have written their
        ' values, and then the unit-dependent parts of each channel are redrawn.
        MeasModule.SetDefaultDispSetting(Multi, MeasMemberSetting)
        For i = 0 To MeasMemberSetting.GetUpperBound(0)
            ReDrawDependentUponUnit(i)
        Next

        Return True

    End Function
#End Region


#Region "[現在のチャネル]タブの表示と設定保存"
    Private Sub LoadSettingCHTab()
        ' One zero-suppress checkbox is created for each member at runtime and kept in CheckZero
        ' so that the scaling handler and SaveSettingCHTab can reach it by channel index.
        ReDim CheckZero(MeasMemberSetting.GetUpperBound(0))

        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            Dim c2306CHTab As ControlCHSetting = CHSet(i)


            ' 2010/09/24 Start
            CheckZero(i) = New CheckBox
            ' The checkbox goes into the channel's scale group, 50 pixels to the right of
            ' R_RadioAB and on the same row.
            c2306CHTab.GroupScale.Controls.Add(CheckZero(i))
            CheckZero(i).AutoSize = True
            CheckZero(i).Text = My.Resources.FormMeas2306_Res.Res_ZeroSuppress
            ' 位置調整
            CheckZero(i).Location = New Point(c2306CHTab.R_RadioAB.Location.X + c2306CHTab.R_RadioAB.Width + 50, c2306CHTab.R_RadioAB.Location.Y)
            ' 値設定
            CheckZero(i).Checked = (Multi.CHSetting(i).zero_suppress <> 0)
            ' 有効切替
            CheckZero(i).Enabled = (c2306CHTab.R_RadioScaleOFF.Checked = False)
            '表示切替
            CheckZero(i).Visible = MeasModule.ZeroSuppressEnabled
            ' The checkbox is hidden when the module does not support zero suppression, but its
            ' value is still loaded and saved.
            AddHandler c2306CHTab.RadioScaling_Changed, AddressOf RadioScaling_CheckedChanged
            ' 2010/09/24 End

            c2306CHTab = Nothing
        Next i
    End Sub

    Private Function CheckSettingCHTab() As Boolean
        Return True
    End Function
    Private Function SaveSettingCHTab() As Boolean
        ' 2010/09/24 Start
        For i As Integer = 0 To Multi.CHSetting.GetUpperBound(0)

            ' The loop runs over Multi.CHSetting but reads CheckZero, which is sized from
            ' MeasMemberSetting, so the two arrays need matching lengths.
            Multi.CHSetting(i).zero_suppress = H2300.To2300Bool(CheckZero(i).Checked)
        Next i
        ' 2010/09/24 End
        Return True
    End Function

#End Region

#Region "[記録]タブの表示と設定保存"
    ''' <summary>
    ''' Checks the filter against the interval index. FILTER_OFF never fails. The allowed interval
    ''' indices depend on Rec1secEnabled, and the two cases use a different fourth line in the error
    ''' message.
    ''' </summary>
    Private Function CheckSettingRecordTab() As Boolean

        With ComInterval
            If MeasModule.Rec1secEnabled Then
                Select Case Combo_Filter.SelectedIndex
                    Case FILTER_KIND.FILTER_60Hz, FILTER_KIND.FILTER_50Hz
                        If .SelectedIndex = 2 Or .SelectedIndex = 4 Then
                            Call MsgBox(String.Format(My.Resources.FormMeas2306_Res.Res_SettingRecordError1, _
                                        CType(Combo_Filter.SelectedItem, String), _
                                        CType(ComInterval.SelectedItem, String)) & vbCrLf & _
                                        My.Resources.FormMeas2306_Res.Res_SettingRecordError2 & vbCrLf & vbCrLf & _
                                        My.Resources.FormMeas2306_Res.Res_SettingRecordError3 & vbCrLf & _
                                        My.Resources.FormMeas2306_Res.Res_SettingRecordError6 & vbCrLf & _
                                        My.Resources.FormMeas2306_Res.Res_SettingRecordError5, MsgBoxStyle.Exclamation)
                            Return False
                        ' With 1-second recording allowed and a 60Hz or 50Hz filter, interval
                        ' index 0 passes straight through only if members 0 to 3 are the only ones
                        ' in use. For example, if the member at index 4 is enabled, the user must
                        ' confirm with OK, and Cancel blocks the save.
                        ElseIf .SelectedIndex = 0 Then
                            Dim on_flag As Boolean = False
                            For i As Integer = 4 To MeasMemberSetting.GetUpperBound(0)
                                If MeasMemberSetting(i).Enabled = True Then
                                    on_flag = True
                                    Exit For
                                End If
                            Next
                            If on_flag = True Then
                                ' 2010/11/22
                                If MsgBox(String.Format(My.Resources.FormMeas2306_Res.Res_Note, CType(Combo_Filter.SelectedItem, String), CType(ComInterval.SelectedItem, String)), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) = MsgBoxResult.Ok Then
                                    Return True
                                Else
                                    Return False
                                End If
                            End If
                        End If
                    Case FILTER_KIND.FILTER_10Hz
                        If .SelectedIndex = 0 Or .SelectedIndex = 1 Or .SelectedIndex = 2 Or .SelectedIndex = 4 Then
                            Call MsgBox(String.Format(My.Resources.FormMeas2306_Res.Res_SettingRecordError1, _
                                        CType(Combo_Filter.SelectedItem, String), _
                                        CType(ComInterval.SelectedItem, String)) & vbCrLf & _
                                        My.Resources.FormMeas2306_Res.Res_SettingRecordError2 & vbCrLf & vbCrLf & _
                                        My.Resources.FormMeas2306_Res.Res_SettingRecordError3 & vbCrLf & _
                                        My.Resources.FormMeas2306_Res.Res_SettingRecordError6 & vbCrLf & _
                                        My.Resources.FormMeas2306_Res.Res_SettingRecordError5, MsgBoxStyle.Exclamation)
                            Return False
                        End If
                End Select
            Else
                Select Case Combo_Filter.SelectedIndex
                    Case FILTER_KIND.FILTER_60Hz, FILTER_KIND.FILTER_50Hz
                        ' Without 1-second recording, the 60Hz and 50Hz filters also reject
                        ' interval index 0, so only indices 1 and 3 pass.
                        If .SelectedIndex = 0 Or .SelectedIndex = 2 Or .SelectedIndex = 4 Then
                            Call MsgBox(String.Format(My.Resources.FormMeas2306_Res.Res_SettingRecordError1, _
                                        CType(Combo_Filter.SelectedItem, String), _
                                        CType(ComInterval.SelectedItem, String)) & vbCrLf & _
                                        My.Resources.FormMeas2306_Res.Res_SettingRecordError2 & vbCrLf & vbCrLf & _
                                        My.Resources.FormMeas2306_Res.Res_SettingRecordError3 & vbCrLf & _
                                        My.Resources.FormMeas2306_Res.Res_SettingRecordError4 & vbCrLf & _
                                        My.Resources.FormMeas2306_Res.Res_SettingRecordError5, MsgBoxStyle.Exclamation)
                            Return False
                        End If
                    Case FILTER_KIND.FILTER_10Hz
                        If .SelectedIndex = 0 Or .SelectedIndex = 1 Or .SelectedIndex = 2 Or .SelectedIndex = 4 Then
                            Call MsgBox(String.Format(My.Resources.FormMeas2306_Res.Res_SettingRecordError1, _
                                        CType(Combo_Filter.SelectedItem, String), _
                                        CType(ComInterval.SelectedItem, String)) & vbCrLf & _
                                        My.Resources.FormMeas2306_Res.Res_SettingRecordError2 & vbCrLf & vbCrLf & _
                                        My.Resources.FormMeas2306_Res.Res_SettingRecordError3 & vbCrLf & _
                                        My.Resources.FormMeas2306_Res.Res_SettingRecordError4 & vbCrLf & _
                                        My.Resources.FormMeas2306_Res.Res_SettingRecordError5, MsgBoxStyle.Exclamation)
                            Return False
                        End If
                End Select
            End If
        End With
        Return True
    End Function


#End Region

#Region "タブ切替時の処理"

    '============================================================--------------
    Private Sub TabSet_Deselecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs)
        ' Leaving the measurement or channel tab saves that tab into the shared settings, so the
        ' other tabs work with current values. If a tab fails its check, e.Cancel keeps the user
        ' on it.
        If e.TabPage Is TabMeasure Then
            If CheckSettingMeasTab() = True Then
                SaveSettingMeasTab()
            Else
                e.Cancel = True
            End If
        End If
        If e.TabPage Is TabCH Then
            If CheckSettingCHTab() = True Then
                SaveSettingCHTab()
            Else
                e.Cancel = True
            End If
        End If
        ' The record tab is only checked here; nothing from it is saved at this point.
        If e.TabPage Is TabRecord Then
            If CheckSettingRecordTab() = False Then
                e.Cancel = True
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Items are added in FILTER_KIND order, which FilterComment, AlarmFilterWidth and
    ''' CheckSettingRecordTab all rely on.
    ''' </summary>
    Private Sub InitResources()
        Combo_Filter.Items.Clear()
        Combo_Filter.Items.AddRange(New Object() {My.Resources.FormMeas2306_Res.Res_FilterOFF, _
                                                    My.Resources.FormMeas2306_Res.Res_Filter60Hz, _
                                                    My.Resources.FormMeas2306_Res.Res_Filter50Hz, _
                                                    My.Resources.FormMeas2306_Res.Res_Filter10Hz})
        Label1.Text = My.Resources.FormMeas2306_Res.Res_Filter
    End Sub
End Class
