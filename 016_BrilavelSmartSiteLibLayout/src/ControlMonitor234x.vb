' A Windows Forms user control that shows one measurement channel as an ON/OFF indicator with its
' comment text, and, for a PW_2342 module in PC control mode, lets the user click to switch that
' output. The constructor binds the measurement member, fills the comment labels and tooltips, and
' decides whether the ON/OFF buttons are live. The MonitorSize setter builds either the normal or
' the extra-small layout and sizes the control to fit it. RefreshMeasValue turns the measured
' value into the CHUse state, and then SetONOFF and ChangeColor show and paint the matching
' controls. Mouse events from every child control are re-raised as the Label events for the
' container.
Option Explicit On
Option Strict On

Imports Brilavel.SmartSite.[Lib]
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.MainObject

Public Class ControlMonitor234x
    Implements IControlMonitor


#Region "フィールド"
    'マウスイベント用変数
    Public Event LabelMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Implements Brilavel.SmartSite.LibLayout.IControlMonitor.LabelMouseDown
    Public Event LabelMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Implements Brilavel.SmartSite.LibLayout.IControlMonitor.LabelMouseMove
    Public Event LabelMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Implements Brilavel.SmartSite.LibLayout.IControlMonitor.LabelMouseUp
    Public Event WidthChanged As IControlMonitor.WidthChangedEventHandler Implements Brilavel.SmartSite.LibLayout.IControlMonitor.WidthChanged

    ''' <summary>
    ''' Assigned through SetCommentMaxWidth but read only when the extra-small layout is built, so
    ''' it must be set before MonitorSize for the common width to take effect.
    ''' </summary>
    Private CommentMaxWidth As Integer                          '２３４２の時にコメント(CNo・Name)の最大幅で揃える時に使用する
    Private MoniSize As Integer                                 'モニタサイズ(等倍・縮小・極小)
    Private ModuleTip As New ControlToolTip()                   'ツールチップ用

    ''' <summary>
    ''' State shared by display and clicks: 0 means no valid value, 1 means a nonzero value (ON),
    ''' and 2 means a value of zero (OFF).
    ''' </summary>
    Private CHUse As Integer = 0                                'オンオフ用
    Private ON_OFF_Label As String = Global.Brilavel.SmartSite.LibLayout.My.Resources.ControlMonitor234x_Res.Res_ON_OFF_Label

    Private MeasMember As ClassMeasMember
    Private ButtonEnabled As Boolean
#End Region

    Public Shadows Property BackColor() As System.Drawing.Color Implements IControlMonitor.BackColor
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            MyBase.BackColor = value
        End Set
    End Property

    Public Shadows Property Visible() As Boolean Implements IControlMonitor.Visible
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

    Public Shadows Property Location() As System.Drawing.Point Implements IControlMonitor.Location
        Get
            Return MyBase.Location
        End Get
        Set(ByVal value As System.Drawing.Point)
            MyBase.Location = value
        End Set
    End Property

    Public Shadows Property Size() As System.Drawing.Size Implements IControlMonitor.Size
        Get
            Return MyBase.Size
        End Get
        Set(ByVal value As System.Drawing.Size)
            MyBase.Size = value
        End Set
    End Property

#Region "コンストラクタ"
    Public Sub New(ByVal a_MeasMember As ClassMeasMember)
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)

        MeasMember = a_MeasMember

        'コメントを作成 モニタのサイズ等によって表示・非表示が切り替わります
        CHMoni.Text = MeasMember.Comment
        LabMin_String.Text = MeasMember.Comment

        ModuleTip.SetToolTip(Me, MeasMember.Parent.FullName)
        ModuleTip.SetToolTips(CType(Me.Controls, System.Windows.Forms.Control.ControlCollection), MeasMember.Parent.FullName)

        ' AndAlso keeps the CType to Class2342 from running for other module types, where the cast
        ' would throw.
        ButtonEnabled = MeasMember.Parent.ModuleType = MODULE_TYPE.PW_2342 _
            AndAlso CType(MeasMember.Parent, Class2342).IsPcControlMode(MeasMember.MeasMemberIndex)

        ' Click handlers are attached only when buttons are live, so Button_Click can always
        ' assume the parent is a Class2342; LabMin_Integer also toggles, which gives the
        ' extra-small layout a click target.
        If ButtonEnabled Then
            AddHandler ButtonOFF.MouseClick, AddressOf Button_Click
            AddHandler ButtonON.MouseClick, AddressOf Button_Click
            AddHandler LabMin_Integer.MouseClick, AddressOf Button_Click
        Else
            ButtonOFF.Visible = False
            ButtonON.Visible = False
        End If
    End Sub

    Public WriteOnly Property SetCommentMaxWidth() As Integer Implements Brilavel.SmartSite.LibLayout.IControlMonitor.SetCommentMaxWidth
        Set(ByVal Value As Integer)
            CommentMaxWidth = Value
        End Set
    End Property
    Public WriteOnly Property SetUnitMaxWidth() As Integer Implements Brilavel.SmartSite.LibLayout.IControlMonitor.SetUnitMaxWidth
        Set(ByVal value As Integer)
            'ユニットを持っていないので何もしない
        End Set
    End Property

