' Provides a base dialog for editing one measurement module's settings: module ID and comment,
' per-channel settings, PC-side alarms, module-internal alarms, and record mode and interval. The
' constructor localizes the texts, Load fills the combo boxes and list columns, and a caller then
' passes in the module, its channel settings and an optional record through LoadCommonSetting.
' LoadCommonSetting builds one hidden editor control per channel on each of three tabs. A
' channel's index in MeasMember is also its index in CHSet, PcAlarm and IntAlarm and the Tag of
' its list row. Leaving a tab validates that page and saves it back into MeasMember. OK runs
' CheckAndSave and then closes, saves the file, or sends the settings to the module and finishes
' in SendSettingCompleted; the base CheckSetting and SaveSetting always return False.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibForm.My.Resources
Imports Res_Common = Brilavel.SmartSite.MainObject.My.Resources.Res_Common

Public Class FormBaseMeas2
  ''' <summary>
  ''' Set by LoadCommonSetting, which also subscribes SendSettingCompleted; FormClosed unsubscribes
  ''' and clears it.
  ''' </summary>
  Private MeasModule As ClassMeasModule
  ''' <summary>
  ''' One entry per channel. The save methods write edited values directly into these objects, so
  ''' changes are live before the module file is saved.
  ''' </summary>
  Private MeasMember() As ModuleMeasMember.ClassMeasMemberSetting
  ''' <summary>
  ''' May be Nothing; the record-mode radios, the interval and the alarm-at-interval switch are then
  ''' neither loaded nor saved.
  ''' </summary>
  Private Record As H2300.ClassRecord

  ''' <summary>
  ''' Starts as an empty array, so GetUpperBound is -1 and the dispose loop in LoadCHSetting does
  ''' nothing on the first load.
  ''' </summary>
  Protected CHSet() As ControlCHSetting = {}

  ''' <summary>
  ''' Editor controls for PC alarms and internal alarms, indexed like MeasMember and rebuilt on
  ''' every LoadCommonSetting.
  ''' </summary>
  Private PcAlarm() As ControlAlarmSetting2 = {}
  Private IntAlarm() As ControlAlarmSetting2 = {}

  ''' <summary>
  ''' Must be set before Load runs: Load uses it to enable module ID editing and to choose the
  ''' button captions, and ButOK_Click uses it to skip sending.
  ''' </summary>
  Protected InMapEditor As Boolean
  Protected SystemManager As ClassSystemManager
  ''' <summary>
  ''' Order is Ins, Max, Ins_Max; the position in this array is the value stored in
  ''' Record.record_mode.
  ''' </summary>
  Private RadioRec() As RadioButton

  ' 初期値ロード中 true
  Private fFormLoading As Boolean

  ''' <summary>
  ''' Raised with the interval in seconds when the user changes the interval, but not while the form
  ''' is still loading.
  ''' </summary>
  Public Event IntervalChanged(ByVal interval_sec As Integer)

  ''' <summary>
  ''' Auto-scale mode is set before InitializeComponent; fonts and resource texts are applied
  ''' afterwards so they replace the designer values.
  ''' </summary>
  Public Sub New()
    ' この呼び出しは、Windows フォーム デザイナで必要です。
    ModuleFormTool.AutoScaleModeSetting(Me)
    InitializeComponent()

    ' InitializeComponent() 呼び出しの後で初期化を追加します。
    ModuleFormTool.DefaultFontSetting(Me)
    InitResources()
  End Sub

  Private Sub FormBaseMeas_Load(ByVal sender As Object, _
                  ByVal e As System.EventArgs) _
                  Handles MyBase.Load
    ' Stays True until the end of Shown, so that the initial interval selection in
    ' LoadCommonSetting does not force a record mode or raise IntervalChanged.
    fFormLoading = True

    ' RadioButtonインスタンスを配列で管理
    RadioRec = New RadioButton() {Me.RadRecIns, Me.RadRecMax, Me.RadRecIns_Max}

    ' Items are the IDs 1 to 63, so an item's index is always its ID minus 1; LoadCommonSetting
    ' and ComModuleID_LostFocus depend on this offset.
    Me.ComModuleID.Items.Clear()
    Dim i As Integer
    For i = 1 To 63
      Me.ComModuleID.Items.Add(i)
    Next i

    '' オプション機能コントロール
    '' マップエディタ起動時のみMODULE_ID変更可能
    Me.ComModuleID.Enabled = InMapEditor

    ' Outside the map editor, OK sends the settings to the module, so it is captioned as Send and
    ' is disabled while the HQ option is enabled.
    If InMapEditor = False Then
      ' 二度目のファームウェア書き換え中はOK(送信)しないようにする
      Me.ButOK.Enabled = Not Module9768Option.IsOptionHQEnabled()

      Me.ButOK.Text = Res_Common.Res_Send
      Me.ButCancel.Text = FormBaseMeas2_Res.Res_Close
    End If

    ' 記録間隔のセット
    FormTool.ComItemSet(H2300.GetRecIntervalString(), Me.ComInterval)
    ' Only the two alarm lists are given columns here; the channel list's columns are rebuilt on
    ' every LoadCHSetting.
    Call CHSetListViewSettings()
    AlarmListViewSettings(Me.ListViewIntAlarm)
    AlarmListViewSettings(Me.ListViewPcAlarm)

    ' Index 0 means keep (ResultHold True) and index 1 means update; the PC alarm load and save
    ' code rely on this order.
    With Me.ComALJudge.Items
      .Add(FormBaseMeas2_Res.Res_AlarmOutKeep)
      .Add(FormBaseMeas2_Res.Res_AlarmOutUpdate)
    End With

    ' The selected index is stored as IntAlarm.AlarmOut, so the order nothing, keep, update fixes
    ' the stored values 0, 1 and 2.
    Call Me.ComboAlarmOut.Items.AddRange(New String() { _
                                         FormBaseMeas2_Res.Res_AlarmOutNothing, _
                                         FormBaseMeas2_Res.Res_AlarmOutKeep, _
                                         FormBaseMeas2_Res.Res_AlarmOutUpdate})
  End Sub

  ''' <summary>
  ''' If LoadCommonSetting was never called, this exits at once and fFormLoading stays True for the
  ''' rest of the form's life.
  ''' </summary>
  Private Sub FormBaseMeas2_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
    If SystemManager Is Nothing Then
      Exit Sub
    End If

    ' 内部アラーム監視モード時はパソコンアラーム設定タブを表示しない
    If SystemManager.IsIntAlarmWatchMode = True Then
      Call Me.TabSet.TabPages.Remove(Me.TabPcAlarm)
    End If

    ' While recording, every control on the record tab and the module ID are locked, so the
    ' interval and mode cannot change during a recording.
    If MeasModule.IsRecording() = True Then
      Dim ctrl As Control
      For Each ctrl In Me.TabRecord.Controls
        ctrl.Enabled = False
      Next ctrl
      Me.ComModuleID.Enabled = False

      ' For a HiStation LAN parent, OK is also disabled during recording, so the alarm settings
      ' cannot be resent.
      If MeasModule.Parent.ModuleType = ModuleType.HiStation_LAN Then
        ' HiStation記録中はアラーム設定の再送信はおこなわない
        Me.ButOK.Enabled = False
      End If
    End If

    fFormLoading = False
  End Sub

  ''' <summary>
  ''' Removing the handler stops the module's event from keeping a reference to the closed form.
  ''' </summary>
  Private Sub FormBaseMeas2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    If MeasModule Is Nothing = False Then
      RemoveHandler MeasModule.SendSettingCompleted, AddressOf MeasModule_SendSettingCompleted
      MeasModule = Nothing
    End If
  End Sub

  ''' <summary>
  ''' Columns are cleared first because this runs again on each load. Width -2 sizes a column to its
  ''' header; columns 0, 1, 2 and 4 then get fixed widths, and column 3 (unit) keeps the
  ''' header-based width.
  ''' </summary>
  Private Sub CHSetListViewSettings()
    SetListView.Columns.Clear()
    With SetListView.Columns
      Dim i As Integer
      For i = 0 To SetHeadItem().GetUpperBound(0)
        .Insert(i, SetHeadItem()(i), -2, HorizontalAlignment.Left)
      Next i
      .Item(0).Width = 96
      .Item(1).Width = 150
      .Item(2).Width = 40
      .Item(4).Width = 300
    End With
  End Sub

  ''' <summary>
  ''' Called once per list from Load and never clears, so it adds the four header columns only on
  ''' that first call.
  ''' </summary>
  Private Sub AlarmListViewSettings(ByVal lv As ListView)
    With lv.Columns
      Dim i As Integer
      For i = 0 To AlarmHeadItem().GetUpperBound(0)
        .Insert(i, AlarmHeadItem()(i), -2, HorizontalAlignment.Left)
      Next i
      .Item(0).Width = 126
      .Item(1).Width = 150
      .Item(2).Width = 120
      .Item(3).Width = 120
    End With
  End Sub

  ''' <summary>
  ''' If no channel has scaling, the Scale header of the channel list is blanked. If every channel
  ''' is logic, the Lo and Hi headers of the PC alarm list are blanked. Example: one analog channel
  ''' and two logic channels leaves the Lo/Hi headers in place. An empty array blanks both. Nothing
  ''' here restores a header text once it has been blanked.
  ''' </summary>
  Private Sub ResetListViewColumnsComment(ByVal m() As ModuleMeasMember.ClassMeasMemberSetting)
    ' Scale列は全CHで未使用の場合、Lo/Hi列は全CHがロジックの場合に見出しを消す
    Dim BlankScale As Boolean = True
    Dim BlankComment As Boolean = True
    Dim i As Integer
    For i = 0 To m.GetUpperBound(0)
      If m(i).ScaleEnabled Then
        BlankScale = False
      End If
      If m(i).IsLogic = False Then
        BlankComment = False
      End If
    Next i

    If BlankScale = True Then
      SetListView.Columns.Item(4).Text = ""
    End If
    If BlankComment = True Then
      ListViewPcAlarm.Columns.Item(2).Text = ""
      ListViewPcAlarm.Columns.Item(3).Text = ""
    End If
  End Sub

  ''' <summary>
  ''' The module version is kept in hundredths, so 123 is shown as 1.23; a version of 0 hides the
  ''' label.
  ''' </summary>
  Protected Sub DispVersion()
    Dim Version As Single = MeasModule.Version
    If Version = 0 Then
      Me.LabelVersion.Visible = False
    Else
      Version = Version / 100
      Me.LabelVersion.Text = FormBaseMeas2_Res.Res_DispVersion _
                      & Version.ToString("0.00")
      Me.LabelVersion.Visible = True
    End If
  End Sub

  Protected Overridable Sub ButCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButCancel.Click
    Me.Close()
  End Sub

  Private ControlEnabledInfo() As Boolean
  ''' <summary>
  ''' Calls must come in pairs, False and then True. False records the Enabled state of each
  ''' top-level control before disabling it. True restores those states by index and erases the
  ''' snapshot, so the form's Controls collection must not change in between. With fOption,
  ''' top-level controls stay enabled and only the non-button children of tab pages and group boxes
  ''' are disabled; the restore pass touches top-level controls only.
  ''' </summary>
  Protected Sub ControlEnabled(ByVal b As Boolean, Optional ByVal fOption As Boolean = False)
    ' fOption = Trueの場合は、ボタンを除く全ての機能を使用不可にします
    Me.SuspendLayout()
    Dim i As Integer
    If b = False Then
      ReDim ControlEnabledInfo(Me.Controls.Count - 1)
      For i = 0 To ControlEnabledInfo.GetUpperBound(0)
        ControlEnabledInfo(i) = Me.Controls(i).Enabled
        If fOption = False Then
          ' 通常のエラー処理
          Me.Controls(i).Enabled = False
        Else
          ' HiStation HQオプション使用時のエラー処理
          ' BUTTON以外のcontrolを使用不可にします
          If TypeOf Me.Controls(i) Is Button = False Then
            If TypeOf Me.Controls(i) Is TabControl Then
              Dim ii As Integer
              For ii = 0 To CType(Me.Controls(i), TabControl).TabPages.Count - 1
                Dim ctrlTab As Control
                For Each ctrlTab In CType(Me.Controls(i), TabControl).TabPages(ii).Controls
                  If TypeOf ctrlTab Is Button = False Then
                    ctrlTab.Enabled = False
                  End If
                Next ctrlTab
              Next ii
            ElseIf TypeOf Me.Controls(i) Is GroupBox Then
              Dim ctrlBox As Control
              For Each ctrlBox In CType(Me.Controls(i), GroupBox).Controls
                If TypeOf ctrlBox Is Button = False Then
                  ctrlBox.Enabled = False
                End If
              Next ctrlBox
            End If
          End If
        End If
      Next i
    Else
      For i = 0 To ControlEnabledInfo.GetUpperBound(0)
        Me.Controls(i).Enabled = ControlEnabledInfo(i)
      Next i
      Erase ControlEnabledInfo
    End If
    Me.ResumeLayout()
  End Sub

  ''' <summary>
  ''' The common checks run first (module ID, comment, channel, PC alarm and internal alarm pages),
  ''' then the subclass check. The common values are written into MeasMember and Record before
  ''' SaveSetting runs, so they are already changed if SaveSetting then fails.
  ''' </summary>
  Protected Function CheckAndSave() As Boolean
    If Me.CheckCommonSetting() = False Then
      Return False
    End If
    If Me.CheckSetting() = False Then
      Return False
    End If
    Me.SaveCommonSetting()
    If Me.SaveSetting() = False Then
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' There are three outcomes. In the map editor the form closes with OK and nothing is sent. If
  ''' the module needs a resend, the controls are disabled and the form stays open until
  ''' SendSettingCompleted. Otherwise the module file is saved and the form closes.
  ''' </summary>
  Private Sub ButOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButOK.Click
    If CheckAndSave() = False Then
      Exit Sub
    End If

    If Me.InMapEditor = True Then
      ' 2320ManageMapEditor メンバー設定表示中
      Me.DialogResult = Windows.Forms.DialogResult.OK
      Me.Close()
      Exit Sub
    End If

    '**************************************
    '並列記録等でアラーム設定を変更の場合、モジュールに再送信が必要な場合があります
    '**************************************
    If MeasModule.IsNeedSendSetting = True Then
      Me.ControlEnabled(False)
      ' The outcome is reported through SendSettingCompleted, which was subscribed in
      ' LoadCommonSetting and re-enables the controls that were disabled just above.
      MeasModule.SendSetting(Nothing)

      ' 記録中の表示項目間引き記録時保存
      If SystemManager.IsRecording = True Then
        ' While a recording is running, the display thinning settings are also written beside the
        ' current record data, in both branches.
        MeasModule.RecDgtSetting.SaveDispSetting(SystemManager.GetRecordManager.RecordDataPath(True))
      End If
    Else
      MeasModule.SaveFile()

      ' 記録中の表示項目間引き記録時保存
      If SystemManager.IsRecording = True Then
        MeasModule.RecDgtSetting.SaveDispSetting(SystemManager.GetRecordManager.RecordDataPath(True))
      End If

      Me.DialogResult = Windows.Forms.DialogResult.OK
      Me.Close()
    End If
  End Sub

  ''' <summary>
  ''' CommStatus 1 means success: the module file is saved, the version label is refreshed, and a
  ''' log line and a message are shown. Any other status reloads the module file and shows a
  ''' warning. ControlEnabled(True) runs in both cases, closing the pair begun in ButOK_Click.
  ''' </summary>
  Protected Overridable Sub MeasModule_SendSettingCompleted(ByVal sender As Object, ByVal CommStatus As Integer)
    If CommStatus = 1 Then
      ' COMM OK!
      MeasModule.SaveFile()

      DispVersion()
      ClassLog.OutLog(String.Format(FormBaseMeas2_Res.Res_ComOK, MeasModule.FullName), 50)
      AppMsgBox(CommDriver.GetCommStatusMessage(CommStatus), MsgBoxStyle.OkOnly)
    Else
      ' COMM NG!
      MeasModule.LoadFile()
      AppMsgBox(CommDriver.GetCommStatusMessage(CommStatus), MsgBoxStyle.Exclamation)
    End If
    Me.ControlEnabled(True)
  End Sub

  ''' <summary>
  ''' Example: the text "12" selects index 11. Text that is not numeric or lies outside 1 to 63
  ''' shows the error, returns focus to the combo and returns False. CInt rounds, so "12.4" becomes
  ''' 12. The Catch handles numeric text too large for an Integer, such as "1E20".
  ''' </summary>
  Protected Function ComModuleID_LostFocus() As Boolean
    If IsNumeric(Me.ComModuleID.Text) = True Then
      Dim i As Integer
      Try
        i = CInt(Me.ComModuleID.Text)
      Catch ex As Exception
        GoTo MSG
      End Try
      If i >= 1 And i <= 63 Then
        Me.ComModuleID.SelectedIndex = i - 1
        Return True
      End If
    End If
MSG:
    AppMsgBox(String.Format(FormBaseMeas2_Res.Res_ComModuleIDError, "63"), MsgBoxStyle.OkOnly)
    Me.ComModuleID.Focus()
    Return False
  End Function

  ''' <summary>
  ''' Leaving the channel or an alarm tab validates that page. If validation fails, the tab switch
  ''' is cancelled; if it passes, the page is saved into MeasMember, so the tab about to be shown
  ''' sees the new values.
  ''' </summary>
  Private Sub TabSet_Deselecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabSet.Deselecting
    If e.TabPage Is Me.TabCH Then
      If Me.CheckCHSetting() = True Then
        Me.SaveCHSetting()
      Else
        e.Cancel = True
      End If
    ElseIf e.TabPage Is Me.TabPcAlarm Then
      If Me.CheckPcAlarmSetting() = True Then
        Me.SavePcAlarmSetting()
      Else
        e.Cancel = True
      End If
    ElseIf e.TabPage Is Me.TabIntAlarm Then
      If Me.CheckIntAlarmSetting() = True Then
        Me.SaveIntAlarmSetting()
      Else
        e.Cancel = True
      End If
    End If
  End Sub

  ''' <summary>
  ''' Each alarm and channel list is rebuilt from MeasMember every time its tab is selected, not
  ''' only once at load.
  ''' </summary>
  Private Sub TabSet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabSet.SelectedIndexChanged
    With CType(sender, TabControl)
      If .SelectedTab Is Me.TabCH Then
        Me.TabCH_Selected()
      ElseIf .SelectedTab Is Me.TabPcAlarm Then
        Me.TabPcAlarm_Selected()
      ElseIf .SelectedTab Is Me.TabIntAlarm Then
        Me.TabIntAlarm_Selected()
      End If
    End With
  End Sub

  ''' <summary>
  ''' The first call does the one-time work: the event subscription, labels, title, module ID and
  ''' record fields. Later calls only rebuild the per-channel controls, which keeps the handler from
  ''' being added twice.
  ''' </summary>
  Private LoadCommonSettingEnd As Boolean
  Protected Sub LoadCommonSetting(ByVal a_MeasModule As ClassMeasModule, _
                                  ByVal MeasMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting, _
                                  ByVal r As H2300.ClassRecord)
    SystemManager = a_MeasModule.GetSystemManager
    MeasModule = a_MeasModule
    MeasMember = MeasMemberSetting
    Record = r

    If LoadCommonSettingEnd = False Then
      AddHandler MeasModule.SendSettingCompleted, AddressOf MeasModule_SendSettingCompleted
      Me.LabModule.Text = SysDefine.GetDefaultModuleName(MeasModule.ModuleType)
      Me.TextComment.Text = MeasModule.ModuleComment
      Me.ComModuleID.SelectedIndex = MeasModule.ModuleID - 1
      If InMapEditor = True Then
        ' In the format "00)" the parenthesis is a literal character, so a ComID of 5 gives "05)"
        ' and closes the title.
        Me.Text = LabModule.Text & " (COM ID: " & MeasModule.ComID.ToString("00)")
      Else
        Me.Text = LabModule.Text & " (COM ID: " & MeasModule.ComID.ToString("00") & _
                "  MODULE ID: " & MeasModule.ModuleID.ToString("00)")
      End If
      DispVersion()
    End If

    LoadCHSetting()
    LoadPcAlarmSetting()
    LoadIntAlarmSetting()

    If LoadCommonSettingEnd = False Then
      If Record Is Nothing = False Then
        ' The radio is checked before the interval index is set, so
        ' ComInterval_SelectedIndexChanged, which runs while fFormLoading is True, already sees
        ' the loaded mode.
        RadioRec(Record.record_mode).Checked = True
        ComInterval.SelectedIndex = Record.rec_interval
      End If
    End If

    ' fExist stays True only if every channel is logic, and fResult stays True only if no channel
    ' has ModuleAlarm set. Either case removes the internal alarm tab. Example: one analog channel
    ' with ModuleAlarm set makes both False, so the tab stays. An empty member array removes the
    ' tab. Once removed, CheckIntAlarmSetting skips validation.
    Dim fExist As Boolean = True
    Dim fResult As Boolean = True

    Dim i As Integer
    For i = 0 To MeasMember.GetUpperBound(0)
      If MeasMember(i).IsLogic = False Then
        fExist = False
      End If
      If MeasMember(i).ModuleAlarm = True Then
        fResult = False
      End If
    Next i

    If fExist = True Or fResult = True Then
      TabSet.TabPages.Remove(TabIntAlarm)
    End If

    ResetListViewColumnsComment(MeasMember)

    LoadCommonSettingEnd = True
  End Sub

  ''' <summary>
  ''' The base version only shows a message and returns False, so OK can succeed only in a subclass
  ''' that overrides this.
  ''' </summary>
  Protected Overridable Function CheckSetting() As Boolean
    AppMsgBox(FormBaseMeas2_Res.Res_SettingMsg1 + vbNewLine + _
              FormBaseMeas2_Res.Res_SettingMsg2 + vbNewLine + _
              FormBaseMeas2_Res.Res_SettingMsg3, MsgBoxStyle.OkOnly)
    Return False
  End Function

  ''' <summary>
  ''' The first failing check brings the related tab to the front so the user can see the invalid
  ''' entry.
  ''' </summary>
  Protected Function CheckCommonSetting() As Boolean
    ' ComModuleID()
    If ComModuleID_LostFocus() = False Then
      Return False
    End If

    ' Comment
    If CheckCommentString(TextComment, True) = False Then
      Return False
    End If

    If Me.CheckCHSetting() = False Then
      Me.TabSet.SelectedTab = Me.TabCH
      Return False
    End If

    If Me.CheckPcAlarmSetting() = False Then
      Me.TabSet.SelectedTab = Me.TabPcAlarm
      Return False
    End If

    If Me.CheckIntAlarmSetting() = False Then
      Me.TabSet.SelectedTab = Me.TabIntAlarm
      Return False
    End If
    Return True
  End Function

  Protected Overridable Function SaveSetting() As Boolean
    AppMsgBox(FormBaseMeas2_Res.Res_SaveSettingMsg1 + vbNewLine + _
              FormBaseMeas2_Res.Res_SaveSettingMsg2 + vbNewLine + _
              FormBaseMeas2_Res.Res_SaveSettingMsg3 + vbNewLine + _
              FormBaseMeas2_Res.Res_SaveSettingMsg4 + vbNewLine + _
              FormBaseMeas2_Res.Res_SaveSettingMsg5 + vbNewLine + _
              FormBaseMeas2_Res.Res_SaveSettingMsg6, MsgBoxStyle.OkOnly)
    Return False
  End Function

  ''' <summary>
  ''' All three pages are saved whether or not they were visited. record_mode becomes the index of
  ''' the first checked radio; if none is checked, it keeps its old value.
  ''' </summary>
  Protected Sub SaveCommonSetting()
    SaveCHSetting()
    SaveIntAlarmSetting()
    SavePcAlarmSetting()

    If Record Is Nothing = False Then
      With Record
        .rec_interval = ComInterval.SelectedIndex
        Dim i As Integer
        For i = 0 To RadioRec.GetUpperBound(0)
          If RadioRec(i).Checked = True Then
            .record_mode = i
            Exit For
          End If
        Next i
      End With
    End If

  End Sub

#Region "***************ＣＨ設定***************"
  ''' <summary>
  ''' Previous editors are disposed and one is created per channel. All of them are stacked at the
  ''' same spot below the list and hidden; a selection in the list then shows one. An empty member
  ''' array gives an empty CHSet.
  ''' </summary>
  Private Sub LoadCHSetting()
    CHSetListViewSettings()
    SetListView.Items.Clear()

    Dim i As Integer
    For i = 0 To CHSet.GetUpperBound(0)
      CHSet(i).Dispose()
    Next i
    ReDim CHSet(MeasMember.GetUpperBound(0))
    For i = 0 To MeasMember.GetUpperBound(0)
      CHSet(i) = New ControlCHSetting(MeasMember(i))
      Me.TabCH.Controls.Add(CHSet(i))
      With CHSet(i)
        .Visible = False
        .Location = New Point(0, SetListView.Top + SetListView.Height + 6)
      End With
    Next i
  End Sub

  ''' <summary>
  ''' Stops at the first channel whose editor reports an invalid setting.
  ''' </summary>
  Private Function CheckCHSetting() As Boolean
    Dim i As Integer
    For i = 0 To CHSet.GetUpperBound(0)
      If CHSet(i).CheckSetting = False Then
        Return False
      End If
    Next i
    Return True
  End Function

  Protected Sub ChangeCommentEnabledFalse()
    Dim i As Integer
    For i = 0 To CHSet.GetUpperBound(0)
      'CHSetクラス メンバー
      CHSet(i).SetCHCommentEnable = False
    Next i
  End Sub

  Protected Overridable Sub SaveCHSetting()
    Dim i As Integer
    For i = 0 To CHSet.GetUpperBound(0)
      CHSet(i).SaveSetting()
    Next i
  End Sub

  ''' <summary>
  ''' Only enabled channels get a row, and each row's Tag holds the channel index. The first row is
  ''' selected, which makes its editor visible through SetListView_ItemSelectionChanged. Disabled
  ''' channels are given Nothing as their row.
  ''' </summary>
  Private Sub TabCH_Selected()
    If MeasMember Is Nothing = True Then
      Exit Sub
    End If
    Dim fFoundCheckedItem As Boolean = True
    SetListView.Items.Clear()
    Dim i As Integer
    For i = 0 To MeasMember.GetUpperBound(0)
      CHSet(i).Visible = False
      If MeasMember(i).Enabled = True Then
        Dim objItem As New ListViewItem(MeasMember(i).Name)
        objItem.Tag = i
        SetListView.Items.Add(objItem)
        'オプション　メンバー登録
        CHSet(i).SetListViewItem(objItem)
        CHSet(i).DispListViewItem()

        If fFoundCheckedItem = True Then
          objItem.Selected = True
          fFoundCheckedItem = False
        End If
      Else
        CHSet(i).SetListViewItem(Nothing)
      End If
    Next i
  End Sub

  Private Sub SetListView_ItemSelectionChanged(ByVal sender As Object, _
                  ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles SetListView.ItemSelectionChanged
    If e.IsSelected = True Then
      ' The Tag maps the row back to its channel; every other editor is hidden so only one is
      ' visible at a time.
      Dim i As Integer = e.Item.Tag
      CHSet(i).Visible = True
      Dim ii As Integer
      For ii = 0 To CHSet.GetUpperBound(0)
        If ii <> i Then
          CHSet(ii).Visible = False
        End If
      Next ii
    End If
  End Sub

  Protected Sub ReDrawDependentUponUnit(ByVal Index As Integer)
    Me.CHSet(Index).DefaultUnitChanged()
  End Sub
#End Region

#Region "***************パソコンアラーム設定***************"
  ''' <summary>
  ''' PC alarm editors always receive True and a maximum of 36000 as their filter arguments, while
  ''' internal alarms take these from the member and from GetIntAlarmFilterMax. HiLoVisible hides
  ''' the Lo/Hi inputs for logic channels.
  ''' </summary>
  Private Sub LoadPcAlarmSetting()
    '□アラーム設定の初期化
    ListViewPcAlarm.Items.Clear()

    'アラームコントロールの動的生成
    Dim i As Integer
    '□リソース解放
    For i = 0 To PcAlarm.GetUpperBound(0)
      PcAlarm(i).Dispose()
    Next i
    ReDim PcAlarm(MeasMember.GetUpperBound(0))
    For i = 0 To MeasMember.GetUpperBound(0)
      '□コントロール動的生成
      PcAlarm(i) = New ControlAlarmSetting2()
      Me.TabPcAlarm.Controls.Add(PcAlarm(i))
      With PcAlarm(i)
        '□表示位置設定
        .Visible = False
        .Location = New Point(7, ListViewPcAlarm.Top + ListViewPcAlarm.Height + 6)
        .Size = New Size(525, 80)

        Dim m As ModuleMeasMember.ClassMeasMemberSetting = MeasMember(i)
        'アラームコントロールへのロード
        PcAlarm(i).LoadSetting(MeasMember(i).Comment, _
                   m.Alarm.LoValue, _
                   m.Alarm.HiValue, _
                   m.Unit, _
                   m.Disp.DgtExpIndex, _
                  m.Alarm.FilterWidth, True, 36000)
        .HiLoVisible = (m.IsLogic = False)
      End With
      '□テキストボックス用イベントセット
      AddHandler PcAlarm(i).AlarmTextChanged, AddressOf PcAlarm_TextChanged
    Next i

    ' OrElse keeps MeasMember(0) from being read when the array is empty. The keep/update choice
    ' is taken from the first channel and applies to all channels.
    If MeasMember.GetUpperBound(0) = -1 OrElse _
       MeasMember(0).Alarm.ResultHold = True Then
      ComALJudge.SelectedIndex = 0
    Else
      ComALJudge.SelectedIndex = 1
    End If
  End Sub

  ''' <summary>
  ''' Channels that are disabled, have the alarm off or are logic are not checked. The row passed in
  ''' is Nothing when the tab has not been shown, because the list is filled only when the tab is
  ''' selected.
  ''' </summary>
  Private Function CheckPcAlarmSetting() As Boolean
    Dim i As Integer
    For i = 0 To PcAlarm.GetUpperBound(0)
      If MeasMember(i).Enabled = True AndAlso _
         MeasMember(i).Alarm.Enabled = True AndAlso _
         MeasMember(i).IsLogic = False AndAlso _
         PcAlarm(i).CheckSetting(GetListViewPcAlarmItem(i), Nothing) = False Then
        Return False
      End If
    Next i
    Return True
  End Function

  ''' <summary>
  ''' A disabled channel always has its alarm forced off. Logic channels get the fixed limits
  ''' -3.4E+38 and 0.5 instead of the editor's values. ResultHold comes from the single combo, and
  ''' FilterWidth is copied even when the alarm is off.
  ''' </summary>
  Private Sub SavePcAlarmSetting()
    Dim i As Integer
    For i = 0 To PcAlarm.GetUpperBound(0)
      With MeasMember(i).Alarm
        If MeasMember(i).Enabled = False Then
          .Enabled = False
        End If
        If .Enabled = True Then
          If MeasMember(i).IsLogic = True Then
            .LoValue = -3.4E+38F
            .HiValue = 0.5F
          Else
            .LoValue = PcAlarm(i).LoValue
            .HiValue = PcAlarm(i).HiValue
          End If
        End If
        .ResultHold = (ComALJudge.SelectedIndex = 0)

        .FilterWidth = PcAlarm(i).FilterWidth
      End With
    Next
  End Sub

  ''' <summary>
  ''' The handlers are detached while the list is rebuilt, so setting Checked does not run
  ''' ListViewPcAlarm_ItemChecked and write Alarm.Enabled back or select rows. The editors are
  ''' reloaded because a save may have changed MeasMember.
  ''' </summary>
  Private Sub TabPcAlarm_Selected()
    If MeasMember Is Nothing = True Then
      Exit Sub
    End If

    RemoveHandler Me.ListViewPcAlarm.ItemChecked, AddressOf Me.ListViewPcAlarm_ItemChecked
    RemoveHandler Me.ListViewPcAlarm.ItemSelectionChanged, AddressOf Me.ListViewPcAlarm_ItemSelectionChanged

    ListViewPcAlarm.Items.Clear()
    Dim i As Integer
    For i = 0 To MeasMember.GetUpperBound(0)
      PcAlarm(i).Visible = False
      If MeasMember(i).Enabled = True Then
        Dim objItem As ListViewItem

        With MeasMember(i)
          PcAlarm(i).LoadSetting(MeasMember(i).Comment, _
                                 .Alarm.LoValue, _
                                 .Alarm.HiValue, _
                                 .Unit, _
                                 .Disp.DgtExpIndex, _
                                 .Alarm.FilterWidth, _
                                 True, _
                                 36000)
        End With
        objItem = ListViewPcAlarm.Items.Add(MeasMember(i).Name)
        DispPcAlarmListView(objItem, MeasMember(i), i)
        objItem.Tag = i
        objItem.Checked = MeasMember(i).Alarm.Enabled
      End If
    Next i

    AddHandler Me.ListViewPcAlarm.ItemChecked, AddressOf Me.ListViewPcAlarm_ItemChecked
    AddHandler Me.ListViewPcAlarm.ItemSelectionChanged, AddressOf Me.ListViewPcAlarm_ItemSelectionChanged

    Dim j As Integer
    ' If no row is checked, the loop ends with j equal to Count, so the first row is selected
    ' instead. An empty list selects nothing.
    For j = 0 To ListViewPcAlarm.Items.Count - 1
      If ListViewPcAlarm.Items(j).Checked = True Then
        ListViewPcAlarm.Items.Item(j).Selected = True
        Exit For
      End If
    Next
    If j = ListViewPcAlarm.Items.Count _
     AndAlso ListViewPcAlarm.Items.Count > 0 Then
      ListViewPcAlarm.Items.Item(0).Selected = True
    End If
  End Sub

  ''' <summary>
  ''' Rows are padded to four cells. Logic channels show blank limits, channels with the alarm on
  ''' show the editor's text, and channels with the alarm off show "---" in gray.
  ''' </summary>
  Private Sub DispPcAlarmListView(ByVal Item As ListViewItem, _
                                  ByVal MeasMember As ModuleMeasMember.ClassMeasMemberSetting, _
                                  ByVal CHIndex As Integer)
    If Item Is Nothing = True Then
      Exit Sub
    End If

    If Item.SubItems.Count < 4 Then
      Dim i As Integer
      For i = 1 To 3
        Item.SubItems.Add("")
      Next i
    End If

    Item.Text = MeasMember.Name
    Item.SubItems(1).Text = MeasMember.Comment
    With MeasMember.Alarm
      If MeasMember.IsLogic = True Then
        Item.SubItems(2).Text = ""
        Item.SubItems(3).Text = ""
      ElseIf .Enabled = True Then
        DispPcAlarmInputText(Item, CHIndex)
      Else
        Item.SubItems(2).Text = "---"
        Item.SubItems(3).Text = "---"
      End If

      If .Enabled = True Then
        Item.ForeColor = System.Drawing.Color.Black
      Else
        Item.ForeColor = System.Drawing.Color.Gray
      End If
    End With
  End Sub

  ''' <summary>
  ''' A unit is appended only to non-empty text. Example: Lo text "10.0" with unit "V" gives "10.0
  ''' V", and empty text stays empty.
  ''' </summary>
  Private Sub DispPcAlarmInputText(ByVal Item As ListViewItem, _
                                   ByVal CHIndex As Integer)
    Dim str As String = PcAlarm(CHIndex).LoText
    If str <> "" Then
      str = str & " " & MeasMember(CHIndex).Unit
    End If
    Item.SubItems(2).Text = str

    str = PcAlarm(CHIndex).HiText
    If str <> "" Then
      str = str & " " & MeasMember(CHIndex).Unit
    End If
    Item.SubItems(3).Text = str
  End Sub

  ''' <summary>
  ''' The sender is matched by reference to find its channel index, and that channel's row is
  ''' refreshed.
  ''' </summary>
  Private Sub PcAlarm_TextChanged(ByVal sender As ControlAlarmSetting2)
    Dim i As Integer
    For i = 0 To PcAlarm.GetUpperBound(0)
      If sender Is PcAlarm(i) = True Then
        DispPcAlarmInputText(GetListViewPcAlarmItem(i), i)
        Exit For
      End If
    Next i
  End Sub

  ''' <summary>
  ''' Linear search by Tag; returns Nothing when the channel has no row, because it is disabled or
  ''' the list is not yet built.
  ''' </summary>
  Private Function GetListViewPcAlarmItem(ByVal CHIndex As Integer) As ListViewItem
    Dim i As Integer
    For i = 0 To ListViewPcAlarm.Items.Count - 1
      If CHIndex = ListViewPcAlarm.Items(i).Tag Then
        Return ListViewPcAlarm.Items(i)
      End If
    Next i
    Return Nothing
  End Function

  ''' <summary>
  ''' Checking or unchecking a row writes Alarm.Enabled at once, redraws the row, shows the editor
  ''' only if the row is checked, and selects the row.
  ''' </summary>
  Private Sub ListViewPcAlarm_ItemChecked(ByVal sender As Object, _
                  ByVal e As System.Windows.Forms.ItemCheckedEventArgs)
    Dim CHIndex As Integer = e.Item.Tag

    MeasMember(CHIndex).Alarm.Enabled = e.Item.Checked
    DispPcAlarmListView(e.Item, MeasMember(CHIndex), CHIndex)

    PcAlarm(CHIndex).Visible = e.Item.Checked
    e.Item.Selected = True
  End Sub

  ''' <summary>
  ''' The selected row's editor is shown only if the row is checked; all other editors are hidden.
  ''' </summary>
  Private Sub ListViewPcAlarm_ItemSelectionChanged(ByVal sender As Object, _
                  ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs)
    If e.IsSelected = True Then
      Dim i As Integer = e.Item.Tag
      If e.Item.Checked = True Then
        PcAlarm(i).Visible = True
      End If
      Dim ii As Integer

      For ii = 0 To PcAlarm.GetUpperBound(0)
        If ii <> i Then
          PcAlarm(ii).Visible = False
        End If
      Next ii
    End If
  End Sub
#End Region

#Region "***************内部アラーム設定***************"
  ''' <summary>
  ''' Same rebuild as the PC alarm tab, but the filter flag and maximum come from the member and
  ''' GetIntAlarmFilterMax. The alarm-output combo is taken from the first channel.
  ''' </summary>
  Private Sub LoadIntAlarmSetting()
    ListViewIntAlarm.Items.Clear()

    Dim i As Integer
    For i = 0 To IntAlarm.GetUpperBound(0)
      IntAlarm(i).Dispose()
    Next i
    ReDim IntAlarm(MeasMember.GetUpperBound(0))
    For i = 0 To MeasMember.GetUpperBound(0)
      IntAlarm(i) = New ControlAlarmSetting2()
      Me.TabIntAlarm.Controls.Add(IntAlarm(i))
      With IntAlarm(i)
        .Visible = False
        .Location = New Point(7, ListViewIntAlarm.Top + ListViewIntAlarm.Height + 6)
        .Size = New Size(525, 80)

        Dim m As ModuleMeasMember.ClassMeasMemberSetting = MeasMember(i)
        IntAlarm(i).LoadSetting(MeasMember(i).Comment, _
                   m.IntAlarm.LoValue, _
                   m.IntAlarm.HiValue, _
                   m.Unit, _
                   m.Disp.DgtExpIndex, _
                  m.IntAlarm.FilterWidth, _
                   m.ModuleAlarmFilter, _
                   GetIntAlarmFilterMax())
      End With
      AddHandler IntAlarm(i).AlarmTextChanged, AddressOf IntAlarm_TextChanged
    Next i

    If MeasMember.GetUpperBound(0) = -1 Then
      ComboAlarmOut.SelectedIndex = 0
    Else
      ComboAlarmOut.SelectedIndex = MeasMember(0).IntAlarm.AlarmOut
    End If

    ' アラーム設定と同時採録のスイッチ
    If Record Is Nothing = False Then
      With CheckAlarmAtInterval
        ' The switch is shown if it is already on, or if the high-level setting allows it and the
        ' module version supports it. The cast requires MeasModule to be a Class2300MeasModule
        ' whenever Record is set.
        .Visible = Record.AlarmAtRecInterval OrElse _
                  (ModuleAppSetting.HighLevelSetting.fDispAlarmAtRecInterval = True AndAlso _
                  CType(MeasModule, Class2300MeasModule).IsEnabledVersionAlarmAtRecInterval)
        .Checked = Record.AlarmAtRecInterval
      End With
    End If
  End Sub

  ''' <summary>
  ''' The default maximum is 255. Any stored filter width above 255, or a module that supports
  ''' 16-bit filters, raises it to 36000. Example: widths 10 and 300 give 36000; widths 10 and 200
  ''' give 255.
  ''' </summary>
  Private Function GetIntAlarmFilterMax() As Integer
    ' アラームフィルタの最大値を取得
    Dim MaxVal As Integer = 255
    ' 登録されたフィルタ値から算出
    For Each Member In MeasMember
      Dim Filter As Integer = Member.IntAlarm.FilterWidth
      If MaxVal < Filter Then
        MaxVal = Filter
      End If
    Next
    ' 255を超える値が登録されていれば上限値を上書き
    If MaxVal > 255 Then
      MaxVal = 36000
    End If
    'HiCorder
    If TypeOf MeasModule Is Class2300MeasModule AndAlso _
       CType(MeasModule, Class2300MeasModule).IsEnabledVersionAlarmFilter16bit = True Then
      MaxVal = 36000
    End If

    Return MaxVal
  End Function

  ''' <summary>
  ''' Returns True without checking when the tab was removed in LoadCommonSetting. Unlike the PC
  ''' check, logic channels are validated and the module is passed to the editor.
  ''' </summary>
  Private Function CheckIntAlarmSetting() As Boolean
    If Me.TabSet.TabPages.IndexOf(TabIntAlarm) < 0 Then
      Return True
    End If

    Dim i As Integer
    For i = 0 To IntAlarm.GetUpperBound(0)
      If MeasMember(i).Enabled = True AndAlso _
         MeasMember(i).IntAlarm.Enabled = True AndAlso _
         IntAlarm(i).CheckSetting(GetListViewIntAlarmItem(i), MeasModule) = False Then
        Return False
      End If
    Next i
    Return True
  End Function

  ''' <summary>
  ''' This also runs when the tab is hidden. When the alarm is off, the limits are reset to ±3.4E+38
  ''' and FilterWidth is left as it was. The single alarm-output choice is written to every channel.
  ''' </summary>
  Private Sub SaveIntAlarmSetting()
    Dim i As Integer
    For i = 0 To IntAlarm.GetUpperBound(0)
      With MeasMember(i).IntAlarm
        ' アラームの全体的な設定保存
        ' チェック後の保存なので常に設定して大丈夫
        If MeasMember(i).Enabled = False Then
          .Enabled = False
        End If
        If .Enabled = True Then
          If MeasMember(i).IsLogic = True Then
            .LoValue = -3.4E+38F
            .HiValue = 0.5F
          Else
            .LoValue = IntAlarm(i).LoValue
            .HiValue = IntAlarm(i).HiValue
          End If
          .FilterWidth = IntAlarm(i).FilterWidth
        Else
          .LoValue = -3.4E+38F
          .HiValue = 3.4E+38F
        End If
        .AlarmOut = ComboAlarmOut.SelectedIndex
      End With
    Next i
    ' 内部アラーム時の記録時アラーム設定のセーブ
    If Record Is Nothing = False Then
      Record.AlarmAtRecInterval = CheckAlarmAtInterval.Checked
    End If
  End Sub

  ''' <summary>
  ''' Mirrors TabPcAlarm_Selected: handlers are detached during the rebuild, and the first checked
  ''' row is selected, or else the first row.
  ''' </summary>
  Private Sub TabIntAlarm_Selected()
    If MeasMember Is Nothing = True Then
      Exit Sub
    End If

    RemoveHandler Me.ListViewIntAlarm.ItemChecked, AddressOf Me.ListViewIntAlarm_ItemChecked
    RemoveHandler Me.ListViewIntAlarm.ItemSelectionChanged, AddressOf Me.ListViewIntAlarm_ItemSelectionChanged

    ListViewIntAlarm.Items.Clear()
    Dim i As Integer
    For i = 0 To MeasMember.GetUpperBound(0)
      IntAlarm(i).Visible = False
      If MeasMember(i).Enabled = True Then
        Dim objItem As ListViewItem
        With MeasMember(i)
          IntAlarm(i).LoadSetting(MeasMember(i).Comment, _
                                 .IntAlarm.LoValue, _
                                 .IntAlarm.HiValue, _
                                 .Unit, _
                                 .Disp.DgtExpIndex, _
                                 .IntAlarm.FilterWidth, _
                                 .ModuleAlarmFilter, _
                                 GetIntAlarmFilterMax())
        End With
        objItem = ListViewIntAlarm.Items.Add(MeasMember(i).Name)
        DispIntAlarmListView(objItem, MeasMember(i), i)
        objItem.Tag = i
        objItem.Checked = MeasMember(i).IntAlarm.Enabled
      End If
    Next i

    AddHandler Me.ListViewIntAlarm.ItemChecked, AddressOf Me.ListViewIntAlarm_ItemChecked
    AddHandler Me.ListViewIntAlarm.ItemSelectionChanged, AddressOf Me.ListViewIntAlarm_ItemSelectionChanged

    Dim j As Integer
    For j = 0 To ListViewIntAlarm.Items.Count - 1
      If ListViewIntAlarm.Items(j).Checked = True Then
        ListViewIntAlarm.Items.Item(j).Selected = True
        Exit For
      End If
    Next
    ' j equals Count only when the loop found no checked row.
    If j = ListViewIntAlarm.Items.Count _
     AndAlso ListViewIntAlarm.Items.Count > 0 Then
      ListViewIntAlarm.Items.Item(0).Selected = True
    End If
  End Sub

  ''' <summary>
  ''' Same layout rules as the PC alarm rows, but driven by IntAlarm instead of Alarm.
  ''' </summary>
  Private Sub DispIntAlarmListView(ByVal Item As ListViewItem, _
                                   ByVal MeasMember As ModuleMeasMember.ClassMeasMemberSetting, _
                                   ByVal CHIndex As Integer)
    If Item Is Nothing = True Then
      Exit Sub
    End If

    If Item.SubItems.Count < 4 Then
      Dim i As Integer
      For i = 1 To 3
        Item.SubItems.Add("")
      Next i
    End If

    Item.Text = MeasMember.Name
    Item.SubItems(1).Text = MeasMember.Comment
    With MeasMember.IntAlarm
      If MeasMember.IsLogic = True Then
        Item.SubItems(2).Text = ""
        Item.SubItems(3).Text = ""
      ElseIf .Enabled = True Then
        DispIntAlarmInputText(Item, CHIndex)
      Else
        Item.SubItems(2).Text = "---"
        Item.SubItems(3).Text = "---"
      End If

      If .Enabled = True Then
        Item.ForeColor = System.Drawing.Color.Black
      Else
        Item.ForeColor = System.Drawing.Color.Gray
      End If
    End With
  End Sub

  ''' <summary>
  ''' The unit is appended only when the editor's limit text is not empty.
  ''' </summary>
  Private Sub DispIntAlarmInputText(ByVal Item As ListViewItem, _
                                    ByVal CHIndex As Integer)
    Dim str As String = IntAlarm(CHIndex).LoText
    If str <> "" Then
      str = str & " " & MeasMember(CHIndex).Unit
    End If
    Item.SubItems(2).Text = str
    str = IntAlarm(CHIndex).HiText
    If str <> "" Then
      str = str & " " & MeasMember(CHIndex).Unit
    End If
    Item.SubItems(3).Text = str
  End Sub

  ''' <summary>
  ''' Finds the sending editor's channel by reference and refreshes only that row's Lo and Hi cells.
  ''' </summary>
  Private Sub IntAlarm_TextChanged(ByVal sender As ControlAlarmSetting2)
    Dim i As Integer
    For i = 0 To IntAlarm.GetUpperBound(0)
      If sender Is IntAlarm(i) = True Then
        DispIntAlarmInputText(GetListViewIntAlarmItem(i), i)
        Exit For
      End If
    Next i
  End Sub

  ''' <summary>
  ''' Returns Nothing when the channel has no row in the list.
  ''' </summary>
  Private Function GetListViewIntAlarmItem(ByVal CHIndex As Integer) As ListViewItem
    Dim i As Integer
    For i = 0 To ListViewIntAlarm.Items.Count - 1
      If CHIndex = ListViewIntAlarm.Items(i).Tag Then
        Return ListViewIntAlarm.Items(i)
      End If
    Next i
    Return Nothing
  End Function

  ''' <summary>
  ''' Writes IntAlarm.Enabled immediately, redraws the row, and shows the editor only while the row
  ''' is checked.
  ''' </summary>
  Private Sub ListViewIntAlarm_ItemChecked(ByVal sender As Object, _
                  ByVal e As System.Windows.Forms.ItemCheckedEventArgs)
    Dim CHIndex As Integer = e.Item.Tag

    MeasMember(CHIndex).IntAlarm.Enabled = e.Item.Checked
    DispIntAlarmListView(e.Item, MeasMember(CHIndex), CHIndex)

    IntAlarm(CHIndex).Visible = e.Item.Checked
    e.Item.Selected = True
  End Sub

  ''' <summary>
  ''' Shows the selected row's editor if it is checked and hides the editors of every other channel.
  ''' </summary>
  Private Sub ListViewIntAlarm_ItemSelectionChanged(ByVal sender As Object, _
                  ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs)
    If e.IsSelected = True Then
      Dim i As Integer = e.Item.Tag

      If e.Item.Checked = True Then
        IntAlarm(i).Visible = True
      End If
      Dim ii As Integer

      For ii = 0 To IntAlarm.GetUpperBound(0)
        If ii <> i Then
          IntAlarm(ii).Visible = False
        End If
      Next ii
    End If
  End Sub
#End Region

  ''' <summary>
  ''' Column order used by CHSetListViewSettings; index 4 is the scaling column that
  ''' ResetListViewColumnsComment may blank.
  ''' </summary>
  Private Function SetHeadItem() As String()
    Return New String() {Res_Common.Res_MeasItem, _
                         FormBaseMeas2_Res.Res_CHComment, _
                         FormBaseMeas2_Res.Res_Decimal, _
                         FormBaseMeas2_Res.Res_DispUnit, _
                         FormBaseMeas2_Res.Res_Scaling}
  End Function

  ''' <summary>
  ''' Indexes 2 and 3 are the Lo and Hi columns that ResetListViewColumnsComment may blank.
  ''' </summary>
  Private Function AlarmHeadItem() As String()
    Return New String() {Res_Common.Res_MeasItem, _
                         FormBaseMeas2_Res.Res_CHComment, _
                         FormBaseMeas2_Res.Res_Lo, _
                         FormBaseMeas2_Res.Res_Hi}
  End Function

#Region "******記録間隔"
  ''' <summary>
  ''' Modules whose record mode is fixed to instantaneous handle this themselves, so the method
  ''' returns early; the cast requires a Class2300MeasModule. For intervals under 5 s after loading,
  ''' instantaneous mode is forced and the other two radios are disabled. During loading, they stay
  ''' enabled only if the loaded mode is not instantaneous, so a loaded Max setting is kept.
  ''' </summary>
  Private Sub ComInterval_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComInterval.SelectedIndexChanged
    With CType(MeasModule, Class2300MeasModule)
      ' イベントタイミングごとの記録モード固定モジュールの表示調整はクラス内で処理
      If .IsRecModeInstOnly = True Then
        Exit Sub
      End If
    End With
    Dim ivl As Integer = H2300.GetIntervalSec(ComInterval.SelectedIndex)

    Dim fEnabled As Boolean
    If ivl < 5 Then
      If fFormLoading = False Then
        RadRecIns.Checked = True
        fEnabled = False
      ElseIf RadRecIns.Checked = False Then
        fEnabled = True
      Else
        fEnabled = False
      End If
    Else
      fEnabled = True
    End If
    RadRecIns_Max.Enabled = fEnabled
    RadRecMax.Enabled = fEnabled
    ' SMART_SITE_US用変更
    If fFormLoading = False Then
      RaiseEvent IntervalChanged(ivl)
    End If
  End Sub
#End Region

  ''' <summary>
  ''' Replaces the designer captions with localized resource strings; it is called from the
  ''' constructor before Load, so Load can still override the OK and Cancel captions.
  ''' </summary>
  Private Sub InitResources()
    'フォームそのもの
    Me.ButCancel.Text = Res_Common.Res_Cancel

    '共通コントロール
    Me.GroComment.Text = Res_Common.Res_MComment

    'タブ
    Me.TabMeasure.Text = FormBaseMeas2_Res.Res_Measure
    Me.TabCH.Text = FormBaseMeas2_Res.Res_CH1
    Me.TabRecord.Text = FormBaseMeas2_Res.Res_Record
    '記録設定タブ内
    Me.GroRecMode.Text = FormBaseMeas2_Res.Res_RecMode
    Me.RadRecIns_Max.Text = FormBaseMeas2_Res.Res_RecIns_Max
    Me.RadRecMax.Text = FormBaseMeas2_Res.Res_RecMax
    Me.RadRecIns.Text = FormBaseMeas2_Res.Res_RecIns

    Me.GroInterval.Text = FormBaseMeas2_Res.Res_Interval

    '内部アラームタブ内
    Me.TabIntAlarm.Text = FormBaseMeas2_Res.Res_IntAlarm
    Me.LabelAny.Text = FormBaseMeas2_Res.Res_Any
    Me.LabelIntAlarm3.Text = FormBaseMeas2_Res.Res_IntAlarm3
    Me.LabelIntAlarm2.Text = FormBaseMeas2_Res.Res_IntAlarm2
    Me.LabelIntAlarm1.Text = FormBaseMeas2_Res.Res_IntAlarm1

    'パソコン上アラームタブ内
    Me.TabPcAlarm.Text = FormBaseMeas2_Res.Res_PcAlarm
    Me.LabelPcAlarm3.Text = FormBaseMeas2_Res.Res_PcAlarm3
    Me.LabelPcAlarm2.Text = FormBaseMeas2_Res.Res_PcAlarm2
    Me.LabelPcAlarm1.Text = FormBaseMeas2_Res.Res_PcAlarm1

    'Version
    Me.LabelVersion.Text = FormBaseMeas2_Res.Res_Version
    'Client
    Me.LabelClient.Text = FormBaseMeas2_Res.Res_Client1 & vbNewLine & _
                          FormBaseMeas2_Res.Res_Client2 & vbNewLine

    Me.CheckAlarmAtInterval.Text = FormBaseMeas2_Res.Res_AlarmAtInterval
  End Sub

End Class
