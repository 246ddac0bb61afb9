' Drives the main MDI window's chrome and its switch to and from the map editor. It colors the
' toolbar and status labels by record and monitor state, shows or hides menus and buttons by
' manage mode, login mode and option flags, and switches full screen on and off. Opening the map
' editor saves menu visibility, closes the system manager, snapshots the measurement members and
' runs the editor command with closing, closed and disposed handlers attached. Those handlers keep
' or roll back the combine table, rewrite the saved layout when members changed, then reopen the
' system manager, restore menus and restart the status timer. MakeCombineTable builds combine rows
' from product info and the selected channels.
Option Explicit On

Imports System.Collections.Generic

Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite.LibLayout
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember
Imports MonitoringLibrary.XMessage
Imports MonitoringLibrary.XViews
Imports MonitoringLibrary.XAccess
Imports MonitoringLibrary.XController
Imports MonitoringLibrary.SSUSetting

Imports BRILAVEL.GENNECT.One.Common.Model

Partial Public Class FormMDI
    Inherits Form
    Implements GENNECTXHelper.IView

#Region " Windows フォーム デザイナによって生成されたコード "

#End Region

    ''' <summary>
    ''' 記録状態に応じたツールバー表示設定
    ''' </summary>
    Private Sub SetToolBar(ByVal IsRecord As Boolean)

        ' With emphasis turned off, the plain look is used: the monitor label is hidden, the
        ' record label shows only while recording, and the method returns before any emphasis
        ' logic runs.
        If ModuleAppSetting.ToolBarEmphasisSetting = False Then

            LabelMonitor.Visible = False
            LabelRecord.Text = My.Resources.FormMDI_Res.Res_Record
            LabelRecord.Visible = IsRecord
            LabelRecord.ForeColor() = Color.Blue
            LabelRecord.BackColor = SystemColors.Control
            ToolBar1.Appearance() = ToolBarAppearance.Normal
            MyBase.BackColor = Color.White

            Return
        End If

        '表示文字設定
        LabelRecord.Visible() = True
        ' In emphasis mode the record label stays visible, and its text and color tell recording
        ' (blue) apart from stopped (yellow).
        If IsRecord Then
            LabelRecord.Text() = My.Resources.FormMDI_Res.Res_Record
            LabelRecord.ForeColor() = Color.Blue
        Else
            LabelRecord.Text() = My.Resources.FormMDI_Res.Res_StopRecord
            LabelRecord.ForeColor() = Color.Yellow
        End If

        ' Without the option flag, only the recording state drives the warning look: when not
        ' recording, the label and the form background turn red and the toolbar goes flat.
        If Module9768Option.IsOptionToolBarEmphasis = False Then

            'デフォルト設定
            If IsRecord Then
                LabelRecord.BackColor() = SystemColors.Control
                ToolBar1.Appearance() = ToolBarAppearance.Normal
                MyBase.BackColor = Color.White
            Else
                LabelRecord.BackColor() = Color.Red
                ToolBar1.Appearance() = ToolBarAppearance.Flat
                MyBase.BackColor = Color.Red
            End If

        Else

            '表示文字設定
            LabelMonitor.Visible() = True
            ' With the option flag the monitor label is shown too, and it uses the same
            ' blue-running and yellow-stopped scheme as the record label.
            If SystemManager.IsMonitoring() Then
                LabelMonitor.Text() = "モニター動作中"
                LabelMonitor.ForeColor() = Color.Blue
            Else
                LabelMonitor.Text() = "モニター停止中"
                LabelMonitor.ForeColor() = Color.Yellow
            End If

            ' The normal look needs recording and monitoring together. If either one is stopped,
            ' for example recording while the monitor is stopped, both labels and the form turn
            ' red.
            If IsRecord AndAlso SystemManager.IsMonitoring Then

                'デフォルト設定
                LabelRecord.BackColor() = SystemColors.Control
                LabelMonitor.BackColor() = SystemColors.Control
                ToolBar1.Appearance() = ToolBarAppearance.Normal
                MyBase.BackColor = Color.White
            Else
                LabelRecord.BackColor() = Color.Red
                LabelMonitor.BackColor() = Color.Red
                ToolBar1.Appearance() = ToolBarAppearance.Flat
                MyBase.BackColor = Color.Red
            End If
        End If
    End Sub


    ''' <summary>
    ''' The setter always calls SetAllControlProperty, so assigning a value, even an unchanged one,
    ''' re-applies the enable state of every control.
    ''' </summary>
    Private Property AllControlDisable() As Boolean
        Get
            Return m_AllControlDisable
        End Get
        Set(ByVal value As Boolean)
            m_AllControlDisable = value
            SetAllControlProperty()
        End Set
    End Property

    ''' <summary>
    ''' Next-collect text is cleared while the map editor is open, while not recording, or while
    ''' auto collect is off. Otherwise it shows the next collect time as HH:mm:ss.
    ''' </summary>
    Private Sub DispNextAutoCollect(ByVal rMan As ClassRecordManager)

        '記録中でない場合，マップエディターを使用中である場合は表示しない
        If InMapEditor() OrElse rMan.IsRecording() = False OrElse rMan.AutoCollect = False Then
            StatusLabelAutoCollect.Text = ""
            Return
        End If

        StatusLabelAutoCollect.Text = My.Resources.FormMDI_Res.Res_NextCollect & rMan.NextCollectDate.ToString("HH:mm:ss")

    End Sub

    Private Sub TimerStatus_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerStatus.Tick
        ' The static value keeps the last clear time across ticks. It starts at DateTime.MinValue,
        ' so the first tick that lands in hour 0 clears the log.
        Static dtimeLogClearCheck As DateTime
        ' The check only runs during the midnight hour, and the 86400-second guard stops every
        ' later tick in that hour from clearing again. For example, a clear at 00:00:05 blocks
        ' clears until just after 00:00:05 the next day.
        If Now.Hour() = 0 Then
            '前回から1日以上経過していれば、ログのクリア処理を入れる
            If (Now - dtimeLogClearCheck).TotalSeconds > 86400 Then
                ClassLog.ClearLog()
                dtimeLogClearCheck = Now
            End If
        End If

        ' The next-collect label and the clock are refreshed on every tick.
        DispNextAutoCollect(SystemManager.GetRecordManager())

        StatusLabelNow.Text() = Now.ToString("HH:mm:ss")
    End Sub

    ''' <summary>
    ''' Turning the timer off also blanks the clock and next-collect labels, so no stale time stays
    ''' on screen. Turning it on repaints them only at the next tick.
    ''' </summary>
    Private Property StatusTimerEnabled() As Boolean
        Get
            Return TimerStatus.Enabled
        End Get
        Set(ByVal value As Boolean)
            TimerStatus.Enabled = value
            If value = False Then
                StatusLabelNow.Text = ""
                StatusLabelAutoCollect.Text = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' Visibility is applied in stages: manage mode first (the map button and all menus,
    ''' recursively), then login mode and option flags, then a fixed block of hides at the end.
    ''' Later assignments win, so that final block overrides anything set above it.
    ''' </summary>
    Private Sub SetVisibleDependentUponManageMode()
        Dim Visible As Boolean = ModuleAppSetting.IsManageMode
        Dim fMenu As MenuItem

        ' The toolbar layout is suspended around the button change so the toolbar is laid out only
        ' once.
        ToolBar1.SuspendLayout()
        BUTTON_MAP.Visible = Visible
        ToolBar1.ResumeLayout()

        For Each fMenu In MainMenu1.MenuItems
            MenuVisibleDependentUponManageMode(fMenu, Visible)
        Next

        '3.00対応
        MenuToolLogout.Visible = ModuleAppSetting.IsLoginMode()
        MenuToolModeChange.Visible = Not ModuleAppSetting.IsLoginMode()

        ' The log display item shares this separator's visibility, which needs both login mode and
        ' manage mode.
        MenuToolBar2.Visible = (ModuleAppSetting.IsLoginMode AndAlso ModuleAppSetting.IsManageMode)
        MenuToolDispLog.Visible = MenuToolBar2.Visible
        MenuToolClient.Visible = False
        MenuToolModbus.Visible = Visible And Module9768Option.IsModbusServerEnabled



        MenuAlarmBar1.Visible = False
        MenuAlarmDelete.Visible = False

        ' 新規メニュー追加
        ' 一括測定の周期一覧で使用
        If Module9768Option.IsOptionBravirexMultiTestEnabled Then
            MenuTokuBravirex.Visible = Visible
        Else
            MenuTokuBravirex.Visible = False
        End If
        MenuFileCombine.Visible = Visible


        'BMS向けCSB000217
        If Module9768Option.IsOptionBMS Then
            MenuHelpOpen.Visible = False
            MenuHelpBar1.Visible = False
        End If


        'イベントファイル表示を実装
        If Module9768Option.IsOptionSoltetiaCityEnabled Then
            MenuEvtFile.Visible = Visible
        End If 'IsOptionSoltetiaCityEnabled

        'HQ向けオプションを作る
        If Module9768Option.IsOptionHQEnabled Then

            MenuAlarmEx.Visible = False
            MenuRec.Visible = False
            BUTTON_SEP31.Visible = False
            BUTTON_SEP32.Visible = False
            BUTTON_REC.Visible = False
            BUTTON_COLLECT.Visible = False
            BUTTON_AUTO.Visible = False
        End If 'IsOptionHQEnabled


        ' ファイルメニューの表示関連
        MenuFileBar1.Visible = False
        MenuFileRoundCollect.Visible = False
        MenuItem34.Visible = False
        MenuFileDetail.Visible = False
        MenuItem17.Visible = False

        MenuFileExportMain.Visible = False
        MenuFileCombine.Visible = False

        ' モニターメニューの表示関連
        MenuMonitorBar.Visible = False
        MenuMonitorSetting.Visible = False

        'アラームメニューの表示関連
        MenuAlarmEx.Visible = False
        MenuAlarmBar1.Visible = False
        MenuAlarmDelete.Visible = False
        MenuItem2.Visible = False
        MenuAllAlarmSetting.Visible = False

        ' ツールメニューの表示関連
        MenuToolLogout.Visible = False
        MenuToolBar2.Visible = False
        MenuToolDispLog.Visible = False
        MenuToolClient.Visible = False
        MenuToolModbus.Visible = False

        ' ヘルプメニューの表示関連
        MenuHelpOpen.Visible = False
        MenuDemandHelpOpen.Visible = False
        MenuHelpBar1.Visible = False
        MenuHelpBar2.Visible = False
        MenuDebugWindow.Visible = False


    End Sub
    ''' <summary>
    ''' A menu item with a Tag is treated as a container: the method recurses into it and leaves its
    ''' own visibility untouched. Items without a Tag get the value directly.
    ''' </summary>
    Private Sub MenuVisibleDependentUponManageMode(ByVal MenuParent As MenuItem, ByVal Visible As Boolean)
        Dim fMenu As MenuItem
        For Each fMenu In MenuParent.MenuItems
            If fMenu.Tag IsNot Nothing Then
                ' タグが設定されている場合は再起呼び出し
                MenuVisibleDependentUponManageMode(fMenu, Visible)
            Else
                ' タグが設定されていない場合は直接値を設定
                fMenu.Visible = Visible
            End If
        Next
    End Sub

    Public Property TopViewButtonVisible() As Boolean
        Get
            Return BUTTON_TOPVIEW.Visible
        End Get
        Set(ByVal value As Boolean)
            BUTTON_TOPVIEW.Visible = value
        End Set
    End Property

    Private Sub WaveButtonVisibleControl()

        ' The static BaseLeft records the record label's original position on the first call, so
        ' repeated calls never stack the offset. For example, base 400 gives 470 when the wave
        ' button shows and 400 when it hides.
        Static BaseLeft As Integer = -1
        If BaseLeft = -1 Then BaseLeft = LabelRecord.Left

        Dim bVal As Boolean = False
        Dim s As ClassMeasModule
        ' The scan stops at the first MODULE_2321 module, and the result stays False when no
        ' module matches.
        For Each s In Me.SystemManager.GetAllMeasModule()
            If s.ModuleType = MODULE_2321 Then
                bVal = True
                Exit For
            End If
        Next

        ' The wave button shows only when at least one module is of type MODULE_2321.
        ToolBar1.Buttons("BUTTON_WAVE").Visible = bVal
        ' The record label moves 70 pixels right to make room for the wave button.
        LabelRecord.Left = CType(IIf(bVal = True, BaseLeft + 70, BaseLeft), Integer)

        '波形表示リストが開いていれば，可視状態を更新
        If frmWaveList.Visible Then
            ' A wave list that is already open is only hidden or shown here; a closed one is never
            ' opened.
            frmWaveList.Visible = bVal
        End If

    End Sub

    ''' <summary>
    ''' フルスクリーン表示状態の取得
    ''' </summary>
    Public Property IsFullScreen() As Boolean
        Get
            Return _IsFullScreen
        End Get
        Private Set(ByVal value As Boolean)
            _IsFullScreen = value
        End Set
    End Property
    ''' <summary>
    ''' フルスクリーンモードに設定する。
    ''' </summary>
    Friend Sub DisplayFullScreen(check As Boolean)
        ' Window state, size and location are saved before any change so that leaving full screen
        ' can restore them. The module list's visibility is recorded, and ActionShowList is called
        ' to hide the list now and to bring it back on exit.
        IsFullScreen = check
        If check Then
            prevFormState = Me.WindowState
            prevFormSize = Me.Size
            prevFormLocation = Me.Location
            ' フルスクリーンの際、リストが表示されていれば隠す
            isListVisible = FormMainView.ModuleListVisible
            If FormMainView.ModuleListVisible Then
                ActionShowList()
            End If

            ' A maximized window is first set to Normal, so the maximize that follows is applied
            ' to the form after its border is removed.
            If Me.WindowState = FormWindowState.Maximized Then
                Me.WindowState = FormWindowState.Normal
            End If
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            Me.WindowState = FormWindowState.Maximized

            SetFullScreenVisible(False)
            Me.Refresh()
        Else
            ' Leaving full screen reverses the steps: Normal first, then the sizable border, the
            ' saved state, size and location.
            If prevFormState = FormWindowState.Maximized Then
                Me.WindowState = FormWindowState.Normal
            End If
            Me.FormBorderStyle = FormBorderStyle.Sizable
            Me.WindowState = prevFormState
            Me.Size = prevFormSize
            Me.Location = prevFormLocation
            SetFullScreenVisible(True)
            ' SetFullScreenVisible(True) shows every top menu unconditionally, so the
            ' mode-dependent visibility has to be re-applied afterward.
            SetVisibleDependentUponManageMode()
            If isListVisible Then
                ActionShowList()
            End If
        End If
    End Sub

    ''' <summary>
    ''' MenuRec stays hidden in both modes. MenuTokuBravirex follows the same option and manage-mode
    ''' rule as SetVisibleDependentUponManageMode.
    ''' </summary>
    Private Sub SetFullScreenVisible(c As Boolean)
        MenuFile.Visible = c
        MenuMonitor.Visible = c
        MenuRec.Visible = False
        MenuAlarm.Visible = c
        MenuTool.Visible = c
        MenuHelp.Visible = c

        ' The option flag, the argument and manage mode must all be true for this menu to show.
        MenuTokuBravirex.Visible = Module9768Option.IsOptionBravirexMultiTestEnabled AndAlso c AndAlso ModuleAppSetting.IsManageMode

        ToolBar1.Visible = c
        StatusStrip1.Visible = c
    End Sub

    ''' <summary>
    ''' フルスクリーン表示状態でアプリケーション終了メニューが選択された
    ''' </summary>
    Friend Sub DisplayFullScreen_AppQuit(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Quitting from full screen goes through the normal exit handler, so both paths share one
        ' exit routine.
        MenuFileExit_Click(sender, e)
    End Sub

    Private Sub SetBootFullScreen()
        ' Full screen at boot follows the saved window setting.
        If ModuleAppSetting.FormMDISetting.FullScreenState Then
            DisplayFullScreen(True)
        End If
        ' The main view's quit items copy the exit menu's text so their labels match it.
        FormMainView.MenuLayoutAppQuit.Text = MenuFileExit.Text
        FormMainView.MenuLayoutAppQuitU.Text = MenuFileExit.Text
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' Hidden buttons are ignored. ButtonFunc is indexed by the button's position in the
        ' toolbar, and a Nothing entry does nothing.
        If e.Button.Visible = True Then
            Dim fAct As ModuleSystem.Delegate_ArgumentIsNothing = Me.ButtonFunc(ToolBar1.Buttons.IndexOf(e.Button))
            If fAct IsNot Nothing Then
                fAct()
            End If
        End If
    End Sub
    Private Sub ActionOpenMap()

        ' Opening the map editor is silently refused while controls are disabled, while a system
        ' function runs, or while external map communication is running.
        If Me.AllControlDisable Then
            Return
        End If

        If Me.SystemManager.IsExecFunction Then
            Return
        End If

        If Me.mMainController.IsExternalCommunicationRunning(MainViewController.CommSubFeatureType.Map) Then
            Return
        End If

        ' Stopping the status timer also clears its labels. Each top menu's visibility is saved by
        ' index in MenuVisible and then hidden; MapEditor_Disposed restores them by the same
        ' index, so the top menu count must not change in between.
        StatusTimerEnabled = False
        CloseChildWindow()
        ToolBar1.Visible = False
        ReDim MenuVisible(Menu.MenuItems.Count - 1)
        For i As Integer = Menu.MenuItems.Count - 1 To 0 Step -1
            MenuVisible(i) = Menu.MenuItems(i).Visible
            Menu.MenuItems(i).Visible = False
        Next

        Me.Text = My.Resources.FormMDI_Res.Res_Dashboard & " - [" & SystemManager.GetConfigurationName() & "]"

        ' The editor flag is set before the system manager is closed.
        SystemManager.InMapEditor() = True
        SystemManager.Close()

        ' The command receives the system manager and this form through these dictionary keys.
        Dim args As New Dictionary(Of String, Object)
        args("systemManager") = Me.SystemManager
        args("FormMDI") = Me

        ' The library's shared settings receive the current system manager and controller before
        ' the editor starts.
        MonitoringLibrary.SSUSetting.SystemManager = Me.SystemManager
        MonitoringLibrary.SSUSetting.RTLoggingMainController = Me.mController

        ' The member snapshot taken here is what IsMeasMemberSettingsChange compares against after
        ' editing.
        Me.Before_AllMeasmember = Me.GetAllMeasMemberSetting

        ' These handlers are attached only for the span of Execute and removed as soon as it
        ' returns.
        AddHandler Me.SystemManager.MapEditClosing, AddressOf Me.MapEditor_FormClosing
        AddHandler Me.SystemManager.MapEditClosed, AddressOf Me.MapEditor_FormClosed
        AddHandler Me.SystemManager.MapEditDisposed, AddressOf Me.MapEditor_Disposed

        Me.mMainController.Execute(Me.mMainController.CommandStartMapEditor, args, Nothing)

        RemoveHandler Me.SystemManager.MapEditClosing, AddressOf Me.MapEditor_FormClosing
        RemoveHandler Me.SystemManager.MapEditClosed, AddressOf Me.MapEditor_FormClosed
        RemoveHandler Me.SystemManager.MapEditDisposed, AddressOf Me.MapEditor_Disposed
    End Sub


    Private Function GetAllMeasMemberSetting() As ClassMeasMemberSetting()

        ' All modules' members are flattened into one array, and each member is renamed
        ' "model#serial#member". For example, model X, serial 123 and member V1 give "X#123#V1".
        ' The array is sized by the sum of every module's MeasMember length.
        Dim result As ClassMeasMemberSetting() = Nothing
        Dim AllModule() As ClassMeasModule = SystemManager.GetAllMeasModule()
        Dim mRecord As New H2300.ClassRecord
        Dim mLowPower As New Module230x.ClassLowPower
        Dim measMember As ClassMeasMemberSetting() = Nothing
        Dim measMemberIndex As Integer = 0

        If AllModule Is Nothing Then
            Return Nothing
        ElseIf AllModule.Length < 0 Then
            Return Nothing
        End If

        Dim ModuleCount As Integer = 0

        For Each tMod As ClassMeasModule In AllModule
            ModuleCount += tMod.MeasMember.Length
        Next

        ReDim result(ModuleCount - 1)

        For Each tMod As ClassMeasModule In AllModule

            ' GetSetting fills measMember for this module, and the same variable is reused for
            ' every module.
            MonitoringLibrary.XHelper.ClassHelper.GetSetting(tMod, mRecord, mLowPower, measMember)

            If AllModule Is Nothing Then
                Continue For
            ElseIf AllModule.Length < 0 Then
                Continue For
            End If

            ' measMemberIndex keeps counting across modules, so each module's members follow the
            ' previous module's members.
            For j As Integer = 0 To measMember.Length - 1
                result(measMemberIndex) = measMember(j)
                result(measMemberIndex).Name = String.Format("{0}#{1}#{2}", _
                  ModuleHelper.GetModelName(tMod), ModuleHelper.GetSerialName(tMod), measMember(j).Name)
                measMemberIndex += 1

            Next
        Next
        Return result
    End Function

    ''' <summary>
    ''' Returns True when the current member names differ from the snapshot. A current
    ''' "model#serial#member" key missing from the snapshot returns True at once. Otherwise the
    ''' counts decide: with a snapshot of 5 and 4 current members that all match, 4 = 4 but 5 ≠ 4,
    ''' so the result is True. Only names are compared.
    ''' </summary>
    Private Function IsMeasMemberSettingsChange() As Boolean

        Dim AllModule() As ClassMeasModule = SystemManager.GetAllMeasModule()
        Dim mRecord As New H2300.ClassRecord
        Dim mLowPower As New Module230x.ClassLowPower
        Dim measMember As ClassMeasMemberSetting() = Nothing
        Dim measMemberIndex As Integer = 0
        Dim nowModuleCount As Integer = 0
        Dim beforeModuleCount As Integer = 0

        If AllModule Is Nothing Then
            Return True
        ElseIf AllModule.Length < 0 Then
            Return True
        End If

        For i As Integer = 0 To AllModule.Length - 1
            Dim selectCount As Integer = 0
            MonitoringLibrary.XHelper.ClassHelper.GetSetting(AllModule(i), mRecord, mLowPower, measMember)

            If AllModule Is Nothing Then
                Continue For
            ElseIf AllModule.Length < 0 Then
                Continue For
            End If


            If measMember IsNot Nothing AndAlso measMember.Length >= 0 Then
                nowModuleCount += measMember.Length

                For j As Integer = 0 To measMember.Length - 1
                    For k As Integer = 0 To Before_AllMeasmember.Length - 1
                        If Before_AllMeasmember(k).Name = String.Format("{0}#{1}#{2}", ModuleHelper.GetModelName(AllModule(i)), ModuleHelper.GetSerialName(AllModule(i)), measMember(j).Name) Then
                            beforeModuleCount += 1
                            Exit For

                        Else
                            ' Reaching the last snapshot entry without a match means this member
                            ' is new.
                            If k = Before_AllMeasmember.Length - 1 Then
                                Return True
                            End If
                        End If
                    Next
                Next

            End If

        Next

        ' No change means every current member matched and every snapshot entry was accounted for.
        If nowModuleCount = beforeModuleCount AndAlso Before_AllMeasmember.Length = beforeModuleCount Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub MapEditor_FormClosing(ByVal sender As Object, _
                                             ByVal e As _
                                                  FormClosingEventArgs)
        ' Any close reason other than a user close or none marks the application as closing, so
        ' MapEditor_Disposed skips re-initialization.
        fAppClosing = If(e.CloseReason = CloseReason.UserClosing OrElse e.CloseReason = CloseReason.None, False, True)
        ' A Yes result keeps the edited combine table and deep-clones it as the new baseline. Any
        ' other result restores the table from the saved clone and skips the layout check.
        If DirectCast(sender, MonitoringLibrary.XViews.MapEditorFunctionFrm).MapEditorController.DlgResult = Windows.Forms.DialogResult.Yes Then
            Me.BeforeCombineTable = DeepClone(Of MonitoringLibrary.XAccess.SSUCombine)(mController.GENNECTXSSU_Combine)
        Else
            mController.GENNECTXSSU_Combine = DeepClone(Of MonitoringLibrary.XAccess.SSUCombine)(Me.BeforeCombineTable)
            Return
        End If

        ' The layout is rewritten only when the member set changed.
        Dim checked As Boolean = IsMeasMemberSettingsChange()

        If checked Then
            UpdateLayoutList()
        End If

    End Sub

    Private Sub UpdateLayoutList()
        ' A temporary layout manager loads the current layout file. For each monitor entry whose
        ' ComID and ModuleID match a module, ItemEnabled is reset to ones sized to that module's
        ' members; for example, 3 members give {1,1,1}.
        LayoutManager = New ClassLayoutManager(SystemManager)
        AddHandler LayoutManager.LoadLayoutEvent, AddressOf LayoutManager_LoadLayoutEvent
        LayoutManager.CurrentLayout = ClassCurrentLayout.Load()
        Dim currLayoutName As String = LayoutManager.CurrentLayout.CurrentLayoutName
        Dim currLayout As ClassLayoutSave = LayoutManager.ReadLayoutXmlFile(LayoutManager.CurrentLayout.CurrentLayoutName)
        Dim LayoutReadErrorMsg As String = "{0} はファイル読み込みエラーが発生したため復元できません。"
        Dim allCom() As ClassComModule = SystemManager.GetAllComModule()
        Dim allModule() As ClassMeasModule = Nothing
        ' An unreadable layout file only shows a warning, and nothing is written back.
        If currLayout Is Nothing Then
            MsgBox(String.Format(LayoutReadErrorMsg, currLayoutName), MsgBoxStyle.Exclamation)
        ElseIf allCom IsNot Nothing Then
            For com_i As Integer = 0 To allCom.Length - 1
                allModule = allCom(com_i).GetAllMeasModule()
                If allModule IsNot Nothing Then
                    For i As Integer = 0 To allModule.Length - 1
                        If currLayout.MonitorData IsNot Nothing AndAlso currLayout.MonitorData.Count > 0 Then
                            For j As Integer = 0 To currLayout.MonitorData.Count - 1
                                If allModule(i).ComID = currLayout.MonitorData(j).ComID AndAlso allModule(i).ModuleID = currLayout.MonitorData(j).ModuleID Then
                                    currLayout.MonitorData(j).ItemEnabled = New Integer(allModule(i).MeasMember.Length - 1) {}
                                    For k As Integer = 0 To currLayout.MonitorData(j).ItemEnabled.Length - 1
                                        currLayout.MonitorData(j).ItemEnabled(k) = 1
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If
            Next
            ' The updated layout is saved back under its own name in the layout settings folder.
            ObjectSerialize(SystemManager.GetLayoutSettingPath(True) & currLayoutName & ".xml", currLayout, True)
        End If
        'SystemManagerにLayoutPictureBoxを渡す
        SystemManager.LayoutOwnerControl = New ScrollableControl()
        SystemManager.LayoutPictureBox = New PictureBox()
        ' The temporary manager is unhooked, closed and released, so it lives only for this call.
        RemoveHandler LayoutManager.LoadLayoutEvent, AddressOf LayoutManager_LoadLayoutEvent
        LayoutManager.Close()
        LayoutManager = Nothing
    End Sub

    Private Sub MapEditor_FormClosed(ByVal sender As Object, _
                                                             ByVal e As _
                                                                  FormClosedEventArgs)
        ' The layout suspended here is resumed at the end of MapEditor_Disposed.
        Me.SuspendLayout()
    End Sub

    Private Sub MapEditor_Disposed(ByVal sender As Object, ByVal e As _
                                                                  EventArgs)

        ' Nothing is rebuilt when the application itself is closing.
        If fAppClosing = True Then
            Return
        End If
        'SystemManagerインスタンスを作り直す
        mMainController.RTMainController.LoadInstrumentsChannels(SystemManager, mMainController)
        'マップエディター
        SystemManager.InMapEditor() = False
        ' The editor flag is cleared and the system manager reopened after the instruments and
        ' channels are reloaded.
        SystemManager.Open()

        'ComModuleNoの差し替え
        Dim hiocom As New BRILAVEL.GENNECT.One.Common.Model.LanInterface()
        ' Each non-empty LAN entry is looked up in the combine table by instrument and serial. A
        ' zero com or module number means no mapping. A mapped module gets the entry's model and
        ' serial names.
        If mMainController.Model.RepositoryInterface.LanRepository IsNot Nothing Then
            For i = 0 To mMainController.Model.RepositoryInterface.LanRepository.Count - 1
                hiocom = mMainController.Model.RepositoryInterface.LanRepository.Item(i)
                If hiocom.IsEmpty = False Then
                    Dim comNo As Integer, modNo As Integer
                    CType(Me.mController.GENNECTXSSU_Combine, MonitoringLibrary.XAccess.SSUCombine).GetComModID(CType(hiocom, BRILAVEL.GENNECT.One.Common.Model.IInstInterface).Instrument, CType(hiocom, BRILAVEL.GENNECT.One.Common.Model.IInstInterface).Serial,
                                                                                                                 comNo, modNo)
                    If comNo <> 0 AndAlso modNo <> 0 Then
                        Dim mMod As ClassMeasModule = SystemManager.GetMeasModule(comNo, modNo)
                        If mMod IsNot Nothing Then
                            'Modelが変わっていれば差し替え
                            ModuleHelper.SetModelName(mMod, CType(hiocom, BRILAVEL.GENNECT.One.Common.Model.IInstInterface).Instrument)
                            ModuleHelper.SetSerialName(mMod, CType(hiocom, BRILAVEL.GENNECT.One.Common.Model.IInstInterface).Serial)
                        End If
                    End If
                End If
            Next
        End If


        ' Menus are restored by index from the array saved in ActionOpenMap. The mode-dependent
        ' pass that follows can still override them.
        For k As Integer = 0 To Menu.MenuItems.Count - 1
            Menu.MenuItems(k).Visible = MenuVisible(k)
        Next
        MenuVisible = Nothing
        SetVisibleDependentUponManageMode()


        ' The toolbar and child windows come back and control state is re-applied before layout
        ' resumes and the status timer restarts.
        ToolBar1.Visible = True
        OpenChildWindow(False)
        SetAllControlProperty()
        Me.ResumeLayout()
        StatusTimerEnabled = True
    End Sub


    ''' <summary>
    ''' マッピング設定を元に従来の GENNECTXSSU_Combine と同等のテーブルを作る
    ''' </summary>
    Public Sub MakeCombineTable()
        ' No product info means no combine rows are built.
        Dim lst As List(Of Dictionary(Of String, Object)) = Me.mMainController.RTMainController.productInfo
        If (lst Is Nothing OrElse lst.Count < 1) Then
            Return
        End If


        ' マッピング設定を参照
        For Each p In lst
            ' Channels are looked up by the key "model#serial". Entries with no channels, or with
            ' a model type of -1, are skipped.
            Dim hashKey = String.Format("{0}#{1}", p("model"), p("serial"))
            Dim ch_list = Me.mMainController.RTMainController.selectedChannels_model(hashKey)
            Dim t1 = SysDefine.GetModelModuleType(DirectCast(p("model"), String))
            If ch_list Is Nothing OrElse t1 = -1 Then
                '２次元テーブルへ追加できない情報
                Continue For
            End If

            'model/serial から, マッピング情報にあるモジュール型を取得
            Dim SmartSMod = Me.SystemManager.GetAllMeasModule()
            Dim fmodel = DirectCast(p("model"), String)
            Dim fserial = DirectCast(p("serial"), String)
            Dim found As ClassMeasModule = Nothing

            For Each m As ClassMeasModule In SmartSMod
                ' A module matches only when its InternalID equals the hash code of the same
                ' "model#serial" string. The first match is used, and entries with no match add
                ' nothing.
                If m.InternalID = String.Format("{0}#{1}", fmodel, fserial).GetHashCode() Then
                    found = m
                    Exit For
                End If
            Next
            If found IsNot Nothing Then
                '２次元テーブルに記述する
                Me.AddGENNECTXSSU_CombineList(p, ch_list, found)
            End If

        Next

    End Sub

End Class
