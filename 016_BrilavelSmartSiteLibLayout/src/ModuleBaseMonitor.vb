Imports System.Windows.Forms

''' <summary>
''' Gives the monitor display sizes the integer codes 0 to 4, and repeats them under other names
''' (MONITOR_SIZE, MonitorSize, Constants.Monitor) that all resolve to the same numbers. It also
''' holds state codes for checkboxes and loading, colour states, and helpers that size and place
''' controls. CreateControlData makes the CheckBox, then SetControlData gives it text, size and
''' position before adding it to the group box.
''' </summary>
Public Module ModuleBaseMonitor
    'Control Name
    Public Const MAX As Integer = 0
    Public Const MDL As Integer = 1
    Public Const MIN As Integer = 2
    Public Const EXR_MIN As Integer = 3
    Public Const MIN_BUTTON As Integer = 4
    ''' <summary>モニター画面の初期サイズ、ボタン(アイコン)サイズ</summary>
    Public Const WINDOW_SIZE_MIN As Integer = MIN
    Public Const WINDOW_SIZE_BUTTON As Integer = MIN_BUTTON
    'CheckBox Visible,Checked
    Public Const ITEM_VISIBLE_FALSE As Integer = 0
    Public Const ITEM_CHECKED_TRUE As Integer = 1
    Public Const ITEM_CHECKED_FALSE As Integer = 2
    'SU,SiteViewUSB Load
    Public Const NOT_USE As Integer = 0
    Public Const USE_ON As Integer = 1
    Public Const USE_OFF As Integer = 2
    'Color Change
    Public Enum Colors
        Normal
        Alarm
        NearAlarm
    End Enum

    ''' <summary>
    ''' Only size and location change, so the control keeps its text and its parent.
    ''' </summary>
    Public Sub ChangeControlData(ByVal Size_X As Integer, ByVal Size_Y As Integer, ByVal Point_X As Integer, ByVal Point_Y As Integer, ByVal Control As Control)

        Control.Size = New System.Drawing.Size(Size_X, Size_Y)
        Control.Location = New System.Drawing.Point(Point_X, Point_Y)

    End Sub

    ''' <summary>
    ''' Without a Text argument, the control's text becomes a single space.
    ''' </summary>
    Private Sub SetControlData(ByVal Size_X As Integer, ByVal Size_Y As Integer, ByVal Point_X As Integer, ByVal Point_Y As Integer, ByVal Control As Control, ByVal SetControl As Control, Optional Text As String = " ")
        Control.Text = Text
        Control.Size = New System.Drawing.Size(Size_X, Size_Y)
        Control.Location = New System.Drawing.Point(Point_X, Point_Y)
        ' Size and location are set before the control joins the group box, so it appears already
        ' placed.
        SetControl.Controls.Add(Control)
    End Sub

    Public Sub CreateControlData(ByVal Size_X As Integer, ByVal Size_Y As Integer, ByVal Point_X As Integer, ByVal Point_Y As Integer, ByRef Control As CheckBox, ByVal SetControl As GroupBox, Optional Text As String = " ")
        ' The caller's variable is replaced by a new CheckBox; any control it held before stays in
        ' its old parent.
        Control = New CheckBox()
        SetControlData(Size_X, Size_Y, Point_X, Point_Y, Control, SetControl, Text)
    End Sub

End Module

''' <summary>モニターの表示サイズ(ModuleBaseMonitor の MAX～MIN_BUTTON)</summary>
Public Enum MONITOR_SIZE As Integer
    ''' <summary>
    ''' Since each member copies a module constant, a stored 2 casts to MONITOR_SIZE.Min.
    ''' </summary>
    Max = ModuleBaseMonitor.MAX
    Mdl = ModuleBaseMonitor.MDL
    Min = ModuleBaseMonitor.MIN
    Exr_Min = ModuleBaseMonitor.EXR_MIN
    Min_Button = ModuleBaseMonitor.MIN_BUTTON
End Enum

''' <summary>モニターの表示サイズ(2332用の名前)</summary>
Public Enum MonitorSize As Integer
    ''' <summary>
    ''' LARGE is 0 and SMALLEST is 4, so values pass between the enums unchanged.
    ''' </summary>
    LARGE = MONITOR_SIZE.Max
    MIDDLE = MONITOR_SIZE.Mdl
    SMALL = MONITOR_SIZE.Min
    MINIMUM = MONITOR_SIZE.Exr_Min
    SMALLEST = MONITOR_SIZE.Min_Button
End Enum

''' <summary>定数</summary>
Public Class Constants
    ''' <summary>モニターの表示サイズ</summary>
    Public Class Monitor
        ''' <summary>
        ''' The default size is the largest size (0), not WINDOW_SIZE_MIN.
        ''' </summary>
        Public Const DefaultSize As Integer = MONITOR_SIZE.Max
        Public Const MiddleSize As Integer = MONITOR_SIZE.Mdl
        Public Const SmallSize As Integer = MONITOR_SIZE.Min
        Public Const MiniSize As Integer = MONITOR_SIZE.Exr_Min
        Public Const IconSize As Integer = MONITOR_SIZE.Min_Button
    End Class
End Class

''' <summary>サイズ変更のつまみ位置(0:つまみ外)</summary>
Public Enum EnumGripPos As Integer
    None = 0
End Enum
