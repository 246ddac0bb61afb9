' Handles the main MDI window's menus, toolbar actions and tray icon. Popup handlers enable,
' disable or hide items from the current recording, monitoring, option and management-mode state
' each time a menu opens. Most click handlers open a modal dialog built with SystemManager and
' dispose it afterwards, and some bracket the dialog with SetBackGroundFunction(False) and
' SetBackGroundFunction(True). The module-list commands share one flow: InputBox prompts repeat
' until a name passes CheckFolderString and CheckName or the user enters nothing.
' CreateModuleListMenu rebuilds the change, delete and copy submenus with each item's Text set to
' a list name, which the dynamically attached click handlers read back from the sender. Mode
' switching, logout and tray minimise/restore update shared login, mode and window state before
' the form is refreshed or closed.
#Region " Imports "

Imports System.IO

Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite.Lib.ModuleString
Imports Brilavel.SmartSite.Lib.Module9768Option
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.LibLayout

Imports GENNECTXHelper

#End Region

Partial Public Class FormMDI
    Inherits Form
    Implements IView

#Region " Fields "

#End Region

#Region " Events "

#Region " Menu Popup "

    ' [ファイル]クリック時
    Private Sub MenuFile_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles MenuFile.Popup

        ' A single read of IsExecFunction decides all four items below, so while a function is
        ' executing the map, edit, change and detail commands cannot be chosen; the rest of the
        ' File menu is left as it is.
        Dim fExecFunc As Boolean = SystemManager.IsExecFunction

        MenuFileMap.Enabled = Not fExecFunc
        MenuFileEdit.Enabled = Not fExecFunc
        MenuFileChange.Enabled = Not fExecFunc
        MenuFileDetail.Enabled = Not fExecFunc

    End Sub

    ' [ツール]クリック時
    Private Sub MenuTool_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles MenuTool.Popup

        ' Read once per popup, so the caption and enabled state match the stored mode setting at
        ' the moment the menu opens.
        Dim ManageSetting As ClassSSUSetting.StructManageModeSetting = ModuleAppSetting.ManageModeSetting

        ' モード変更
        If ManageSetting.fManageMode Then
            MenuToolModeChange.Text = My.Resources.FormMDI_Res.Res_ModeChange1
        Else
            MenuToolModeChange.Text = My.Resources.FormMDI_Res.Res_ModeChange2
        End If
        ' With only one mode in use the switch item stays visible but greyed out, whatever caption
        ' was picked above.
        MenuToolModeChange.Enabled = ManageSetting.fUseTwoMode

    End Sub

    ' [ヘルプ]クリック時
    Private Sub MenuHelp_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles MenuHelp.Popup

        'テストツールのサブメニューは内部モードの時に表示する
        MenuTestTool.Visible = SysMain.DispToolMenu
        'バージョンアップサブメニュー
        MenuVerup.Visible = SysMain.DispToolMenu

        '2354デマンドオプション使用の場合のみ表示
        MenuDemandHelpOpen.Visible = IsDemandFuncEnabled()

    End Sub

#End Region

#Region " ファイル "

    ' [ファイル]-[動作確認]クリック時
    Private Sub MenuFileDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFileDetail.Click

        ' Background processing is off for the whole life of the modal dialog and is switched back
        ' on only after SetAllControlProperty has run, so the two calls must stay paired around
        ' the dialog.
        SystemManager.SetBackGroundFunction(False)
        Dim Dialog As New DialogCommDetail(SystemManager)
        Dialog.ShowDialog()
        Dialog.Dispose()
        SetAllControlProperty()
        SystemManager.SetBackGroundFunction(True)

    End Sub

    ' [ファイル]-[組み込みマップ表示]
    Private Sub MenuFileMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFileMap.Click

        Call ActionOpenMap()

    End Sub

    ' [ファイル]-[モジュール一覧]クリック時
    Private Sub MenuFileListShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFileListShow.Click

        ' ActionShowList toggles visibility, so this check makes the menu command show-only:
        ' choosing it while the list is already visible does nothing instead of hiding it.
        If Not FormMainView.ModuleListVisible = True Then Call ActionShowList()

    End Sub

    ' [ファイル]-[終了]クリック時
    Private Sub MenuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFileExit.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' [ファイル]-[全モジュール一覧]クリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MenuFileAllView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFileAllView.Click

        Dim Dialog As New FormAllModuleList(SystemManager)
        Dialog.ShowDialog()
        Dialog.Dispose()

    End Sub

    ''' <summary>
    ''' [ファイル]-[エクスポート]クリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MenuFileExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuFileExport.Click

        Dim Dialog As New FormExport(SystemManager)
        Dialog.ShowDialog()
        Dialog.Dispose()

    End Sub

