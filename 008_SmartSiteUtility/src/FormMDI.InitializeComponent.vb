Imports System.ComponentModel
Imports System.Threading
Imports HiLibLayout.Display
Imports SmartSiteUtility.Utility
Imports GENNECTXHelper

Partial Public Class FormMDI
    Inherits System.Windows.Forms.Form
    Implements IView
#Region " Windows フォーム デザイナで生成されたコード "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMDI))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuFile = New System.Windows.Forms.MenuItem()
        Me.MenuFileMap = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuFileListShow = New System.Windows.Forms.MenuItem()
        Me.MenuFileEdit = New System.Windows.Forms.MenuItem()
        Me.MenuFileRename = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuListBackUp = New System.Windows.Forms.MenuItem()
        Me.MenuListRestore = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.MenuFileNew = New System.Windows.Forms.MenuItem()
        Me.MenuFileCopy = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MenuItem20 = New System.Windows.Forms.MenuItem()
        Me.MenuFileCombine = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuFileDelete = New System.Windows.Forms.MenuItem()
        Me.MenuFileChange = New System.Windows.Forms.MenuItem()
        Me.MenuFileBar1 = New System.Windows.Forms.MenuItem()
        Me.MenuFileRoundCollect = New System.Windows.Forms.MenuItem()
        Me.MenuItem34 = New System.Windows.Forms.MenuItem()
        Me.MenuFileDetail = New System.Windows.Forms.MenuItem()
        Me.MenuItem17 = New System.Windows.Forms.MenuItem()
        Me.MenuFileAllView = New System.Windows.Forms.MenuItem()
        Me.MenuFileExportMain = New System.Windows.Forms.MenuItem()
        Me.MenuFileExport = New System.Windows.Forms.MenuItem()
        Me.MenuFileExitBar = New System.Windows.Forms.MenuItem()
        Me.MenuFileExit = New System.Windows.Forms.MenuItem()
        Me.MenuMonitor = New System.Windows.Forms.MenuItem()
        Me.MenuMonitorStart = New System.Windows.Forms.MenuItem()
        Me.MenuMonitorBar = New System.Windows.Forms.MenuItem()
        Me.MenuMonitorSetting = New System.Windows.Forms.MenuItem()
        Me.MenuRec = New System.Windows.Forms.MenuItem()
        Me.MenuRecViewer = New System.Windows.Forms.MenuItem()
        Me.MenuRecViewerBar = New System.Windows.Forms.MenuItem()
        Me.MenuRecStartStop = New System.Windows.Forms.MenuItem()
        Me.MenuItem24 = New System.Windows.Forms.MenuItem()
        Me.MenuRecCollectSetting = New System.Windows.Forms.MenuItem()
        Me.MenuRecCollect = New System.Windows.Forms.MenuItem()
        Me.MenuRecCollectBlock = New System.Windows.Forms.MenuItem()
        Me.MenuItem25 = New System.Windows.Forms.MenuItem()
        Me.MenuRecTimeAdjust = New System.Windows.Forms.MenuItem()
        Me.MenuBar2354 = New System.Windows.Forms.MenuItem()
        Me.Menu2354WriteConfig = New System.Windows.Forms.MenuItem()
        Me.Menu2354ReadCFRecordData = New System.Windows.Forms.MenuItem()
        Me.MenuRecOptBar = New System.Windows.Forms.MenuItem()
        Me.MenuRecOptMail = New System.Windows.Forms.MenuItem()
        Me.MenuRecOptCsv = New System.Windows.Forms.MenuItem()
        Me.MenuRecOpt9688 = New System.Windows.Forms.MenuItem()
        Me.MenuRecMultiRecordBar = New System.Windows.Forms.MenuItem()
        Me.MenuRecMultiRecord = New System.Windows.Forms.MenuItem()
        Me.MenuAlarm = New System.Windows.Forms.MenuItem()
        Me.MenuAlarmList = New System.Windows.Forms.MenuItem()
        Me.MenuItem27 = New System.Windows.Forms.MenuItem()
        Me.MenuAlarmSetting = New System.Windows.Forms.MenuItem()
        Me.MenuAlarmEx = New System.Windows.Forms.MenuItem()
        Me.MenuAlarm2342 = New System.Windows.Forms.MenuItem()
        Me.MenuAlarm2342Bar = New System.Windows.Forms.MenuItem()
        Me.MenuAlarmIntAlarm = New System.Windows.Forms.MenuItem()
        Me.MenuAlarmBar1 = New System.Windows.Forms.MenuItem()
        Me.MenuAlarmDelete = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuAllAlarmSetting = New System.Windows.Forms.MenuItem()
        Me.MenuTool = New System.Windows.Forms.MenuItem()
        Me.MenuToolModeChange = New System.Windows.Forms.MenuItem()
        Me.MenuToolLogout = New System.Windows.Forms.MenuItem()
        Me.MenuToolBar1 = New System.Windows.Forms.MenuItem()
        Me.MenuToolModeSetting = New System.Windows.Forms.MenuItem()
        Me.MenuToolBar2 = New System.Windows.Forms.MenuItem()
        Me.MenuToolDispLog = New System.Windows.Forms.MenuItem()
        Me.MenuToolClient = New System.Windows.Forms.MenuItem()
        Me.MenuToolClientServerSetting = New System.Windows.Forms.MenuItem()
        Me.MenuToolClientGetServerSetting = New System.Windows.Forms.MenuItem()
        Me.MenuToolModbus = New System.Windows.Forms.MenuItem()
        Me.MenuToolModbusOption = New System.Windows.Forms.MenuItem()
        Me.MenuToolModbusAddressmap = New System.Windows.Forms.MenuItem()
        Me.MenuHelp = New System.Windows.Forms.MenuItem()
        Me.MenuHelpOpen = New System.Windows.Forms.MenuItem()
        Me.MenuDemandHelpOpen = New System.Windows.Forms.MenuItem()
        Me.MenuHelpBar1 = New System.Windows.Forms.MenuItem()
        Me.MenuVersion = New System.Windows.Forms.MenuItem()
        Me.MenuHelpBar2 = New System.Windows.Forms.MenuItem()
        Me.MenuDebugWindow = New System.Windows.Forms.MenuItem()
        Me.MenuTestTool = New System.Windows.Forms.MenuItem()
        Me.MenuVerup = New System.Windows.Forms.MenuItem()
        Me.MenuTokuBravirex = New System.Windows.Forms.MenuItem()
        Me.MenuTestCondition = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.MenuCustomer = New System.Windows.Forms.MenuItem()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.MenuManagerPost = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.MenuDataSave = New System.Windows.Forms.MenuItem()
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.BUTTON_MAP = New System.Windows.Forms.ToolBarButton()
        Me.BUTTON_SEP11 = New System.Windows.Forms.ToolBarButton()
        Me.BUTTON_SEP12 = New System.Windows.Forms.ToolBarButton()
        Me.BUTTON_LIST = New System.Windows.Forms.ToolBarButton()
        Me.BUTTON_CHECK = New System.Windows.Forms.ToolBarButton()
        Me.BUTTON_SEP21 = New System.Windows.Forms.ToolBarButton()
        Me.BUTTON_SEP22 = New System.Windows.Forms.ToolBarButton()
        Me.BUTTON_MON = New System.Windows.Forms.ToolBarButton()
        Me.BUTTON_MONLIST = New System.Windows.Forms.ToolBarButton()
        Me.BUTTON_SEP31 = New System.Windows.Forms.ToolBarButton()
        Me.BUTTON_SEP32 = New System.Windows.Forms.ToolBarButton()
        Me.BUTTON_REC = New System.Windows.Forms.ToolBarButton()
        Me.BUTTON_COLLECT = New System.Windows.Forms.ToolBarButton()
        Me.BUTTON_AUTO = New System.Windows.Forms.ToolBarButton()
        Me.BUTTON_SEP51 = New System.Windows.Forms.ToolBarButton()
        Me.BUTTON_WAVE = New System.Windows.Forms.ToolBarButton()
        Me.BUTTON_SEP41 = New System.Windows.Forms.ToolBarButton()
        Me.BUTTON_SEP42 = New System.Windows.Forms.ToolBarButton()
        Me.BUTTON_TOPVIEW = New System.Windows.Forms.ToolBarButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.LabelRecord = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.StatusLabelAutoCollect = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabelNow = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TimerStatus = New System.Windows.Forms.Timer(Me.components)
        Me.LabelMonitor = New System.Windows.Forms.Label()
        Me.NotifySSUIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.IconContextStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuFinish = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1.SuspendLayout()
        Me.IconContextStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFile, Me.MenuMonitor, Me.MenuRec, Me.MenuAlarm, Me.MenuTool, Me.MenuHelp, Me.MenuTokuBravirex})
        '
        'MenuFile
        '
        Me.MenuFile.Index = 0
        Me.MenuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFileMap, Me.MenuItem1, Me.MenuFileListShow, Me.MenuFileEdit, Me.MenuFileChange, Me.MenuFileBar1, Me.MenuFileRoundCollect, Me.MenuItem34, Me.MenuFileDetail, Me.MenuItem17, Me.MenuFileAllView, Me.MenuFileExportMain, Me.MenuFileExitBar, Me.MenuFileExit})
        Me.MenuFile.Tag = ""
        resources.ApplyResources(Me.MenuFile, "MenuFile")
        '
        'MenuFileMap
        '
        Me.MenuFileMap.Index = 0
        resources.ApplyResources(Me.MenuFileMap, "MenuFileMap")
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        resources.ApplyResources(Me.MenuItem1, "MenuItem1")
        '
        'MenuFileListShow
        '
        Me.MenuFileListShow.Index = 2
        Me.MenuFileListShow.Tag = "1"
        resources.ApplyResources(Me.MenuFileListShow, "MenuFileListShow")
        '
        'MenuFileEdit
        '
        Me.MenuFileEdit.Index = 3
        Me.MenuFileEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFileRename, Me.MenuItem6, Me.MenuListBackUp, Me.MenuListRestore, Me.MenuItem8, Me.MenuFileNew, Me.MenuFileCopy, Me.MenuItem20, Me.MenuFileCombine, Me.MenuItem3, Me.MenuFileDelete})
        resources.ApplyResources(Me.MenuFileEdit, "MenuFileEdit")
        '
        'MenuFileRename
        '
        Me.MenuFileRename.Index = 0
        resources.ApplyResources(Me.MenuFileRename, "MenuFileRename")
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 1
        resources.ApplyResources(Me.MenuItem6, "MenuItem6")
        '
        'MenuListBackUp
        '
        Me.MenuListBackUp.Index = 2
        resources.ApplyResources(Me.MenuListBackUp, "MenuListBackUp")
        '
        'MenuListRestore
        '
        Me.MenuListRestore.Index = 3
        resources.ApplyResources(Me.MenuListRestore, "MenuListRestore")
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 4
        resources.ApplyResources(Me.MenuItem8, "MenuItem8")
        '
        'MenuFileNew
        '
        Me.MenuFileNew.Index = 5
        resources.ApplyResources(Me.MenuFileNew, "MenuFileNew")
        '
        'MenuFileCopy
        '
        Me.MenuFileCopy.Index = 6
        Me.MenuFileCopy.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem9, Me.MenuItem10})
        resources.ApplyResources(Me.MenuFileCopy, "MenuFileCopy")
        '
        'MenuItem9
        '
        resources.ApplyResources(Me.MenuItem9, "MenuItem9")
        Me.MenuItem9.Index = 0
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 1
        resources.ApplyResources(Me.MenuItem10, "MenuItem10")
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 7
        resources.ApplyResources(Me.MenuItem20, "MenuItem20")
        '
        'MenuFileCombine
        '
        Me.MenuFileCombine.Index = 8
        resources.ApplyResources(Me.MenuFileCombine, "MenuFileCombine")
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 9
        resources.ApplyResources(Me.MenuItem3, "MenuItem3")
        '
        'MenuFileDelete
        '
        Me.MenuFileDelete.Index = 10
        resources.ApplyResources(Me.MenuFileDelete, "MenuFileDelete")
        '
        'MenuFileChange
        '
        Me.MenuFileChange.Index = 4
        resources.ApplyResources(Me.MenuFileChange, "MenuFileChange")
        '
        'MenuFileBar1
        '
        Me.MenuFileBar1.Index = 5
        resources.ApplyResources(Me.MenuFileBar1, "MenuFileBar1")
        '
        'MenuFileRoundCollect
        '
        Me.MenuFileRoundCollect.Index = 6
        resources.ApplyResources(Me.MenuFileRoundCollect, "MenuFileRoundCollect")
        '
        'MenuItem34
        '
        Me.MenuItem34.Index = 7
        resources.ApplyResources(Me.MenuItem34, "MenuItem34")
        '
        'MenuFileDetail
        '
        Me.MenuFileDetail.Index = 8
        resources.ApplyResources(Me.MenuFileDetail, "MenuFileDetail")
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 9
        resources.ApplyResources(Me.MenuItem17, "MenuItem17")
        '
        'MenuFileAllView
        '
        Me.MenuFileAllView.Index = 10
        resources.ApplyResources(Me.MenuFileAllView, "MenuFileAllView")
        '
        'MenuFileExportMain
        '
        Me.MenuFileExportMain.Index = 11
        Me.MenuFileExportMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFileExport})
        resources.ApplyResources(Me.MenuFileExportMain, "MenuFileExportMain")
        '
        'MenuFileExport
        '
        Me.MenuFileExport.Index = 0
        resources.ApplyResources(Me.MenuFileExport, "MenuFileExport")
        '
        'MenuFileExitBar
        '
        Me.MenuFileExitBar.Index = 12
        Me.MenuFileExitBar.Tag = "1"
        resources.ApplyResources(Me.MenuFileExitBar, "MenuFileExitBar")
        '
        'MenuFileExit
        '
        Me.MenuFileExit.Index = 13
        Me.MenuFileExit.Tag = "1"
        resources.ApplyResources(Me.MenuFileExit, "MenuFileExit")
        '
        'MenuMonitor
        '
        Me.MenuMonitor.Index = 1
        Me.MenuMonitor.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuMonitorStart, Me.MenuMonitorBar, Me.MenuMonitorSetting})
        resources.ApplyResources(Me.MenuMonitor, "MenuMonitor")
        '
        'MenuMonitorStart
        '
        Me.MenuMonitorStart.Index = 0
        Me.MenuMonitorStart.Tag = "1"
        resources.ApplyResources(Me.MenuMonitorStart, "MenuMonitorStart")
        '
        'MenuMonitorBar
        '
        Me.MenuMonitorBar.Index = 1
        resources.ApplyResources(Me.MenuMonitorBar, "MenuMonitorBar")
        '
        'MenuMonitorSetting
        '
        Me.MenuMonitorSetting.Index = 2
        resources.ApplyResources(Me.MenuMonitorSetting, "MenuMonitorSetting")
        '
        'MenuRec
        '
        Me.MenuRec.Index = 2
        Me.MenuRec.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuRecViewer, Me.MenuRecViewerBar, Me.MenuRecStartStop, Me.MenuItem24, Me.MenuRecCollectSetting, Me.MenuRecCollect, Me.MenuRecCollectBlock, Me.MenuItem25, Me.MenuRecTimeAdjust, Me.MenuBar2354, Me.Menu2354WriteConfig, Me.Menu2354ReadCFRecordData, Me.MenuRecOptBar, Me.MenuRecOptMail, Me.MenuRecOptCsv, Me.MenuRecOpt9688, Me.MenuRecMultiRecordBar, Me.MenuRecMultiRecord})
        resources.ApplyResources(Me.MenuRec, "MenuRec")
        '
        'MenuRecViewer
        '
        Me.MenuRecViewer.Index = 0
        Me.MenuRecViewer.Tag = "1"
        resources.ApplyResources(Me.MenuRecViewer, "MenuRecViewer")
        '
        'MenuRecViewerBar
        '
        Me.MenuRecViewerBar.Index = 1
        resources.ApplyResources(Me.MenuRecViewerBar, "MenuRecViewerBar")
        '
        'MenuRecStartStop
        '
        Me.MenuRecStartStop.Index = 2
        resources.ApplyResources(Me.MenuRecStartStop, "MenuRecStartStop")
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 3
        resources.ApplyResources(Me.MenuItem24, "MenuItem24")
        '
        'MenuRecCollectSetting
        '
        Me.MenuRecCollectSetting.Index = 4
        resources.ApplyResources(Me.MenuRecCollectSetting, "MenuRecCollectSetting")
        '
        'MenuRecCollect
        '
        Me.MenuRecCollect.Index = 5
        resources.ApplyResources(Me.MenuRecCollect, "MenuRecCollect")
        '
        'MenuRecCollectBlock
        '
        Me.MenuRecCollectBlock.Index = 6
        resources.ApplyResources(Me.MenuRecCollectBlock, "MenuRecCollectBlock")
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 7
        resources.ApplyResources(Me.MenuItem25, "MenuItem25")
        '
        'MenuRecTimeAdjust
        '
        Me.MenuRecTimeAdjust.Index = 8
        resources.ApplyResources(Me.MenuRecTimeAdjust, "MenuRecTimeAdjust")
        '
        'MenuBar2354
        '
        Me.MenuBar2354.Index = 9
        resources.ApplyResources(Me.MenuBar2354, "MenuBar2354")
        '
        'Menu2354WriteConfig
        '
        Me.Menu2354WriteConfig.Index = 10
        resources.ApplyResources(Me.Menu2354WriteConfig, "Menu2354WriteConfig")
        '
        'Menu2354ReadCFRecordData
        '
        Me.Menu2354ReadCFRecordData.Index = 11
        resources.ApplyResources(Me.Menu2354ReadCFRecordData, "Menu2354ReadCFRecordData")
        '
        'MenuRecOptBar
        '
        Me.MenuRecOptBar.Index = 12
        resources.ApplyResources(Me.MenuRecOptBar, "MenuRecOptBar")
        '
        'MenuRecOptMail
        '
        Me.MenuRecOptMail.Index = 13
        resources.ApplyResources(Me.MenuRecOptMail, "MenuRecOptMail")
        '
        'MenuRecOptCsv
        '
        Me.MenuRecOptCsv.Index = 14
        resources.ApplyResources(Me.MenuRecOptCsv, "MenuRecOptCsv")
        '
        'MenuRecOpt9688
        '
        Me.MenuRecOpt9688.Index = 15
        resources.ApplyResources(Me.MenuRecOpt9688, "MenuRecOpt9688")
        '
        'MenuRecMultiRecordBar
        '
        Me.MenuRecMultiRecordBar.Index = 16
        resources.ApplyResources(Me.MenuRecMultiRecordBar, "MenuRecMultiRecordBar")
        '
        'MenuRecMultiRecord
        '
        Me.MenuRecMultiRecord.Index = 17
        resources.ApplyResources(Me.MenuRecMultiRecord, "MenuRecMultiRecord")
        '
        'MenuAlarm
        '
        Me.MenuAlarm.Index = 3
        Me.MenuAlarm.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuAlarmList, Me.MenuItem27, Me.MenuAlarmSetting, Me.MenuAlarmEx, Me.MenuAlarmBar1, Me.MenuAlarmDelete, Me.MenuItem2, Me.MenuAllAlarmSetting})
        resources.ApplyResources(Me.MenuAlarm, "MenuAlarm")
        '
        'MenuAlarmList
        '
        Me.MenuAlarmList.Index = 0
        Me.MenuAlarmList.Tag = "1"
        resources.ApplyResources(Me.MenuAlarmList, "MenuAlarmList")
        '
        'MenuItem27
        '
        Me.MenuItem27.Index = 1
        resources.ApplyResources(Me.MenuItem27, "MenuItem27")
        '
        'MenuAlarmSetting
        '
        Me.MenuAlarmSetting.Index = 2
        resources.ApplyResources(Me.MenuAlarmSetting, "MenuAlarmSetting")
        '
        'MenuAlarmEx
        '
        Me.MenuAlarmEx.Index = 3
        Me.MenuAlarmEx.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuAlarm2342, Me.MenuAlarm2342Bar, Me.MenuAlarmIntAlarm})
        resources.ApplyResources(Me.MenuAlarmEx, "MenuAlarmEx")
        '
        'MenuAlarm2342
        '
        Me.MenuAlarm2342.Index = 0
        resources.ApplyResources(Me.MenuAlarm2342, "MenuAlarm2342")
        '
        'MenuAlarm2342Bar
        '
        Me.MenuAlarm2342Bar.Index = 1
        resources.ApplyResources(Me.MenuAlarm2342Bar, "MenuAlarm2342Bar")
        '
        'MenuAlarmIntAlarm
        '
        Me.MenuAlarmIntAlarm.Index = 2
        resources.ApplyResources(Me.MenuAlarmIntAlarm, "MenuAlarmIntAlarm")
        '
        'MenuAlarmBar1
        '
        Me.MenuAlarmBar1.Index = 4
        resources.ApplyResources(Me.MenuAlarmBar1, "MenuAlarmBar1")
        '
        'MenuAlarmDelete
        '
        Me.MenuAlarmDelete.Index = 5
        resources.ApplyResources(Me.MenuAlarmDelete, "MenuAlarmDelete")
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 6
        resources.ApplyResources(Me.MenuItem2, "MenuItem2")
        '
        'MenuAllAlarmSetting
        '
        Me.MenuAllAlarmSetting.Index = 7
        resources.ApplyResources(Me.MenuAllAlarmSetting, "MenuAllAlarmSetting")
        '
        'MenuTool
        '
        Me.MenuTool.Index = 4
        Me.MenuTool.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuToolModeChange, Me.MenuToolLogout, Me.MenuToolBar1, Me.MenuToolModeSetting, Me.MenuToolBar2, Me.MenuToolDispLog, Me.MenuToolClient, Me.MenuToolModbus})
        resources.ApplyResources(Me.MenuTool, "MenuTool")
        '
        'MenuToolModeChange
        '
        Me.MenuToolModeChange.Index = 0
        Me.MenuToolModeChange.Tag = ""
        resources.ApplyResources(Me.MenuToolModeChange, "MenuToolModeChange")
        '
        'MenuToolLogout
        '
        Me.MenuToolLogout.Index = 1
        resources.ApplyResources(Me.MenuToolLogout, "MenuToolLogout")
        '
        'MenuToolBar1
        '
        Me.MenuToolBar1.Index = 2
        resources.ApplyResources(Me.MenuToolBar1, "MenuToolBar1")
        '
        'MenuToolModeSetting
        '
        Me.MenuToolModeSetting.Index = 3
        resources.ApplyResources(Me.MenuToolModeSetting, "MenuToolModeSetting")
        '
        'MenuToolBar2
        '
        Me.MenuToolBar2.Index = 4
        resources.ApplyResources(Me.MenuToolBar2, "MenuToolBar2")
        '
        'MenuToolDispLog
        '
        Me.MenuToolDispLog.Index = 5
        resources.ApplyResources(Me.MenuToolDispLog, "MenuToolDispLog")
        '
        'MenuToolClient
        '
        Me.MenuToolClient.Index = 6
        Me.MenuToolClient.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuToolClientServerSetting, Me.MenuToolClientGetServerSetting})
        resources.ApplyResources(Me.MenuToolClient, "MenuToolClient")
        '
        'MenuToolClientServerSetting
        '
        Me.MenuToolClientServerSetting.Index = 0
        resources.ApplyResources(Me.MenuToolClientServerSetting, "MenuToolClientServerSetting")
        '
        'MenuToolClientGetServerSetting
        '
        Me.MenuToolClientGetServerSetting.Index = 1
        resources.ApplyResources(Me.MenuToolClientGetServerSetting, "MenuToolClientGetServerSetting")
        '
        'MenuToolModbus
        '
        Me.MenuToolModbus.Index = 7
        Me.MenuToolModbus.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuToolModbusOption, Me.MenuToolModbusAddressmap})
        resources.ApplyResources(Me.MenuToolModbus, "MenuToolModbus")
        '
        'MenuToolModbusOption
        '
        Me.MenuToolModbusOption.Index = 0
        resources.ApplyResources(Me.MenuToolModbusOption, "MenuToolModbusOption")
        '
        'MenuToolModbusAddressmap
        '
        Me.MenuToolModbusAddressmap.Index = 1
        resources.ApplyResources(Me.MenuToolModbusAddressmap, "MenuToolModbusAddressmap")
        '
        'MenuHelp
        '
        Me.MenuHelp.Index = 5
        Me.MenuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuHelpOpen, Me.MenuDemandHelpOpen, Me.MenuHelpBar1, Me.MenuVersion, Me.MenuHelpBar2, Me.MenuDebugWindow, Me.MenuTestTool, Me.MenuVerup})
        resources.ApplyResources(Me.MenuHelp, "MenuHelp")
        '
        'MenuHelpOpen
        '
        Me.MenuHelpOpen.Index = 0
        Me.MenuHelpOpen.Tag = "1"
        resources.ApplyResources(Me.MenuHelpOpen, "MenuHelpOpen")
        '
        'MenuDemandHelpOpen
        '
        Me.MenuDemandHelpOpen.Index = 1
        resources.ApplyResources(Me.MenuDemandHelpOpen, "MenuDemandHelpOpen")
        '
        'MenuHelpBar1
        '
        Me.MenuHelpBar1.Index = 2
        Me.MenuHelpBar1.Tag = "1"
        resources.ApplyResources(Me.MenuHelpBar1, "MenuHelpBar1")
        '
        'MenuVersion
        '
        Me.MenuVersion.Index = 3
        Me.MenuVersion.Tag = "1"
        resources.ApplyResources(Me.MenuVersion, "MenuVersion")
        '
        'MenuHelpBar2
        '
        Me.MenuHelpBar2.Index = 4
        resources.ApplyResources(Me.MenuHelpBar2, "MenuHelpBar2")
        '
        'MenuDebugWindow
        '
        Me.MenuDebugWindow.Index = 5
        resources.ApplyResources(Me.MenuDebugWindow, "MenuDebugWindow")
        '
        'MenuTestTool
        '
        Me.MenuTestTool.Index = 6
        resources.ApplyResources(Me.MenuTestTool, "MenuTestTool")
        '
        'MenuVerup
        '
        Me.MenuVerup.Index = 7
        resources.ApplyResources(Me.MenuVerup, "MenuVerup")
        '
        'MenuTokuBravirex
        '
        Me.MenuTokuBravirex.Index = 6
        Me.MenuTokuBravirex.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuTestCondition, Me.MenuItem11, Me.MenuCustomer, Me.MenuItem12, Me.MenuManagerPost, Me.MenuItem13, Me.MenuDataSave})
        resources.ApplyResources(Me.MenuTokuBravirex, "MenuTokuBravirex")
        '
        'MenuTestCondition
        '
        Me.MenuTestCondition.Index = 0
        resources.ApplyResources(Me.MenuTestCondition, "MenuTestCondition")
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 1
        resources.ApplyResources(Me.MenuItem11, "MenuItem11")
        '
        'MenuCustomer
        '
        Me.MenuCustomer.Index = 2
        resources.ApplyResources(Me.MenuCustomer, "MenuCustomer")
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 3
        resources.ApplyResources(Me.MenuItem12, "MenuItem12")
        '
        'MenuManagerPost
        '
        Me.MenuManagerPost.Index = 4
        resources.ApplyResources(Me.MenuManagerPost, "MenuManagerPost")
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 5
        resources.ApplyResources(Me.MenuItem13, "MenuItem13")
        '
        'MenuDataSave
        '
        Me.MenuDataSave.Index = 6
        resources.ApplyResources(Me.MenuDataSave, "MenuDataSave")
        '
        'ToolBar1
        '
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.BUTTON_MAP, Me.BUTTON_SEP11, Me.BUTTON_SEP12, Me.BUTTON_LIST, Me.BUTTON_CHECK, Me.BUTTON_SEP21, Me.BUTTON_SEP22, Me.BUTTON_MON, Me.BUTTON_MONLIST, Me.BUTTON_SEP31, Me.BUTTON_SEP32, Me.BUTTON_REC, Me.BUTTON_COLLECT, Me.BUTTON_AUTO, Me.BUTTON_SEP51, Me.BUTTON_WAVE, Me.BUTTON_SEP41, Me.BUTTON_SEP42, Me.BUTTON_TOPVIEW})
        resources.ApplyResources(Me.ToolBar1, "ToolBar1")
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Name = "ToolBar1"
        '
        'BUTTON_MAP
        '
        resources.ApplyResources(Me.BUTTON_MAP, "BUTTON_MAP")
        Me.BUTTON_MAP.Name = "BUTTON_MAP"
        '
        'BUTTON_SEP11
        '
        Me.BUTTON_SEP11.Name = "BUTTON_SEP11"
        Me.BUTTON_SEP11.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'BUTTON_SEP12
        '
        Me.BUTTON_SEP12.Name = "BUTTON_SEP12"
        Me.BUTTON_SEP12.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'BUTTON_LIST
        '
        resources.ApplyResources(Me.BUTTON_LIST, "BUTTON_LIST")
        Me.BUTTON_LIST.Name = "BUTTON_LIST"
        Me.BUTTON_LIST.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'BUTTON_CHECK
        '
        resources.ApplyResources(Me.BUTTON_CHECK, "BUTTON_CHECK")
        Me.BUTTON_CHECK.Name = "BUTTON_CHECK"
        '
        'BUTTON_SEP21
        '
        Me.BUTTON_SEP21.Name = "BUTTON_SEP21"
        Me.BUTTON_SEP21.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'BUTTON_SEP22
        '
        Me.BUTTON_SEP22.Name = "BUTTON_SEP22"
        Me.BUTTON_SEP22.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'BUTTON_MON
        '
        resources.ApplyResources(Me.BUTTON_MON, "BUTTON_MON")
        Me.BUTTON_MON.Name = "BUTTON_MON"
        '
        'BUTTON_MONLIST
        '
        resources.ApplyResources(Me.BUTTON_MONLIST, "BUTTON_MONLIST")
        Me.BUTTON_MONLIST.Name = "BUTTON_MONLIST"
        Me.BUTTON_MONLIST.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'BUTTON_SEP31
        '
        Me.BUTTON_SEP31.Name = "BUTTON_SEP31"
        Me.BUTTON_SEP31.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'BUTTON_SEP32
        '
        Me.BUTTON_SEP32.Name = "BUTTON_SEP32"
        Me.BUTTON_SEP32.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'BUTTON_REC
        '
        resources.ApplyResources(Me.BUTTON_REC, "BUTTON_REC")
        Me.BUTTON_REC.Name = "BUTTON_REC"
        '
        'BUTTON_COLLECT
        '
        resources.ApplyResources(Me.BUTTON_COLLECT, "BUTTON_COLLECT")
        Me.BUTTON_COLLECT.Name = "BUTTON_COLLECT"
        '
        'BUTTON_AUTO
        '
        resources.ApplyResources(Me.BUTTON_AUTO, "BUTTON_AUTO")
        Me.BUTTON_AUTO.Name = "BUTTON_AUTO"
        Me.BUTTON_AUTO.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'BUTTON_SEP51
        '
        Me.BUTTON_SEP51.Name = "BUTTON_SEP51"
        Me.BUTTON_SEP51.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'BUTTON_WAVE
        '
        resources.ApplyResources(Me.BUTTON_WAVE, "BUTTON_WAVE")
        Me.BUTTON_WAVE.Name = "BUTTON_WAVE"
        '
        'BUTTON_SEP41
        '
        Me.BUTTON_SEP41.Name = "BUTTON_SEP41"
        Me.BUTTON_SEP41.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'BUTTON_SEP42
        '
        Me.BUTTON_SEP42.Name = "BUTTON_SEP42"
        Me.BUTTON_SEP42.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'BUTTON_TOPVIEW
        '
        resources.ApplyResources(Me.BUTTON_TOPVIEW, "BUTTON_TOPVIEW")
        Me.BUTTON_TOPVIEW.Name = "BUTTON_TOPVIEW"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "WRENCH.ICO")
        Me.ImageList1.Images.SetKeyName(1, "list.ico")
        Me.ImageList1.Images.SetKeyName(2, "NET09A.ICO")
        Me.ImageList1.Images.SetKeyName(3, "MONITR01.ICO")
        Me.ImageList1.Images.SetKeyName(4, "MONLIST.ico")
        Me.ImageList1.Images.SetKeyName(5, "NOTE02.ICO")
        Me.ImageList1.Images.SetKeyName(6, "ARW06DN.ICO")
        Me.ImageList1.Images.SetKeyName(7, "WATCH03.ICO")
        Me.ImageList1.Images.SetKeyName(8, "MONITRSTOP.ICO")
        Me.ImageList1.Images.SetKeyName(9, "NOTE15.ICO")
        Me.ImageList1.Images.SetKeyName(10, "WAVE.ico")
        '
        'LabelRecord
        '
        resources.ApplyResources(Me.LabelRecord, "LabelRecord")
        Me.LabelRecord.BackColor = System.Drawing.SystemColors.Control
        Me.LabelRecord.ForeColor = System.Drawing.Color.Blue
        Me.LabelRecord.Name = "LabelRecord"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripProgressBar1, Me.StatusLabelAutoCollect, Me.StatusLabelNow})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.SizingGrip = False
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
        Me.ToolStripStatusLabel1.Spring = True
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        resources.ApplyResources(Me.ToolStripProgressBar1, "ToolStripProgressBar1")
        '
        'StatusLabelAutoCollect
        '
        Me.StatusLabelAutoCollect.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.StatusLabelAutoCollect.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.StatusLabelAutoCollect.Name = "StatusLabelAutoCollect"
        resources.ApplyResources(Me.StatusLabelAutoCollect, "StatusLabelAutoCollect")
        '
        'StatusLabelNow
        '
        Me.StatusLabelNow.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.StatusLabelNow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatusLabelNow.Name = "StatusLabelNow"
        resources.ApplyResources(Me.StatusLabelNow, "StatusLabelNow")
        '
        'TimerStatus
        '
        Me.TimerStatus.Interval = 1000
        '
        'LabelMonitor
        '
        resources.ApplyResources(Me.LabelMonitor, "LabelMonitor")
        Me.LabelMonitor.BackColor = System.Drawing.SystemColors.Control
        Me.LabelMonitor.ForeColor = System.Drawing.Color.Blue
        Me.LabelMonitor.Name = "LabelMonitor"
        '
        'NotifySSUIcon
        '
        Me.NotifySSUIcon.ContextMenuStrip = Me.IconContextStrip
        resources.ApplyResources(Me.NotifySSUIcon, "NotifySSUIcon")
        '
        'IconContextStrip
        '
        Me.IconContextStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuOpen, Me.MenuSeparator, Me.ToolStripMenuFinish})
        Me.IconContextStrip.Name = "IconContextStrip"
        resources.ApplyResources(Me.IconContextStrip, "IconContextStrip")
        '
        'ToolStripMenuOpen
        '
        Me.ToolStripMenuOpen.Name = "ToolStripMenuOpen"
        resources.ApplyResources(Me.ToolStripMenuOpen, "ToolStripMenuOpen")
        '
        'MenuSeparator
        '
        Me.MenuSeparator.Name = "MenuSeparator"
        resources.ApplyResources(Me.MenuSeparator, "MenuSeparator")
        '
        'ToolStripMenuFinish
        '
        Me.ToolStripMenuFinish.Name = "ToolStripMenuFinish"
        resources.ApplyResources(Me.ToolStripMenuFinish, "ToolStripMenuFinish")
        '
        'FormMDI
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.LabelMonitor)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.LabelRecord)
        Me.Controls.Add(Me.ToolBar1)
        Me.KeyPreview = True
        Me.Menu = Me.MainMenu1
        Me.Name = "FormMDI"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.IconContextStrip.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