#End Region

#Region "イベント関連"
    ''' <summary>
    ''' Frees the tooltip helper together with the control.
    ''' </summary>
    Private Sub ControlMonitor_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ModuleTip.Dispose()
        ModuleTip = Nothing
    End Sub

    'イベント発行
    Private Sub Control_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, CHMoni.MouseDown, ButtonON.MouseDown, ButtonOFF.MouseDown, LabMin_String.MouseDown, LabMin_Integer.MouseDown, LabelOFF.MouseDown, LabelON.MouseDown
        RaiseEvent LabelMouseDown(sender, e)
    End Sub
    Private Sub Control_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, CHMoni.MouseMove, ButtonON.MouseMove, ButtonOFF.MouseMove, LabMin_String.MouseMove, LabMin_Integer.MouseMove, LabelOFF.MouseMove, LabelON.MouseMove
        RaiseEvent LabelMouseMove(sender, e)
    End Sub
    Private Sub Control_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, CHMoni.MouseUp, ButtonON.MouseUp, ButtonOFF.MouseUp, LabMin_String.MouseUp, LabMin_Integer.MouseUp, LabelOFF.MouseUp, LabelON.MouseUp
        RaiseEvent LabelMouseUp(sender, e)
    End Sub
#End Region

#Region "実装"
    '測定値更新
    Public Sub RefreshMeasValue(ByVal MonitorColor() As System.Drawing.Color) Implements Brilavel.SmartSite.LibLayout.IControlMonitor.RefreshMeasValue
        If MeasMember.IsMeasValueValid Then
            ' For example, a valid value of 0 gives 2 (OFF), and a valid value of 5 gives 1 (ON);
            ' an invalid value gives 0, so both indicators are hidden and the value text is
            ' cleared.
            CHUse = CInt(IIf(MeasMember.MeasValue = 0, 2, 1))
        Else
            CHUse = 0
        End If
        SetONOFF()
        ChangeColor(MonitorColor)
    End Sub

    ''' <summary>
    ''' Caches the last palette so Button_Click can repaint by passing Nothing; index 0 is the OFF
    ''' colour and index 1 the ON colour, so the array needs at least two entries.
    ''' </summary>
    Private u() As System.Drawing.Color
    Private Sub ChangeColor(ByVal c() As System.Drawing.Color)
        If c IsNot Nothing Then u = c
        If u Is Nothing Then Exit Sub
        ' Only states 1 and 2 repaint; in state 0 the colours from the last valid state stay on
        ' the controls, which SetONOFF has hidden.
        Select Case CHUse
            Case 1
                LabelON.BackColor = u(1)
                LabelOFF.BackColor = Me.BackColor
                ButtonOFF.BackColor = Me.BackColor
                LabMin_Integer.ForeColor = u(1)
            Case 2
                LabelON.BackColor = Me.BackColor
                LabelOFF.BackColor = u(0)
                ButtonON.BackColor = Me.BackColor
                LabMin_Integer.ForeColor = u(0)
        End Select
    End Sub
#End Region

#Region "ON OFF表示"
    Private Sub SetONOFF()
        Select Case CHUse
            Case 1
                ' In the ON state the OFF side shows as a clickable button when buttons are live,
                ' or as a plain label otherwise, while LabelON shows the current state.
                ButtonOFF.Visible = ButtonEnabled
                LabelOFF.Visible = Not ButtonEnabled
                ButtonON.Visible = False
                LabelON.Visible = True
                LabMin_Integer.Text = ON_OFF_Label
            Case 2
                ButtonOFF.Visible = False
                LabelOFF.Visible = True
                ButtonON.Visible = ButtonEnabled
                LabelON.Visible = Not ButtonEnabled
                LabMin_Integer.Text = ON_OFF_Label
            Case 0
                ButtonLabel_Visible()
                LabMin_Integer.Text = ""
        End Select
        ' モニタサイズ極小の場合 コモンモニタ等で100で使われるのでインジケータに変更なし
        If MoniSize = MONITOR_SIZE.Exr_Min Then
            ButtonLabel_Visible()
        End If
    End Sub
    Private Sub ButtonLabel_Visible()
        ButtonOFF.Visible = False
        ButtonON.Visible = False
        LabelOFF.Visible = False
        LabelON.Visible = False
    End Sub
#End Region

    Public ReadOnly Property ExrMinCommentWidth() As Integer Implements IControlMonitor.ExrMinCommentWidth
        Get
            Return LabMin_String.Width
        End Get
    End Property

    Public ReadOnly Property UnitWidth() As Integer Implements IControlMonitor.UnitWidth
        Get
            Return 0 '単位ラベルをもたないのでとりあえず 2009.08.27
        End Get
    End Property

    Public ReadOnly Property DefaultHeight() As Integer Implements IControlMonitor.DefaultHeight
        Get
            ' Returns the current height, so it reflects whichever layout MonitorSize applied
            ' last.
            Return Me.Height
        End Get
    End Property

#Region "サイズ設定"


    '２３４２の時
    Public Property MonitorSize() As Integer Implements IControlMonitor.MonitorSize
        Get
            Return MoniSize
        End Get
        Set(ByVal Value As Integer)
            ' Stored before the layout methods run, because SizeMin calls SetONOFF, which reads
            ' MoniSize.
            MoniSize = Value
            Select Case Value
                Case 2
                    SizeMin()
                Case 3
                    SizeExr_Min()
                Case Else
                    ModuleApp.BugMsgBox("Size()")
            End Select
            'ここで大きさを決定
            If Value <> MONITOR_SIZE.Exr_Min Then
                ' Width is the right edge of ButtonON plus a 20-pixel margin, widened to the right
                ' edge of CHMoni if the comment reaches further. For example, ButtonON at X=60
                ' with width 30 gives 110, CHMoni at X=10 with width 120 gives 130, so the width
                ' is 130. The height ends at the bottom of ButtonON.
                Dim W_Pos As Integer = ButtonON.Location.X + ButtonON.Width + 20
                If CHMoni.Location.X + CHMoni.Width > W_Pos Then
                    W_Pos = CHMoni.Location.X + CHMoni.Width
                End If
                Me.Size = New Size(W_Pos, ButtonON.Location.Y + ButtonON.Height)
            Else
                ' The extra-small size ends at the right and bottom edges of LabMin_Integer, which
                ' SizeExr_Min has just placed.
                Me.Size = New Size(LabMin_Integer.Location.X + LabMin_Integer.Width, LabMin_Integer.Location.Y + LabMin_Integer.Height)
            End If
        End Set
    End Property

    'モニタサイズ極小
    Private Sub SizeMin()
        ' Reapplies the indicator visibility for the current state after the layout switch.
        CHMoni.Location = New Point(10, 3)
        CHMoni.Visible = True
        LabMin_String.Visible = False
        LabMin_Integer.Visible = False
        SetONOFF()
        CHMoni.Font = ModuleFormTool.FontSetting(CHMoni.Font.Name, 9.75!, FontStyle.Regular)
    End Sub

    'モニタサイズ極極小
    Private Sub SizeExr_Min()
        ' AutoSize is turned off so the fixed CommentMaxWidth sticks and comments line up across
        ' monitors; the next call is given LabMin_String.Width, so it must run after the comment
        ' label has been sized.
        LabMin_String.AutoSize = False
        ChangeControlData(CommentMaxWidth, 19, 0, 0, LabMin_String)
        ChangeControlData(40, 20, LabMin_String.Width, 0, LabMin_Integer)
        CHMoni.Visible = False
        ButtonOFF.Visible = False
        ButtonON.Visible = False
        LabelOFF.Visible = False
        LabelON.Visible = False
        LabMin_String.Visible = True
        LabMin_Integer.Visible = True
        LabMin_Integer.TextAlign = ContentAlignment.MiddleRight
    End Sub

#End Region

    '押された時の処理
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Right or middle clicks, and clicks while no valid value is shown, are ignored. Otherwise
        ' the state flips (2 to 1, 1 to 2), the controls swap, CHOut is sent True for ON, and
        ' ChangeColor repaints with the cached palette.
        If e.Button <> Windows.Forms.MouseButtons.Left OrElse CHUse = 0 Then Return
        If CHUse = 2 Then
            CHUse = 1
        Else
            CHUse = 2
        End If
        SetONOFF()
        CType(MeasMember.Parent, Class2342).CHOut(MeasMember.MeasMemberIndex, CHUse = 1)
        ChangeColor(Nothing)
    End Sub



End Class
