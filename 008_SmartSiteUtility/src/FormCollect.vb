' Dialog for the automatic data collection setting: it reads the collect setting from the record
' manager when constructed, shows it, and writes it back only when Save succeeds. The constructor
' fills the hour, minute and second lists and loads Setting. Load then shows the fixed time list
' and calls Init, which selects the radios and lets SetCollectRadio and SetModeRadio enable the
' matching inputs. The radio handlers call the same two methods whenever the user changes a
' choice. Save_Click runs Check, asks for any needed confirmation, copies the controls into
' Setting and stores it. Changes made through ButtonExtApp are held in Setting and are only stored
' by Save.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Lib.ModuleFormTool
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.ModuleRecord

Friend Class FormCollect
    Private SystemManager As ClassSystemManager
    ''' <summary>
    ''' The setting being edited, shared by Init, Save_Click and ButtonExtApp_Click.
    ''' </summary>
    Private Setting As ClassRecordSetting.StructCollect

    Sub New(ByVal System_Manager As ClassSystemManager)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        AutoScaleModeSetting(Me)
        InitializeComponent()
        DefaultFontSetting(Me)
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        InitResources()
        SystemManager = System_Manager
        Setting = SystemManager.GetRecordManager.GetCollectSetting()
        ' Each item's index equals its value, so SetComboItem can pass hour, minute and second
        ' counts straight in as indexes.
        For i As Integer = 0 To 23
            Hour.Items.Add(i)
        Next
        For i As Integer = 0 To 59
            Minute.Items.Add(i)
            Second.Items.Add(i)
        Next
    End Sub

    Private Sub FormCollect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitTimeList()
        Init()
        ButtonExtApp.Visible = ModuleAppSetting.DispExtAppSetting
    End Sub
    ''' <summary>定時刻一覧初期化メソッドInitTimeList</summary>
    Private Sub InitTimeList()
        Time.SetTimes(Setting.ConstTime)
    End Sub

    ''' <summary>初期化メソッドInit</summary>
    Private Sub Init()
        ' The default is 0 h 1 min 0 s. InitRadio overwrites it in interval mode, so it only
        ' remains when Mode is 2.
        SetComboItem(0, 1, 0)
        InitRadio(Setting)
        CheckModuleCheck.Checked = Setting.fSettingCheck
        CheckModuleCheck.Visible = Setting.fSettingCheck
        CheckNotDisp.Checked = Setting.fNotDispMsg
    End Sub

    ''' <summary>コンボボックス選択設定メソッドSetComboItem</summary>
    Private Sub SetComboItem(ByVal H_Index As Integer, ByVal M_Index As Integer, ByVal S_Index As Integer)
        Hour.SelectedIndex = H_Index
        Minute.SelectedIndex = M_Index
        Second.SelectedIndex = S_Index
    End Sub

    ''' <summary>ラジオコントロールの初期化メソッドInitRadio</summary>
    Private Sub InitRadio(ByVal item As ClassRecordSetting.StructCollect)
        ' AutoCollect off means no collection. Otherwise BlockCollect chooses between block
        ' collection and plain collection.
        If item.AutoCollect = False Then
            R_Nothing.Checked = True
        Else
            If item.BlockCollect Then
                R_CollectBlock.Checked = True
            Else
                R_Collect.Checked = True
            End If
        End If

        ' Only Mode 2 means fixed times, and any other value is shown as interval mode.
        If item.Mode = 2 Then
            R_Time.Checked = True
        Else
            R_Interval.Checked = True
            ' Splits the interval in seconds. For example, 3725 gives H=1, then M=(3725-3600)\60=2
            ' and S=125 Mod 60=5.
            Dim H As Integer = item.Interval \ 3600
            Dim M As Integer = (item.Interval - H * 3600) \ 60
            Dim S As Integer = (item.Interval - H * 3600) Mod 60
            SetComboItem(H, M, S)
        End If
        ' Runs after the mode radio is set, so SetModeRadio reads the final R_Interval state.
        SetCollectRadio(item.AutoCollect)
    End Sub

    ''' <summary>定期収集ラジオコントロール制御メソッドSetCollectRadio</summary>
    Private Sub SetCollectRadio(ByVal AutoCollect As Boolean)
        R_Interval.Enabled = AutoCollect
        R_Time.Enabled = AutoCollect
        CheckNotDisp.Enabled = AutoCollect
        LabelCancel.Enabled = AutoCollect

        ' With collection off, every time input is disabled whatever the mode. With it on, the
        ' mode decides which inputs are enabled.
        If AutoCollect Then
            SetModeRadio(R_Interval.Checked)
        Else
            Hour.Enabled = AutoCollect
            Minute.Enabled = AutoCollect
            Second.Enabled = AutoCollect
            L_hour.Enabled = AutoCollect
            L_minute.Enabled = AutoCollect
            L_second.Enabled = AutoCollect
            Time.Enabled = AutoCollect
        End If
    End Sub

    ''' <summary>モードラジオコントロール制御メソッドSetModeRadio</summary>
    Private Sub SetModeRadio(ByVal IntervalMode As Boolean)
        Hour.Enabled = IntervalMode
        Minute.Enabled = IntervalMode
        Second.Enabled = IntervalMode
        L_hour.Enabled = IntervalMode
        L_minute.Enabled = IntervalMode
        L_second.Enabled = IntervalMode
        Time.Enabled = Not IntervalMode
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' One handler serves all three collect radios. A switch raises it once for each radio that
    ''' changes, and every call ends in the same state.
    ''' </summary>
    Private Sub R_Nothing_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles R_Nothing.CheckedChanged, R_Collect.CheckedChanged, R_CollectBlock.CheckedChanged
        SetCollectRadio(Not R_Nothing.Checked)
    End Sub

    Private Sub R_Interval_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles R_Interval.CheckedChanged, R_Time.CheckedChanged
        SetModeRadio(R_Interval.Checked)
    End Sub

    Private Sub Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Save.Click
        If Check() = False Then
            ' Setting DialogResult to None keeps the dialog from closing with a result when the
            ' check fails.
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If
        ' If any module is of the air type, a warning is shown once. OK continues saving and
        ' Cancel leaves without saving anything.
        If R_CollectBlock.Checked Then
            For Each mod1 As ClassComModule In SystemManager.GetAllComModule()
                If SysDefine.IsModuleTypeAir(mod1.ModuleType) Then
                    Dim RetMsg = MsgBox(My.Resources.FormCollect_Res.Res_ModuleTypeAirMsg1 + vbNewLine + My.Resources.FormCollect_Res.Res_ModuleTypeAirMsg2, MsgBoxStyle.Information Or MsgBoxStyle.OkCancel)
                    If RetMsg = MsgBoxResult.Ok Then
                        Exit For
                    Else
                        Exit Sub
                    End If
                End If
            Next
        End If

        ' Confirmation is asked only when turning off a collection that was on.
        If Setting.AutoCollect AndAlso R_Nothing.Checked Then
            If MsgBox(My.Resources.FormMDI_Res.Res_AskAutoCollectOff, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        Setting.AutoCollect = Not R_Nothing.Checked
        Setting.BlockCollect = R_CollectBlock.Checked
        Setting.fSettingCheck = CheckModuleCheck.Checked
        ' Only the field for the chosen mode is overwritten, and the other keeps its earlier
        ' value.
        Setting.Mode = CInt(IIf(R_Time.Checked, 2, 1))
        Setting.fNotDispMsg = CheckNotDisp.Checked
        Select Case Setting.Mode
            Case 1
                ' For example, 1 h 2 min 5 s gives 3600+120+5 = 3725 seconds.
                Setting.Interval = CInt(Hour.Text) * 3600 + CInt(Minute.Text) * 60 + CInt(Second.Text)
            Case 2
                Setting.ConstTime = Time.GetTimes
        End Select

        ' Stores the setting and logs whether auto collection is now ON or OFF.
        SystemManager.GetRecordManager.SetCollectSetting(Setting)
        ModuleSystem.ClassLog.OutLog("Auto collect " + CStr(IIf(Setting.AutoCollect, "ON", "OFF")), 0)

        Close()
    End Sub

    Private Function Check() As Boolean
        Dim IsRetCheckOK As Boolean = True
        Const MIN_SECOND As Integer = 1
        If R_Nothing.Checked = False Then  '収集する場合
            ' Rejects a zero interval. Second uses SelectedIndex, which matches the value because
            ' each index equals its value. With MIN_SECOND at 1, only 0 h 0 min 0 s fails.
            If R_Interval.Checked And Hour.Text = "0" And Minute.Text = "0" And Second.SelectedIndex < MIN_SECOND Then
                MsgBox(String.Format(My.Resources.FormCollect_Res.Res_CheckError1, MIN_SECOND.ToString()))
                IsRetCheckOK = False
            ElseIf R_Time.Checked And Time.GetTimes.Count = 0 Then
                MsgBox(My.Resources.FormCollect_Res.Res_CheckError2)
                IsRetCheckOK = False
            End If
        Else
            ' When collection is off, bad entries are corrected instead of rejected, so this
            ' branch always returns True. An empty time list falls back to interval mode, and a
            ' zero interval becomes 1 minute.
            If R_Time.Checked And Time.GetTimes.Count = 0 Then R_Interval.Checked = True
            If R_Interval.Checked And Hour.Text = "0" And Minute.Text = "0" And Second.Text = "0" Then Minute.Text = 1
        End If
        Return IsRetCheckOK
    End Function

    ''' <summary>
    ''' The module check option starts visible only if fSettingCheck was set. Double-clicking the
    ''' group box reveals it.
    ''' </summary>
    Private Sub GroupBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.DoubleClick
        CheckModuleCheck.Visible = True
    End Sub

    Private Sub ButtonExtApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExtApp.Click
        ' The dialog is filled from Setting, and only OK copies its values back. The form is
        ' disposed explicitly because it was shown with ShowDialog.
        Dim fmExtApp As New DialogExtApp
        fmExtApp.ExecExtApp = Setting.ExecExtApp
        fmExtApp.ExtAppName = Setting.ExtAppName
        fmExtApp.ExtAppArgument = Setting.ExtAppArgument
        If fmExtApp.ShowDialog() = Windows.Forms.DialogResult.OK Then
            With Setting
                .ExecExtApp = fmExtApp.ExecExtApp
                .ExtAppName = fmExtApp.ExtAppName
                .ExtAppArgument = fmExtApp.ExtAppArgument
            End With
        End If
        fmExtApp.Dispose()
    End Sub

    ''' <summary>
    ''' Sets the localized captions from resources. It is called from the constructor before Setting
    ''' is loaded.
    ''' </summary>
    Private Sub InitResources()
        R_Nothing.Text = My.Resources.FormCollect_Res.Res_Nothing
        R_Interval.Text = My.Resources.FormCollect_Res.Res_Interval
        R_Time.Text = My.Resources.FormCollect_Res.Res_Time
        L_hour.Text = My.Resources.FormCollect_Res.Res_hour
        L_minute.Text = My.Resources.FormCollect_Res.Res_minute
        L_second.Text = My.Resources.FormCollect_Res.Res_second
        Save.Text = My.Resources.FormCollect_Res.Res_Save
        Cancel.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel
        GroupBox1.Text = My.Resources.FormCollect_Res.Res_DataCollect
        CheckModuleCheck.Text = My.Resources.FormCollect_Res.Res_ModuleCheck
        R_CollectBlock.Text = My.Resources.FormCollect_Res.Res_CollectBlock
        R_Collect.Text = My.Resources.FormCollect_Res.Res_Collect
        ButtonExtApp.Text = My.Resources.FormCollect_Res.Res_ExtApp
        Me.Text = My.Resources.FormCollect_Res.Res_Title
        CheckNotDisp.Text = My.Resources.FormCollect_Res.Res_NotDisp
        LabelCancel.Text = My.Resources.FormCollect_Res.Res_CancelNote
    End Sub
End Class