#Region " Module List "

    'ファイル-新規リスト作成クリック時
    Private Sub MenuFileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFileNew.Click

        Dim BufString As String
        Dim Msg As String

        Msg = MenuFileNew.Text
        ' Drops the last three characters of the menu caption to use as the InputBox title, e.g. a
        ' caption of "New..." (6 characters) becomes "New"; a caption shorter than three
        ' characters would make Remove throw.
        Msg = Msg.Remove(Len(Msg) - 3, 3)

        ' The loop re-prompts only when a non-empty name fails CheckFolderString or CheckName; an
        ' empty or all-blank answer, which is also what Cancel returns, leaves the loop without
        ' creating anything.
        Do
            BufString = Trim$(InputBox(My.Resources.FormMDI_Res.Res_InputFileNew, Msg))
            If BufString <> "" Then
                ' AndAlso means CheckName and its already-exists message are skipped whenever
                ' CheckFolderString rejects the name.
                If CheckFolderString(BufString, True) AndAlso CheckName(BufString) Then
                    ' モジュールリストの作成
                    Call ChangeModuleList(BufString)
                Else
                    Continue Do
                End If
            End If

            Exit Do

        Loop

    End Sub

    'ファイル-名前変更クリック時
    Private Sub MenuFileRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFileRename.Click

        Dim ModuleListName As String
        Dim BufString As String
        Dim DefaultString As String
        Dim Msg As String
        Dim MenuString As String

        ' The current list name is shown in the prompt text and offered as the default answer on
        ' every retry.
        ModuleListName = SystemManager.GetConfigurationName()   ' iniファイル読込み
        ' InputBoxに表示する文意
        Msg = My.Resources.FormMDI_Res.Res_FileRename1 + ControlChars.CrLf + ControlChars.CrLf _
            + My.Resources.FormMDI_Res.Res_CurModListName + ModuleListName + ControlChars.CrLf
        ' InputBoxのタイトルに表示する文字列
        MenuString = MenuFileRename.Text
        MenuString = MenuString.Remove(Len(MenuString) - 3, 3)
        Do
            ' Reset on each pass, so after a rejected name the box offers the current list name
            ' again rather than the rejected text.
            DefaultString = ModuleListName
            BufString = Trim$(InputBox(Msg, MenuString, DefaultString))

            If BufString <> "" Then
                ' Confirming the unchanged default fails CheckName, because that list's folder
                ' under Settings already exists, so the prompt comes back.
                If CheckFolderString(BufString, True) AndAlso CheckName(BufString) Then
                    ' The menus are rebuilt only when RenameConfiguration reports success; a
                    ' failed rename leaves the loop with the old menu untouched.
                    If SystemManager.RenameConfiguration(BufString, True) Then '実行
                        SetAllControlProperty()
                        CreateModuleListMenu()
                    End If
                Else
                    Continue Do
                End If
            End If

            Exit Do

        Loop   ' ユーザーが[キャンセル]をクリックするまでループします。

    End Sub

    ''' <summary>
    ''' Click target of every list item CreateModuleListMenu appends to the copy submenu; the
    ''' clicked item's Text is the source list name, and nothing happens unless the user answers Yes
    ''' to the warning, whose default button is No.
    ''' </summary>
    Private Sub MenuFileCopyList_Click(ByVal sender As Object, ByVal e As EventArgs)

        If MsgBox(My.Resources.FormMDI_Res.Res_CopyListAttention, _
                  MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, _
                  MenuFileCopy.Text) <> MsgBoxResult.Yes Then Return

        Dim BufString As String
        Dim strMenu As String
        Dim DefaultString As String
        Dim strOriginalFolder As String

        strOriginalFolder = CType(sender, MenuItem).Text
        ' Unlike rename, the prompt starts empty on every retry, since the copy must get a new
        ' name.
        DefaultString = ""

        strMenu = My.Resources.FormMDI_Res.Res_InputFileNew + ControlChars.CrLf + ControlChars.CrLf + _
            My.Resources.FormMDI_Res.Res_CopyFromModListName + strOriginalFolder

        Do
            BufString = Trim$(InputBox(strMenu, MenuFileCopy.Text, DefaultString))

            If BufString <> "" Then
                If CheckFolderString(BufString, True) AndAlso CheckName(BufString) Then
                    ' The program switches to the new copy only after CopyConfiguration reports
                    ' success.
                    If SystemManager.CopyConfiguration(strOriginalFolder, BufString, True) = True Then '実行
                        ChangeModuleList(BufString)
                    End If
                Else
                    Continue Do
                End If
            End If

            Exit Do

        Loop   ' ユーザーが[キャンセル]をクリックするまでループします。

    End Sub

    'ファイル-クリックしたリストに変更
    Private Sub MenuFileChangeList_Click(ByVal sender As Object, ByVal e As EventArgs)

        ' The item text is a list name because CreateModuleListMenu builds every select item from
        ' the configuration list.
        Dim targetMenuItem As MenuItem = CType(sender, MenuItem)
        ChangeModuleList(targetMenuItem.Text)

    End Sub

    ''' <summary>
    ''' Delete handler for the items cloned in CreateModuleListMenu; the list named by the item's
    ''' text reaches DeleteModuleList only after a Yes, with No as the default button.
    ''' </summary>
    Private Sub MenuFileDeleteList_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim selectFolder As String = CType(sender, MenuItem).Text
        If MsgBox(String.Format(My.Resources.FormMDI_Res.Res_FileDeleteList, selectFolder), _
                  MsgBoxStyle.Information Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, _
                  Nothing) = MsgBoxResult.Yes Then

            DeleteModuleList(selectFolder)

        End If

    End Sub

    ''' <summary>
    ''' Returns False, after warning the user, when a folder named s already exists under Settings,
    ''' e.g. s = "Line1" checks AppPathYen + "Settings\Line1"; the path is plain concatenation, so
    ''' AppPathYen must already end with a separator.
    ''' </summary>
    Private Function CheckName(ByVal s As String) As Boolean

        If Directory.Exists(AppPathYen + "Settings\" + s) = True Then
            MsgBox(String.Format(My.Resources.FormMDI_Res.Res_FileAlreadyExist, s), MsgBoxStyle.Exclamation)
            Return False
        End If

        Return True

    End Function

    Private Sub CreateModuleListMenu()

        Dim stModListName As String
        Dim stModListItems() As String
        Dim i As Integer

        Dim mSelect() As MenuItem = Nothing
        Dim mDelete() As MenuItem = Nothing
        Dim mCopy() As MenuItem = Nothing

        stModListName = SystemManager.GetConfigurationName     'iniファイル読込み
        stModListItems = SystemManager.GetConfigurationList 'iniファイル読込み

        ' With an empty configuration list GetUpperBound(0) is -1, ReDim gives zero-length arrays,
        ' the loop never runs and the submenus get no list items, the copy submenu keeping only
        ' its two fixed entries.
        ReDim mSelect(stModListItems.GetUpperBound(0))
        ReDim mDelete(stModListItems.GetUpperBound(0))
        ReDim mCopy(stModListItems.GetUpperBound(0))

        For i = 0 To mSelect.GetUpperBound(0)

            mSelect(i) = New MenuItem(stModListItems(i))
            ' The list in use is checked and disabled by exact name match, so it cannot be chosen
            ' again from the change submenu.
            If stModListItems(i) = stModListName Then
                mSelect(i).Checked = True
                mSelect(i).Enabled = False
            End If
            ' Cloned from the select item before any handler is attached, so the delete item
            ' inherits its checked and disabled state and the list in use cannot be deleted here;
            ' the copy item is built fresh and stays enabled, so the current list can still be
            ' copied.
            mDelete(i) = mSelect(i).CloneMenu
            mCopy(i) = New MenuItem(stModListItems(i))

            ' クリックした項目に応じた処理を行う
            AddHandler mSelect(i).Click, AddressOf MenuFileChangeList_Click
            AddHandler mDelete(i).Click, AddressOf MenuFileDeleteList_Click
            AddHandler mCopy(i).Click, AddressOf MenuFileCopyList_Click

        Next

#Region " Make Menu "
        ' ファイル-変更
        With MenuFileChange
            ' Clearing first lets this method be rerun, for example after a rename, without items
            ' piling up.
            .MenuItems.Clear()
            .MenuItems.AddRange(mSelect)
        End With
        ' ファイル-リスト削除
        With MenuFileDelete
            .MenuItems.Clear()
            .MenuItems.AddRange(mDelete)
        End With
        ' ファイル-リストコピー
        With MenuFileCopy
            ' The first two entries of the copy submenu are fixed items that are kept and re-added
            ' ahead of the list items, so this submenu must already hold at least two items before
            ' the first call.
            Dim m0 As MenuItem = .MenuItems.Item(0)
            Dim m1 As MenuItem = .MenuItems.Item(1)
            .MenuItems.Clear()
            .MenuItems.Add(m0)
            .MenuItems.Add(m1)
            .MenuItems.AddRange(mCopy)
        End With

#End Region

    End Sub

#End Region

    ' [ファイル]-[複数ブロック-収集]クリック:データ収集(複数ﾌﾞﾛｯｸｵﾌﾟｼｮﾝがある場合)
    Private Sub MenuFileRoundCollect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuFileRoundCollect.Click

        Dim Dialog As New FormRoundCollect(SystemManager)
        Dialog.ShowDialog()
        Dialog.Dispose()

    End Sub

    ' [ファイル]-[リスト結合]クリック(複数ﾌﾞﾛｯｸｵﾌﾟｼｮﾝがない場合)
    Private Sub MenuFileCombine_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuFileCombine.Click

        ' The list name is captured before the dialog runs and reapplied through ChangeModuleList
        ' only when the dialog returned OK, after it has been disposed.
        Dim stModName As String = SystemManager.GetConfigurationName
        Dim Mode As Boolean = False

        Dim Dialog As New FormModuleListCombine(SystemManager)
        If Dialog.ShowDialog() = DialogResult.OK Then
            Mode = True
        End If
        Dialog.Dispose()

        If Mode = True Then
            ChangeModuleList(stModName) 'メニューの選択反映
        End If

    End Sub

    ' [ファイル]-[バックアップ]クリック時
    Private Sub MenuListBackUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuListBackUp.Click

        Dim Dialog As New FormSettingBackUp(False, SystemManager)
        Dialog.ShowDialog()
        Dialog.Dispose()

    End Sub

    ' [ファイル]-[リストア]
    Private Sub MenuListRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuListRestore.Click

        Dim Dialog As FormSettingBackUp

        Dialog = New FormSettingBackUp(True, SystemManager)
        Dialog.ShowDialog()

        ' The dialog's result properties are all read before Dispose at the end; an fActive value
        ' other than 1 or 2 restores nothing here.
        If Dialog.ResultOK = True Then 'リストア確定の場合
            If Dialog.fActive = 1 Then
                ' For a non-module-list ini restore, the list chosen in the dialog becomes
                ' current; otherwise the current list is reloaded under its own name.
                If Dialog.RadioOneInfo = True Then 'モジュールリスト以外のiniリストアの場合
                    ChangeModuleList(Dialog.ModListBoxInfo)
                Else 'モジュールリストのiniデータのリストアの場合
                    ChangeModuleList(SystemManager.GetConfigurationName)
                End If
            ElseIf Dialog.fActive = 2 Then 'ファイルリストアの場合
                ' Source and Target are assigned first, then RestoreModuleList receives
                ' RestoreFunc as a delegate taking no arguments, so both paths are already in
                ' place whenever that delegate runs.
                Source = Path.Combine(Dialog.RefPath, SystemManager.GetConfigurationName) '復帰元のフォルダリスト名
                Target = AppPathYen + "Settings\" + SystemManager.GetConfigurationName '復帰先のフォルダリスト名 
                Call RestoreModuleList(SystemManager.GetConfigurationName(), New ModuleSystem.Delegate_ArgumentIsNothing(AddressOf RestoreFunc))
            End If
        End If
        Dialog.Dispose()

    End Sub

#Region " Monitor "

    ' [ファイル]-[モニタリング開始]
    Private Sub MenuMonitorStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuMonitorStart.Click

        Call ActionMonitor()

    End Sub

    ' [ファイル]-[モニタリング設定]クリック時
    Private Sub MenuMonitorSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuMonitorSetting.Click

        Dim Dialog As New DialogMonitorSetting(SystemManager)
        Dialog.ShowDialog()
        Dialog.Dispose()

    End Sub

#End Region ' Monitor

#End Region

#Region " 記録 "

    ' [記録]クリック時
    Private Sub MenuRec_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles MenuRec.Popup

        ' 記録を実行しているかの値を取得
        Dim visibleFlag As Boolean = SystemManager.IsRecording()

        '再読込みを記録中のみ選択可にする
        MenuRecCollectSetting.Enabled = visibleFlag   ' 再読込み
        MenuRecCollect.Enabled = visibleFlag          ' 現在値収集
        MenuRecCollectBlock.Enabled = visibleFlag     ' 複数⇒単一収集
        MenuRecOpt9688.Enabled = visibleFlag          ' 9688オプション
        MenuRecOptMail.Enabled = visibleFlag          ' メール通知オプション
        MenuRecOptCsv.Enabled = visibleFlag           ' CSVオプション
        ' Called after the general enables so that, in management mode, its own enabled and
        ' visible settings for the 2354 items are the ones that remain.
        Menu2354VisibleControl()                      ' MenuRecWrite2354Config.Enabled Control

        Dim Visible As Boolean
        ' The option items are visible only when the record option is enabled and the application
        ' is in management mode; in every other case Visible is False.
        Visible = If(Module9768Option.IsOptionRecordEnabled(), ModuleAppSetting.IsManageMode, False) 'Modify 2009/08/13
        MenuRecOptBar.Visible = Visible               ' MenuRecOptBar
        MenuRecOpt9688.Visible = Visible              ' MenuRecOpt9688
        MenuRecOptMail.Visible = Visible              ' MenuRecOptMail
        MenuRecOptCsv.Visible = Visible               ' MenuRecOptCsv

        'PVオプションのある無し判断を設定ファイルから行うように修正
        If Module9768Option.IsOptionPVEnabled AndAlso ModuleAppSetting.IsManageMode Then
            ' 上位共通データ収集状態と無関係にCSV保存可能とする  2010/9/13
            MenuRecOptBar.Visible = True
            ' This override must stay after the lines above: with the PV option in management mode
            ' the CSV item is shown and enabled even when nothing is recording, e.g. visibleFlag
            ' False still ends with MenuRecOptCsv.Enabled True.
            MenuRecOptCsv.Visible = True
            MenuRecOptCsv.Enabled = True
        End If
        ' 複数記録開始オプション
        Visible = If(Module9768Option.IsOptionMultiTestEnabled, ModuleAppSetting.IsManageMode, False)
        ' Same pattern for multi-record: the item and its bar appear only with the multi-test
        ' option in management mode.
        MenuRecMultiRecord.Visible = Visible
        MenuRecMultiRecordBar.Visible = Visible
    End Sub

    ' [記録]-[Hrpファイルビューア]クリック時
    Private Sub MenuRecViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuRecViewer.Click

        Dim strHrpFile As String = String.Empty
        If SystemManager.IsRecording() = True Then
            ' When not recording, the viewer is opened with an empty file name.
            strHrpFile = SystemManager.GetRecordManager.HrpFile
        End If
        Call ModuleApp.OpenSmartSiteViewer(strHrpFile, Nothing)

    End Sub

    ' [記録]-[記録開始][停止]クリック時
    Private Sub MenuRecStartStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuRecStartStop.Click

        Call ActionRecord()

    End Sub

    ' [記録]-[収集]クリック時
    Private Sub MenuRecCollect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuRecCollect.Click

        Call ActionCollect()

    End Sub

    ' [記録]-[複数ブロック]-[収集]クリック時
    Private Sub MenuRecCollectBlock_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuRecCollectBlock.Click

        Call ActionBlockCollect()

    End Sub

    Private Sub ActionBlockCollect()

        If MsgBox(My.Resources.FormMDI_Res.Res_BlockCollect1 + ControlChars.CrLf + ControlChars.CrLf + _
                  My.Resources.FormMDI_Res.Res_BlockCollect2 + ControlChars.CrLf + _
                  My.Resources.FormMDI_Res.Res_BlockCollect3 + ControlChars.CrLf + _
                  My.Resources.FormMDI_Res.Res_BlockCollect4 + ControlChars.CrLf + ControlChars.CrLf + _
                  My.Resources.FormMDI_Res.Res_BlockCollect5, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then

            ' Collection with True runs only after OK on the multi-line confirmation; Cancel or
            ' closing the box does nothing.
            SystemManager.GetRecordManager.DataCollect(True)
        End If

    End Sub

    Private Sub ActionAutoCollect()

        Dim RecordManager As ClassRecordManager = SystemManager.GetRecordManager()

        If RecordManager.AutoCollect = True Then
            If MsgBox(My.Resources.FormMDI_Res.Res_AskAutoCollectOff, _
                      MsgBoxStyle.Question + _
                      MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                ' Turning auto collect off needs confirmation, turning it on does not; on refusal
                ' the toolbar button's Pushed state is set back to the unchanged value, True, so
                ' the button shows the still-active state again.
                ToolBar1.Buttons("BUTTON_AUTO").Pushed = RecordManager.AutoCollect
                Exit Sub
            End If
        End If

        ' The flag flips, controls are refreshed through SetAllControlProperty, and the log
        ' records the new state, e.g. "Auto collect OFF" after a confirmed switch-off.
        RecordManager.AutoCollect = Not RecordManager.AutoCollect
        Call SetAllControlProperty()
        ClassLog.OutLog("Auto collect " + CStr(IIf(RecordManager.AutoCollect, "ON", "OFF")), 0)
    End Sub

    Private Sub ActionShowList()

        Dim stVisible As Boolean = FormMainView.ModuleListVisible

        ' Flips module list visibility on the main view and then calls SetAllControlProperty; the
        ' same routine hides the list when it is showing.
        stVisible = Not stVisible

        FormMainView.ModuleListVisible = stVisible
        Call SetAllControlProperty()

    End Sub

    Private Sub ActionCheck()

        ' Returns silently while all controls are disabled or a function is executing, so the
        ' check dialog never opens during another operation.
        If AllControlDisable = True Then Exit Sub
        If SystemManager.IsExecFunction = True Then Exit Sub

        ' Background processing is suspended around the modal check dialog, and
        ' WaveButtonVisibleControl runs only after it is switched back on.
        SystemManager.SetBackGroundFunction(False)
        Dim formComCheck As New FormComCheck(SystemManager)
        formComCheck.ShowDialog()
        formComCheck.Dispose()
        SystemManager.SetBackGroundFunction(True)
        Call WaveButtonVisibleControl()

    End Sub

    Private Sub ActionTopView()

        LayoutManager.LoadLayout(ClassLayoutManager.TOP_LAYOUT_VIEW, False)

    End Sub

    Public Sub LayoutManager_LoadLayoutEvent(ByVal layoutNameEventArgs As LayoutNameEventArgs)
        Me.FormMainView.LabelCurrentLayoutName.Text = layoutNameEventArgs.LayoutName
    End Sub

    ' 波形選択ボタンがクリックされた場合の処理 2006/12/01
    Private Sub ActionWaveSelect()

        ' The wave list form is only made visible here, never created; while the field is Nothing
        ' the command does nothing.
        If Me.frmWaveList IsNot Nothing Then
            frmWaveList.Visible = True
        End If
    End Sub

    ' [記録]-[収集設定]クリック時
    Private Sub MenuRecCollectSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuRecCollectSetting.Click

        Dim Dialog As New FormCollect(SystemManager)
        Dialog.ShowDialog()
        Dialog.Dispose()
        Call SetAllControlProperty()

    End Sub

    ' [記録]-[時刻同期]クリック時
    Private Sub MenuRecTimeAdjust_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuRecTimeAdjust.Click

        Dim Dialog As New FormTimeAdjust(SystemManager)
        Dialog.ShowDialog()
        Dialog.Dispose()
    End Sub

    ' [记录]-[写入2354设定]
    Private Sub Menu2354WriteConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu2354WriteConfig.Click

        ' Background processing is suspended for the modal write dialog, which is built with True
        ' and no SystemManager, and resumed once it closes.
        SystemManager.SetBackGroundFunction(False)
        Dim Dialog As New Form2354WriteConfigToCF(True, Nothing)
        Dialog.ShowDialog()
        Dialog.Dispose()
        SystemManager.SetBackGroundFunction(True)

    End Sub

    ' [记录]-[读入2354记录数据]
    Private Sub Menu2354ReadCFRecordData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu2354ReadCFRecordData.Click

        Dim Dialog As New Form2354ReadCF(SystemManager)
        Dialog.ShowDialog()
        Dialog.Dispose()

    End Sub

    ''' <summary>
    ''' Only in management mode. The 2354 items are shown only when some communication module is of
    ''' type 2354.
    ''' </summary>
    Private Sub Menu2354VisibleControl()

        ' Outside management mode this returns at once, so the 2354 items keep whatever state they
        ' already had.
        If ModuleAppSetting.IsManageMode = False Then Exit Sub ' 試験系で運用する場合のvisible

        Dim fUse2354 As Boolean = False
        ' The scan stops at the first communication module of type MODULE_2354; with no modules
        ' fUse2354 stays False.
        For Each ComModule As ClassComModule In SystemManager.GetAllComModule
            If ComModule.ModuleType = MODULE_2354 Then
                fUse2354 = True
                Exit For
            End If
        Next

        Dim fEnable As Boolean = True   ' 常に有効とする指示 20190710
        ' The items are disabled only when a 2354 module exists and data collection is running;
        ' e.g. collecting with no 2354 module leaves them enabled, though hidden.
        If fUse2354 And (SystemManager.IsDataCollecting = True) Then fEnable = False

        Menu2354WriteConfig.Enabled = fEnable
        Menu2354ReadCFRecordData.Enabled = fEnable
        MenuBar2354.Enabled = fEnable

        ' Visibility depends only on whether a 2354 module is present, independent of the enabled
        ' state above.
        Menu2354WriteConfig.Visible = fUse2354
        Menu2354ReadCFRecordData.Visible = fUse2354
        MenuBar2354.Visible = fUse2354

    End Sub

#End Region ' 記録

#Region " Alarm "

    ' [アラーム]クリック時
    Private Sub MenuAlarm_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles MenuAlarm.Popup

        ' アラーム-6566ウォッチの表示・非表示
        Dim fVisible As Boolean = ModuleAppSetting.HighLevelSetting.fDispIntAlarmWatch
        ' The separator and the watch item share one setting, so they appear and disappear
        ' together.
        MenuAlarm2342Bar.Visible = fVisible
        MenuAlarmIntAlarm.Visible = fVisible

        'モニタリング中は押せなくする。
        MenuAlarmIntAlarm.Enabled = Not SystemManager.IsMonitoring

        'オプションの無し有り判断を設定ファイルから行う 2010/02/03
        If Not Module9768Option.IsOptionShowAlarmSetting Then
            ' This only hides the items; nothing in this handler makes them visible again when the
            ' option is enabled.
            MenuItem2.Visible = False
            MenuAllAlarmSetting.Visible = False
        End If

    End Sub

    ' [アラーム]-[アラーム値一覧]クリック時
    Private Sub MenuAlarmList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAlarmList.Click
        ' The alarm list form is only shown if it already exists; otherwise the click has no
        ' effect.
        If Me.frmAlarmList IsNot Nothing Then
            Me.frmAlarmList.Visible = True
        End If
    End Sub

    ' [アラーム]-[設定]クリック時
    Private Sub MenuAlarmSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAlarmSetting.Click

        Dim Dialog As New DialogAlarmSetting(SystemManager)
        Dialog.ShowDialog()
        Dialog.Dispose()

    End Sub

    '[アラーム]-[6566ウォッチ]クリック時
    Private Sub MenuAlarmIntAlarm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAlarmIntAlarm.Click

        Dim Dialog As New DialogIntAlarmSetting(SystemManager)
        Dialog.ShowDialog()
        Dialog.Dispose()

    End Sub

    ' [アラーム]-[2342アラーム出力]クリック時
    Private Sub MenuAlarm2342_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAlarm2342.Click

        Dim Dialog As New FormOut2342Setting(SystemManager)
        Dialog.ShowDialog()
        Dialog.Dispose()

    End Sub

    ' [アラーム]-[全ch一括アラーム設定]クリック時
    Private Sub MenuAllAlarmSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAllAlarmSetting.Click

        Dim Dialog As New FormAllAlarmSetting(SystemManager, Nothing)
        Dialog.ShowDialog()
        Dialog.Dispose()

    End Sub

#End Region

#Region " Tool- Manage Mode "

    Private Sub CreateMenuForDordaRix()


    End Sub

    Private Sub ChangeManageMode()

        Dim ManageSetting As ClassSSUSetting.StructManageModeSetting = ModuleAppSetting.ManageModeSetting

        ' Without two-mode operation the call returns with nothing changed.
        If ManageSetting.fUseTwoMode = False Then Exit Sub

        ' The password dialog appears only when moving into management mode; switching back to
        ' operating mode needs no password, and any result other than OK aborts before any state
        ' changes.
        If ManageSetting.fManageMode = False Then

            Dim dlg As New DialogInputpassword(ManageSetting.Password)
            Dim result As DialogResult = dlg.ShowDialog()
            dlg.Dispose()
            If result <> DialogResult.OK Then
                Exit Sub
            End If
        End If

        ManageSetting.fManageMode = Not ManageSetting.fManageMode

        ' The toggled copy is written back to ModuleAppSetting.ManageModeSetting before the login
        ' user and visibility are updated.
        ModuleAppSetting.ManageModeSetting = ManageSetting

        Dim modeName As String = ""

        ' The current user is cleared first, then set to the default guest for operating mode or
        ' the default admin for management mode.
        ClassLoginUser.SetCurrentLoginUser(Nothing)

        If Not ManageSetting.fManageMode Then '運用モードに変更する場合
            ClassLoginUser.SetCurrentLoginUser(ClassLoginUser.DefaultGuestUser)
            modeName = "Change to Operating Mode"
        Else '管理モードに変更する場合
            ClassLoginUser.SetCurrentLoginUser(ClassLoginUser.DefaultAdminUser)
            modeName = "Change to Management Mode"
        End If

        ClassLog.OutLog("ChangeManagemode:" + modeName, 900)

        ' Visibility is refreshed last, once both the mode and the user have changed.
        SetVisibleDependentUponManageMode()

    End Sub

    ' [ツール]-[モード設定]クリック時
    Private Sub MenuToolModeSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuToolModeSetting.Click

        Dim Dialog As New DialogManageMode(SystemManager)

        ' Visibility is refreshed only when the mode setting dialog returns OK; the dialog is
        ' disposed either way.
        If Dialog.ShowDialog = DialogResult.OK Then
            Call SetVisibleDependentUponManageMode()
        End If

        Dialog.Dispose()

    End Sub

    ' [ツール]-[モード切替]クリック時
    Private Sub MenuToolModeChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuToolModeChange.Click

        Call ChangeManageMode()
    End Sub

#End Region

#Region " Tool - Log out "

    ' [ツール]-[ログアウト]クリック時
    Private Sub MenuToolLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuToolLogout.Click

        ' The user is cleared and both logout flags are set before Close, so they are already in
        ' place while the form closes.
        ClassLoginUser.SetCurrentLoginUser(Nothing)
        ClassLoginUser.ReLogin = True
        fFormClosingByLogout = True

        Me.Close()

    End Sub
#End Region

    'Tool-log view  2012/06/05
    Private Sub MenuToolDispLog_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuToolDispLog.Click

        Dim Dialog As New FormLog()
        Dialog.ShowDialog()
        Dialog.Dispose()

    End Sub

#Region " Tool - Setting View "


    'Tool-Modbus設定表示  2012/10/19
    Private Sub MenuToolModbusOption_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuToolModbusOption.Click

        ' Both Modbus dialogs receive SystemManager together with the Modbus server object it
        ' returns.
        Dim Dialog As FormModbusOption = New FormModbusOption(SystemManager, SystemManager.GetFuncModbusServer)
        Dialog.ShowDialog()
        Dialog.Dispose()

    End Sub


    'Tool-Modbusアドレスマップ表示  2012/10/19 
    Private Sub MenuToolModbusAddressmap_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuToolModbusAddressmap.Click

        Dim Dialog As FormModbusExport = New FormModbusExport(SystemManager, SystemManager.GetFuncModbusServer)
        Dialog.ShowDialog()
        Dialog.Dispose()

    End Sub


#End Region

#Region " ヘルプ "

    Private Sub MenuHelpOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuHelpOpen.Click

        ' The manual lies at a fixed path under the help folder; a missing file produces a message
        ' naming the full path and nothing is opened.
        Dim Path As String = AppPathYen + "help\SSUtil.pdf"

        Try

            If File.Exists(Path) = False Then
                MsgBox(String.Format(My.Resources.FormMDI_Res.Res_HelpOpenError1, Path), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' ShellExecute results of 32 or less are failures, so the throw sends them to the same
            ' generic error message as any other exception in this block.
            If DLLDeclare.ShellExecute(Me.Handle.ToInt32, "OPEN", Path, Nothing, Nothing, 1) <= 32 Then
                Throw New Exception()
            End If

        Catch ex As Exception

            MsgBox(My.Resources.FormMDI_Res.Res_HelpOpenError2, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' [ヘルプ]-[2354デマンド取扱説明書]クリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>2013/05/29</remarks>
    Private Sub MenuDemandHelpOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuDemandHelpOpen.Click

        Const strFileName As String = "取扱説明書_2354デマンドオプション.pdf"
        Const COL_FILE_NAME As Integer = 1
        Dim strHelpFileName As String = AppPathYen + "help\" + strFileName

        Try

            If File.Exists(strHelpFileName) = False Then
                MsgBox(String.Format(My.Resources.FormMDI_Res.Res_HelpOpenError1, strHelpFileName), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Same open sequence as the main manual, using the demand option manual's file name
            ' and COL_FILE_NAME as the last ShellExecute argument.
            If DLLDeclare.ShellExecute(Me.Handle.ToInt32, "OPEN", strHelpFileName, Nothing, Nothing, COL_FILE_NAME) <= 32 Then
                Throw New Exception()
            End If

        Catch ex As Exception

            MsgBox(My.Resources.FormMDI_Res.Res_HelpOpenError2, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ' [ヘルプ]-[バージョン]クリック時
    Private Sub MenuVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVersion.Click

        Dim Dialog As New FormAbout()
        Dialog.ShowDialog()
        Dialog.Dispose()

    End Sub

#End Region

#Region " デバッグウィンドウ "

    ' デバッグウィンドウ

    ''' <summary>
    ''' [ヘルプ]-[デバッグウィンドウ]クリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MenuDebugWindow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuDebugWindow.Click

        ' Only one debug window exists at a time: a click while it is open does nothing, and the
        ' FormClosed handler clears the field so the next click creates a new window.
        If DebugWindow Is Nothing Then
            DebugWindow = New FormDebugMsg(SystemManager)
            AddHandler DebugWindow.FormClosed, AddressOf DebugWindow_FormClosed
            DebugWindow.Show()
        End If

    End Sub

    Private Sub DebugWindow_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)

        ' Unsubscribing before clearing the field drops the handler link to the closed form.
        RemoveHandler DebugWindow.FormClosed, AddressOf DebugWindow_FormClosed
        DebugWindow = Nothing

    End Sub

    Private Sub DisposeDebugWindow()

        If DebugWindow IsNot Nothing Then
            DebugWindow.Dispose()
        End If
        ' The field is cleared whether or not a window existed, so a later click always builds a
        ' fresh window.
        DebugWindow = Nothing

    End Sub

#End Region

    ''' <summary>
    ''' [ヘルプ]-[テストツール]クリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MenuTestTool_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuTestTool.Click

        Dim Dialog As New FormTest(SystemManager.GetAllMeasModule, SystemManager.GetAllComModule)
        Dialog.ShowDialog()
        ' The toolbar is reset from the current recording state after the test dialog closes and
        ' before it is disposed.
        SetToolBar(SystemManager.IsRecording)
        Dialog.Dispose()

    End Sub

    ''' <summary>
    ''' [ヘルプ]-[バージョンアップ]クリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MenuVerup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuVerup.Click

        Dim Dialog As New DialogVersionUp(SystemManager, Nothing, False)
        Dialog.ShowDialog()
        Dialog.Dispose()

    End Sub

#End Region

#Region " Tray Icon"

    Private Sub ToolStripMenuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuOpen.Click

        ' アイコンクリックしたとき
        Me.Visible = True
        ' Reverses the tray state: the window is shown, put back in the taskbar and un-minimised
        ' before the tray icon is hidden and the window activated.
        If (Me.ShowInTaskbar = False) Then

            Me.ShowInTaskbar = True

        End If
        If (Me.WindowState = FormWindowState.Minimized) Then

            Me.WindowState = FormWindowState.Normal

        End If
        Me.NotifySSUIcon.Visible = False
        Me.Activate()

        ClassLog.OutLog("アプリのアイコン化解除", 900)

    End Sub

    Private Sub ToolStripMenuFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuFinish.Click

        ' File - Exit
        ClassLog.OutLog("アイコンからアプリを終了", 900)
        ' The tray icon is hidden before Close is called, ending the tray state along with the
        ' form.
        Me.NotifySSUIcon.Visible = False
        Me.Close()

    End Sub

    Private Sub FormMDI_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' オプション専用：最小化アイコンが押されたとき
        If Module9768Option.IsOptionDalleria AndAlso Me.WindowState = FormWindowState.Minimized Then

            ' 最小化アイコンを押されたらアイコンを表示し，ウィンドウを非表示にする
            Me.NotifySSUIcon.Visible = True
            ' Only with the Dalleria option does minimising swap the window for the tray icon;
            ' other resizes, and builds without the option, are left alone.
            Me.Visible = False

            ClassLog.OutLog("アプリのアイコン化", 900)
        End If
    End Sub

#End Region

End Class
