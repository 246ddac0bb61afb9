Partial Public Class FormMDI

    ''' <summary>
    ''' メニュー・ツールバーの文字列をリソース(FormMDI_Res)から設定する
    ''' </summary>
    Private Sub InitResources()
        ' Every caption is read from the FormMDI_Res resource class, whose lookups follow the
        ' current UI culture by default. Calling this again after the culture changes therefore
        ' refreshes all menu and toolbar texts in one pass.
        MenuFile.Text = My.Resources.FormMDI_Res.Res_File
        MenuFileMap.Text = My.Resources.FormMDI_Res.Res_FileMap
        MenuFileListShow.Text = My.Resources.FormMDI_Res.Res_FileListShow
        MenuFileEdit.Text = My.Resources.FormMDI_Res.Res_FileEdit
        MenuFileRename.Text = My.Resources.FormMDI_Res.Res_FileRename
        MenuListBackUp.Text = My.Resources.FormMDI_Res.Res_ListBackUp
        MenuListRestore.Text = My.Resources.FormMDI_Res.Res_ListRestore
        MenuFileNew.Text = My.Resources.FormMDI_Res.Res_FileNew
        MenuFileCopy.Text = My.Resources.FormMDI_Res.Res_FileCopy
        MenuFileCombine.Text = My.Resources.FormMDI_Res.Res_FileCombine
        MenuFileDelete.Text = My.Resources.FormMDI_Res.Res_FileDelete
        MenuFileChange.Text = My.Resources.FormMDI_Res.Res_FileChange
        MenuFileRoundCollect.Text = My.Resources.FormMDI_Res.Res_FileRoundCollect
        MenuFileDetail.Text = My.Resources.FormMDI_Res.Res_FileDetail
        MenuFileAllView.Text = My.Resources.FormMDI_Res.Res_FileAllView
        MenuFileExportMain.Text = My.Resources.FormMDI_Res.Res_FileExportMain
        MenuFileExport.Text = My.Resources.FormMDI_Res.Res_FileExport
        MenuFileExit.Text = My.Resources.FormMDI_Res.Res_FileExit

        MenuMonitor.Text = My.Resources.FormMDI_Res.Res_Monitor
        ' This sets only the starting caption. MonitorStarted and MonitorStopped later overwrite
        ' this item's text to match BUTTON_MON as monitoring and alarm-watch mode change.
        MenuMonitorStart.Text = My.Resources.FormMDI_Res.Res_MonitorStart
        MenuMonitorSetting.Text = My.Resources.FormMDI_Res.Res_MonitorSetting

        MenuRec.Text = My.Resources.FormMDI_Res.Res_Rec
        MenuRecViewer.Text = My.Resources.FormMDI_Res.Res_RecViewer
        MenuRecStartStop.Text = My.Resources.FormMDI_Res.Res_RecStartStop
        MenuRecCollectSetting.Text = My.Resources.FormMDI_Res.Res_RecCollectSetting
        MenuRecCollect.Text = My.Resources.FormMDI_Res.Res_RecCollect
        MenuRecCollectBlock.Text = My.Resources.FormMDI_Res.Res_RecCollectBlock
        MenuRecTimeAdjust.Text = My.Resources.FormMDI_Res.Res_RecTimeAdjust
        Menu2354WriteConfig.Text = My.Resources.FormMDI_Res.Res_2354WriteConfig
        Menu2354ReadCFRecordData.Text = My.Resources.FormMDI_Res.Res_2354ReadCFRecordData

        MenuAlarm.Text = My.Resources.FormMDI_Res.Res_Alarm
        MenuAlarmList.Text = My.Resources.FormMDI_Res.Res_AlarmList
        MenuAlarmSetting.Text = My.Resources.FormMDI_Res.Res_AlarmSetting
        MenuAlarmEx.Text = My.Resources.FormMDI_Res.Res_AlarmEx
        MenuAlarm2342.Text = My.Resources.FormMDI_Res.Res_Alarm2342
        MenuAlarmIntAlarm.Text = My.Resources.FormMDI_Res.Res_AlarmIntAlarm
        MenuAlarmDelete.Text = My.Resources.FormMDI_Res.Res_AlarmDelete

        MenuTool.Text = My.Resources.FormMDI_Res.Res_Tool
        MenuToolModeChange.Text = My.Resources.FormMDI_Res.Res_ToolModeChange
        ' Resource keys do not always mirror the control names. This item and MenuToolDispLog use
        ' Res_Logout and Res_DispLog, and BUTTON_REC below uses Res_REC1, so check each pairing
        ' here before renaming a resource.
        MenuToolLogout.Text = My.Resources.FormMDI_Res.Res_Logout
        MenuToolModeSetting.Text = My.Resources.FormMDI_Res.Res_ToolModeSetting
        MenuToolDispLog.Text = My.Resources.FormMDI_Res.Res_DispLog
        MenuToolClient.Text = My.Resources.FormMDI_Res.Res_ToolClient
        MenuToolClientServerSetting.Text = My.Resources.FormMDI_Res.Res_ToolClientServerSetting
        MenuToolClientGetServerSetting.Text = My.Resources.FormMDI_Res.Res_ToolClientGetServerSetting
        MenuToolModbusOption.Text = My.Resources.FormMDI_Res.Res_ToolModbusOption
        MenuToolModbusAddressmap.Text = My.Resources.FormMDI_Res.Res_ToolModbusAddressmap

        MenuHelp.Text = My.Resources.FormMDI_Res.Res_Help
        MenuHelpOpen.Text = My.Resources.FormMDI_Res.Res_HelpOpen
        MenuVersion.Text = My.Resources.FormMDI_Res.Res_Version
        MenuDebugWindow.Text = My.Resources.FormMDI_Res.Res_DebugWindow
        MenuTestTool.Text = My.Resources.FormMDI_Res.Res_TestTool
        MenuVerup.Text = My.Resources.FormMDI_Res.Res_Verup

        BUTTON_MAP.Text = My.Resources.FormMDI_Res.Res_MAP
        BUTTON_LIST.Text = My.Resources.FormMDI_Res.Res_LIST
        BUTTON_CHECK.Text = My.Resources.FormMDI_Res.Res_CHECK
        ' MonitorStarted replaces this caption with a stop text. MonitorStopped puts Res_MON back
        ' only outside alarm-watch mode; in that mode it shows the alarm-watch start text instead.
        BUTTON_MON.Text = My.Resources.FormMDI_Res.Res_MON
        BUTTON_MONLIST.Text = My.Resources.FormMDI_Res.Res_MONLIST
        BUTTON_REC.Text = My.Resources.FormMDI_Res.Res_REC1
        BUTTON_COLLECT.Text = My.Resources.FormMDI_Res.Res_COLLECT
        BUTTON_AUTO.Text = My.Resources.FormMDI_Res.Res_AUTO
        BUTTON_WAVE.Text = My.Resources.FormMDI_Res.Res_WAVE
        BUTTON_TOPVIEW.Text = My.Resources.FormMDI_Res.Res_TOPVIEW
    End Sub

    ''' <summary>
    ''' オプション(SoltetiaCity)のメニュー「イベントファイル」をファイルメニューの終了の前に作る
    ''' </summary>
    Private Sub CreateMenuForSoltetiaCity()
        ' The caption is a fixed Japanese literal rather than a resource, so InitResources never
        ' changes it.
        MenuEvtFile = New System.Windows.Forms.MenuItem("イベントファイル")
        ' MenuFileExitBar.Index is that item's current position, so inserting there places the new
        ' entry just above it and moves it and every later item down by one. Each call adds
        ' another item and points MenuEvtFile at the newest one.
        MenuFile.MenuItems.Add(MenuFileExitBar.Index, MenuEvtFile)
    End Sub

End Class
