Partial Class FormMDI
    Inherits System.Windows.Forms.Form

    Public Sub New()
        BeforeCombineTable = New MonitoringLibrary.XAccess.SSUCombine()
        _IsFullScreen = False
        isListVisible = False
        ButtonFunc = New Brilavel.SmartSite.Lib.ModuleSystem.Delegate_ArgumentIsNothing() {AddressOf ActionOpenMap, Nothing, Nothing, AddressOf ActionShowList, AddressOf ActionCheck, Nothing, Nothing, AddressOf ActionMonitor, AddressOf ActionMonitorList, Nothing, Nothing, AddressOf ActionRecord, AddressOf ActionCollect, AddressOf ActionAutoCollect, Nothing, AddressOf ActionWaveSelect, Nothing, Nothing, AddressOf ActionTopView}
        SendList = New List(Of Brilavel.SmartSite.MainObject.ClassComModule)()
        Brilavel.SmartSite.Lib.ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        Brilavel.SmartSite.Lib.ModuleFormTool.DefaultFontSetting(Me)
        InitResources()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Private WithEvents MenuFile As System.Windows.Forms.MenuItem
    Private WithEvents MenuFileMap As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Private WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Private WithEvents MenuRec As System.Windows.Forms.MenuItem
    Private WithEvents MenuFileRename As System.Windows.Forms.MenuItem
    Private WithEvents MenuFileChange As System.Windows.Forms.MenuItem
    Private WithEvents MenuFileNew As System.Windows.Forms.MenuItem
    Private WithEvents MenuFileCopy As System.Windows.Forms.MenuItem
    Private WithEvents MenuFileDelete As System.Windows.Forms.MenuItem
    Private WithEvents MenuFileRoundCollect As System.Windows.Forms.MenuItem
    Private WithEvents MenuFileExportMain As System.Windows.Forms.MenuItem
    Private WithEvents MenuFileExit As System.Windows.Forms.MenuItem
    Private WithEvents MenuFileListShow As System.Windows.Forms.MenuItem
    Private WithEvents MenuFileBar1 As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Private WithEvents MenuFileExitBar As System.Windows.Forms.MenuItem
    Private WithEvents MenuRecStartStop As System.Windows.Forms.MenuItem
    Private WithEvents MenuRecCollectSetting As System.Windows.Forms.MenuItem
    Private WithEvents MenuRecCollect As System.Windows.Forms.MenuItem
    Private WithEvents MenuRecCollectBlock As System.Windows.Forms.MenuItem
    Private WithEvents MenuRecTimeAdjust As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents BUTTON_SEP12 As System.Windows.Forms.ToolBarButton
    Private WithEvents BUTTON_SEP21 As System.Windows.Forms.ToolBarButton
    Private WithEvents BUTTON_SEP22 As System.Windows.Forms.ToolBarButton
    Private WithEvents BUTTON_SEP31 As System.Windows.Forms.ToolBarButton
    Private WithEvents BUTTON_SEP32 As System.Windows.Forms.ToolBarButton
    Private WithEvents BUTTON_SEP11 As System.Windows.Forms.ToolBarButton
    Private WithEvents BUTTON_MON As System.Windows.Forms.ToolBarButton
    Private WithEvents BUTTON_MONLIST As System.Windows.Forms.ToolBarButton
    Private WithEvents BUTTON_REC As System.Windows.Forms.ToolBarButton
    Private WithEvents BUTTON_COLLECT As System.Windows.Forms.ToolBarButton
    Private WithEvents BUTTON_MAP As System.Windows.Forms.ToolBarButton
    Private WithEvents BUTTON_LIST As System.Windows.Forms.ToolBarButton
    Private WithEvents BUTTON_CHECK As System.Windows.Forms.ToolBarButton
    Private WithEvents LabelRecord As System.Windows.Forms.Label
    Private WithEvents MenuMonitor As System.Windows.Forms.MenuItem
    Private WithEvents MenuMonitorStart As System.Windows.Forms.MenuItem
    Private WithEvents MenuMonitorBar As System.Windows.Forms.MenuItem
    Private WithEvents MenuAlarmSetting As System.Windows.Forms.MenuItem
    Private WithEvents MenuAlarmList As System.Windows.Forms.MenuItem
    Private WithEvents MenuAlarmDelete As System.Windows.Forms.MenuItem
    Private WithEvents MenuAlarmEx As System.Windows.Forms.MenuItem
    Private WithEvents MenuTool As System.Windows.Forms.MenuItem
    Private WithEvents MenuToolModeChange As System.Windows.Forms.MenuItem
    Private WithEvents MenuToolModeSetting As System.Windows.Forms.MenuItem
    Private WithEvents MenuHelp As System.Windows.Forms.MenuItem
    Private WithEvents MenuHelpOpen As System.Windows.Forms.MenuItem
End Class
