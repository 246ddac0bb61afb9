' Declares control fields for the form: menu items and toolbar buttons from the older MainMenu and
' ToolBar classes, a status strip with labels and a progress bar, and a Windows Forms timer. Every
' field is WithEvents, so a method in this partial class with a Handles clause on one is wired to
' that control's events. Assigning a new instance moves those handlers to it. Fields start as
' Nothing and raise no events until an instance is assigned.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Net.Sockets
Imports System.Threading
Imports GENNECTXHelper

Imports Dashboard.CGENECTServer
Imports Dashboard.CGENNECTClient

Imports CommonFunction

Partial Public Class FormMDI
    Inherits System.Windows.Forms.Form
    Implements GENNECTXHelper.IView

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' A MenuItem is shown only after it is added to a parent's MenuItems collection, so the order
    ''' of these declarations does not set the menu order.
    ''' </summary>
    Private WithEvents MenuVersion As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ToolBarButton has no Click event of its own. Clicks arrive through the owning ToolBar's
    ''' ButtonClick event, so WithEvents on these fields does not connect click handling by itself.
    ''' </summary>
    Private WithEvents BUTTON_TOPVIEW As System.Windows.Forms.ToolBarButton
    Private WithEvents BUTTON_SEP41 As System.Windows.Forms.ToolBarButton
    Private WithEvents BUTTON_SEP42 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' The labels and the progress bar are ToolStrip items, so they appear only after they are
    ''' added to StatusStrip1's Items collection.
    ''' </summary>
    Private WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Private WithEvents StatusLabelNow As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents StatusLabelAutoCollect As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    ''' <summary>
    ''' This timer raises Tick on the UI thread, so a Tick handler can update the status labels
    ''' directly without Invoke. It ticks only after Enabled is set or Start is called.
    ''' </summary>
    Private WithEvents TimerStatus As System.Windows.Forms.Timer
    Private WithEvents MenuAlarm As System.Windows.Forms.MenuItem
    Private WithEvents MenuMonitorSetting As System.Windows.Forms.MenuItem

    Private WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Private WithEvents MenuAlarmBar1 As System.Windows.Forms.MenuItem
    Private WithEvents MenuAlarm2342 As System.Windows.Forms.MenuItem
    Private WithEvents MenuRecViewer As System.Windows.Forms.MenuItem
    Private WithEvents MenuRecViewerBar As System.Windows.Forms.MenuItem
    Private WithEvents MenuAlarm2342Bar As System.Windows.Forms.MenuItem
    Private WithEvents MenuAlarmIntAlarm As System.Windows.Forms.MenuItem
    Private WithEvents MenuDebugWindow As System.Windows.Forms.MenuItem
    Private WithEvents MenuTestTool As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem34 As System.Windows.Forms.MenuItem
    Private WithEvents MenuFileDetail As System.Windows.Forms.MenuItem
    Private WithEvents MenuFileAllView As System.Windows.Forms.MenuItem
    Private WithEvents MenuFileEdit As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Private WithEvents MenuFileExport As System.Windows.Forms.MenuItem
    Private WithEvents MenuHelpBar1 As System.Windows.Forms.MenuItem
    Private WithEvents MenuHelpBar2 As System.Windows.Forms.MenuItem
    Private WithEvents MenuFileCombine As System.Windows.Forms.MenuItem
    Private WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Private WithEvents MenuToolClient As System.Windows.Forms.MenuItem
    Private WithEvents MenuToolClientServerSetting As System.Windows.Forms.MenuItem
    Private WithEvents MenuToolClientGetServerSetting As System.Windows.Forms.MenuItem
    Private WithEvents MenuToolModbus As System.Windows.Forms.MenuItem
    Private WithEvents MenuToolModbusOption As System.Windows.Forms.MenuItem
    Private WithEvents MenuToolModbusAddressmap As System.Windows.Forms.MenuItem
    Private WithEvents MenuVerup As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Where these buttons appear is set by their position in the ToolBar's Buttons collection, not
    ''' by where they are declared.
    ''' </summary>
    Private WithEvents BUTTON_WAVE As System.Windows.Forms.ToolBarButton
    Private WithEvents BUTTON_SEP51 As System.Windows.Forms.ToolBarButton
    Private WithEvents Menu2354WriteConfig As System.Windows.Forms.MenuItem
    Private WithEvents MenuBar2354 As System.Windows.Forms.MenuItem
    Private WithEvents Menu2354ReadCFRecordData As System.Windows.Forms.MenuItem
#End Region


End Class
