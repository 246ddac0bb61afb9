Option Strict On
Option Explicit On

Imports Brilavel.SmartSite.Lib

''' <summary>
''' A layout part that draws a measured value as a bar graph. Its settings live in the ControlSave
''' held in data: GetControlSave copies them into the private display fields, and SetControlView
''' pushes them to the bar and redraws it.
''' </summary>
Public Class ClassMeasGraphic
    Inherits ClassFormControl


    Public Sub New(ByVal CreateData As MainObject.ClassMeasMember, ByVal SaveData As ControlSave, ByVal Pos As Point, ByVal a_Parent As Control, ByVal LayoutManager As ClassLayoutManager)
        MyBase.New(LayoutManager)

        measGraphic.Location = Pos
        a_Parent.Controls.Add(measGraphic)

        MyBase.Init(measGraphic, EnumLayoutPartsType.GraphicBar, CreateData, SaveData, EnumAttribute.UseMeasMember Or EnumAttribute.CanBootLogon)

        ' data may be Nothing here; for a new part it is replaced below before any field is read
        ' from it.
        data = SaveData

        SetAutoSize(False)

        SetToolTip_MeasMember()

        menuGraphic = New MenuItem(My.Resources.Res_ClassLayout.Res_ChangeConfiguration, AddressOf ChangeConfiguration_Click)
        Context.MenuItems.Add(0, menuGraphic)

        Call DispMenuAutoSize(False)
        Call DispMenuFont(False)
        Call DispMenuForeColor(False)
        Call DispMenuBackColor(False)
        Call DispMenuColorBar(False)

        ' A new part builds its record from the current state, takes Gainsboro from scaleBackColor
        ' as its background and derives its range from the member. Monitor is created in both
        ' branches because GetControlSave reads its normal and alarm colours.
        If SaveData Is Nothing Then
            Dim cs As ControlSave
            cs = ToControlSave()
            If cs.Monitor Is Nothing Then cs.Monitor = New MonitorItem
            data = cs

            data.BackgroundColor = scaleBackColor.ToArgb
            InitGaugeData()
        Else
            If data.Monitor Is Nothing Then data.Monitor = New MonitorItem
        End If

        ' The fields are loaded first so that SetControlView and the first value redraw work from
        ' the restored settings.
        Call GetControlSave()

        Call SetControlView()

        ov_UpdateMeasValue()
    End Sub

    ''' <summary>
    ''' Derives a default scale from the member. It starts at 0 to 1, widens the current value by 20
    ''' percent each way, and then lets alarm limits override. Value 50 with no valid limits gives
    ''' 40 to 60. Limits 20 and 80 give a spread of 12, so 8 to 92. Only a high limit of 80 sets the
    ''' top to 96 and keeps the value-based bottom.
    ''' </summary>
    Private Sub InitGaugeData()

        Dim alarmHi As Single = 3.4E+38F
        Dim alarmLo As Single = -3.4E+38F
        data.Graphic.GraphicMax = 1
        data.Graphic.GraphicMin = 0
        If Me.MeasMember IsNot Nothing Then
            alarmHi = MeasMember.AlarmHiValue
            alarmLo = MeasMember.AlarmLoValue
            If Me.MeasMember.IsMeasValueValid Then
                ' Math.Abs keeps the top above the bottom for negative values: -50 gives -60 to
                ' -40. A value of 0 gives an empty span, which the check further down resets.
                Dim c As Single = Math.Abs(CSng(MeasMember.MeasValue * 0.2))
                data.Graphic.GraphicMax = Me.MeasMember.MeasValue + c
                data.Graphic.GraphicMin = Me.MeasMember.MeasValue - c
            End If
        End If

        Dim dif As Single
        If MainObject.ClassMeasMember.IsMeasValueValid(alarmHi) AndAlso MainObject.ClassMeasMember.IsMeasValueValid(alarmLo) Then
            dif = CSng((alarmHi - alarmLo) * 0.2)
            data.Graphic.GraphicMax = alarmHi + dif
            data.Graphic.GraphicMin = alarmLo - dif
        ElseIf MainObject.ClassMeasMember.IsMeasValueValid(alarmHi) Then
            dif = Math.Abs(CSng(alarmHi * 0.2))
            data.Graphic.GraphicMax = alarmHi + dif
        ElseIf MainObject.ClassMeasMember.IsMeasValueValid(alarmLo) Then
            dif = Math.Abs(CSng(alarmLo * 0.2))
            data.Graphic.GraphicMin = alarmLo - dif
        End If


        ' Rounding happens after all adjustments. Without a member, the format string keeps four
        ' significant figures, so 96.123 becomes 96.12.
        If MeasMember IsNot Nothing Then
            data.Graphic.GraphicMax = MeasMember.AdjustDigit(data.Graphic.GraphicMax)
            data.Graphic.GraphicMin = MeasMember.AdjustDigit(data.Graphic.GraphicMin)
        Else
            data.Graphic.GraphicMax = CSng(data.Graphic.GraphicMax.ToString("0.000E+00"))
            data.Graphic.GraphicMin = CSng(data.Graphic.GraphicMin.ToString("0.000E+00"))
        End If

        ' An empty or inverted range falls back to 0 to 1. Examples are both ends at 0, or a high
        ' limit of 10 with a low limit of 20, which gives 8 over 22.
        If Not (data.Graphic.GraphicMax > data.Graphic.GraphicMin) Then
            data.Graphic.GraphicMax = 1
            data.Graphic.GraphicMin = 0
        End If
        data.Graphic.ScaleNumber = 1
        data.Graphic.AssistScaleNumber = 1
        ' Limit lines are only switched off here; a member with alarms enabled keeps whatever
        ' setting data already has.
        If MeasMember Is Nothing OrElse MeasMember.AlarmEnabled = False Then data.Graphic.LimitLineEnabled = False
        ' Logic members get a fixed 0 to 1 scale with direction 0 and no limit lines or gauge,
        ' whatever was computed above.
        If MeasMember IsNot Nothing AndAlso MeasMember.IsLogic Then
            data.Graphic.GraphicMax = 1
            data.Graphic.GraphicMin = 0
            data.Graphic.Direction = 0
            data.Graphic.LimitLineEnabled = False
            data.Graphic.GaugeEnabled = False
        End If
        ' Copies the new range into the display fields so that a following SetControlView or save
        ' uses it.
        Call GetControlSave()
    End Sub

    Private data As ControlSave


    Protected Overrides Sub DisposeFunc()
        measGraphic.Dispose()
        measGraphic = Nothing

        tool.Dispose()
        tool = Nothing
    End Sub


    ''' <summary>
    ''' Its MouseMove2, MouseUp2, MouseDown2 and MouseLeave2 events reach the overrides below
    ''' through Handles clauses.
    ''' </summary>
    Private WithEvents measGraphic As ControlGraphicBar = New ControlGraphicBar

    Private tool As ToolTip = New ToolTip

    Private menuGraphic As MenuItem
    Private menuChange As MenuItem
    Private menuConfig As MenuItem

#Region "表示設定"
    Private formSetting As FormGraphicBar
#End Region

    ' # 測定器項目未設定時に表示するツールチップの設定
    Private Sub SetToolTip_MeasMember()
        If MeasMember IsNot Nothing Then
            measGraphic.SetToolTip(tool, MeasMember.FullName)
        Else
            measGraphic.SetToolTip(tool, My.Resources.Res_ClassLayout.Res_MemberNothing)
        End If
    End Sub

    ' ###################### Menuクリックイベントプロシージャ ######################
#Region "構成設定"
    ' # 構成設定ダイアログを開く
    Private Sub ChangeConfiguration_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Without a member this menu item does nothing. The dialog edits data and the bar, and
        ' raises UpdateControlView to refresh the fields and the view; the handler is detached
        ' once the modal dialog returns.
        If MeasMember IsNot Nothing Then
            formSetting = New FormGraphicBar(ControlMinLen, LayoutControl.Parent, LayoutControl, data, MeasMember, measGraphic)

            AddHandler formSetting.UpdateControlView, AddressOf UpdateControlView
            formSetting.ShowDialog()
            RemoveHandler formSetting.UpdateControlView, AddressOf UpdateControlView
            formSetting.Dispose()
        End If
    End Sub
#End Region

    ' ###################### ClassFormControl Overrideメソッド ######################
#Region "ClassFormControl Overrideメソッド"
    ' # 測定器項目設定時に実行される
    ' # ToolTip設定
    Protected Overrides Sub ov_ChangedMeasMember()
        ' A new member recomputes the scale from scratch, which replaces any range set earlier in
        ' the dialog.
        SetToolTip_MeasMember()
        InitGaugeData()
        SetControlView()
    End Sub
#End Region

#Region "測定値を受け取る"
    ' # 測定値が更新された時に実行される
    ' # コントロールの再描画
    Protected Overrides Sub ov_UpdateMeasValue()
        ' AndAlso binds tighter than OrElse. The bar therefore redraws for a valid value, or for
        ' an invalid one whose text contains OVER in any letter case. Any other invalid value, or
        ' a missing member, keeps the previous image.
        If MeasMember IsNot Nothing AndAlso MeasMember.IsMeasValueValid OrElse _
        (MeasMember IsNot Nothing AndAlso MeasMember.IsMeasValueValid = False AndAlso MeasMember.StrMeasValue.ToUpper.Contains("OVER")) Then
            measGraphic.ClearGaugeImage()
            measGraphic.ChangeProportion()
            measGraphic.SetGaugeImage()
        End If
    End Sub
#End Region

#Region "ユーザー設定更新時に呼ばれる"
    ' # 測定器の設定状態が更新されたときに実行される
    ' # コントロールの再描画
    Protected Overrides Sub ov_UpdateSetting(ByVal sender As MainObject.ClassMeasMember)
        SetControlView()

        SetToolTip_MeasMember()
    End Sub

    '既定モニタ設定の保存(ToControlSaveオーバーライド)
    Protected Overrides Sub ToControlSaveEach(ByVal c As ControlSave)
        ' Saves the display fields rather than data.Graphic, so dialog edits reach the saved
        ' record only after GetControlSave has copied them.
        c.Graphic = New GraphicItem
        With c.Graphic
            .GraphicMax = dispMax
            .GraphicMin = dispMin
            .Direction = moveDirec
            .LimitLineEnabled = lmtLineEnabled
            .LimitLineColor = lmtLineColor.ToArgb
            .GaugeEnabled = gaugeEnabled
            .PanelColor = panelColor.ToArgb
            .ScaleNumber = scaleNumber
            .AssistScaleNumber = assistScaleNumber
            .ScaleColor = scaleColor.ToArgb
        End With
    End Sub
#End Region

#Region "コントロールの再描画"
    ' # コントロールの再描画
    Private dispMax As Single = 1 '表示最大値
    Private dispMin As Single = 0 '表示最小値
    Private moveDirec As Integer = 0 '移動方向(0-Left～1-Right)
    Private lmtLineEnabled As Boolean = False '上下限値表示
    Private lmtLineColor As Color = Color.Blue '上下限値色
    Private gaugeEnabled As Boolean = False 'ゲージ表示
    Private panelColor As Color = Color.Black 'パネルカラー
    Private scaleNumber As Integer = 1 '表示単位
    Private assistScaleNumber As Integer = 1 '補助単位数
    Private scaleColor As Color = Color.Black '表示単位色
    Private scaleBackColor As Color = Color.Gainsboro '目盛り背景色
    ''' <summary>
    ''' Requires data.Graphic and data.Monitor to be present. ForeColor slot 0 takes the normal
    ''' colour and slot 1 takes the alarm colour.
    ''' </summary>
    Private Sub GetControlSave()
        dispMax = data.Graphic.GraphicMax
        dispMin = data.Graphic.GraphicMin
        moveDirec = data.Graphic.Direction
        lmtLineEnabled = data.Graphic.LimitLineEnabled
        lmtLineColor = Color.FromArgb(data.Graphic.LimitLineColor)
        gaugeEnabled = data.Graphic.GaugeEnabled
        scaleNumber = data.Graphic.ScaleNumber
        assistScaleNumber = data.Graphic.AssistScaleNumber
        panelColor = Color.FromArgb(data.Graphic.PanelColor)
        scaleColor = Color.FromArgb(data.Graphic.ScaleColor)
        scaleBackColor = Color.FromArgb(data.BackgroundColor)
        ForeColor(0) = Color.FromArgb(data.Monitor.NormalColor)
        ForeColor(1) = Color.FromArgb(data.Monitor.AlarmColor)
    End Sub

    ''' <summary>
    ''' Passes data and the member to the bar, resizes its panel and rebuilds the gauge image in
    ''' clear, proportion, draw order.
    ''' </summary>
    Private Sub SetControlView()
        measGraphic.SetControlSave(data, MeasMember)
        measGraphic.SetPanelSize()

        measGraphic.ClearGaugeImage()
        measGraphic.ChangeProportion()
        measGraphic.SetGaugeImage()
    End Sub

    Private Sub UpdateControlView(ByVal sender As Object, ByVal e As System.EventArgs)
        GetControlSave()
        SetControlView()
    End Sub
#End Region

#Region "サイズ変更時に呼ばれる"
    ' # コントロール上でマウスが動いたとき呼ばれる
    Protected Overrides Sub Control_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles measGraphic.MouseMove2
        MyBase.Control_MouseMove(sender, e)
        ' The bar is resized and redrawn on every move only while a grip is being dragged in move
        ' mode, so it follows the new size live.
        If MoveEnabled AndAlso GripPos <> EnumGripPos.None Then
            measGraphic.SetPanelSize()
            measGraphic.ClearGaugeImage()
            measGraphic.ChangeProportion()
            measGraphic.SetGaugeImage()
        End If
    End Sub

    Protected Overrides Sub Control_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles measGraphic.MouseUp2
        MyBase.Control_MouseUp(sender, e)

        ' After release, the proportion and gauge image are rebuilt once more for the final size.
        measGraphic.ChangeProportion()
        measGraphic.SetGaugeImage()
    End Sub

    Protected Overrides Sub Control_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles measGraphic.MouseDown2
        MyBase.Control_MouseDown(sender, e)
    End Sub

    Protected Overrides Sub Control_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles measGraphic.MouseLeave2
        MyBase.Control_MouseLeave(sender, e)
    End Sub
#End Region

#Region "アクティブ表示ができるコントロール"
    '目盛り最小幅の取得
    Protected Overrides Function GetControlMinWidth(ByVal i As Integer) As Integer
        ' The gauge width is added when the saved record has the gauge on, and the result is then
        ' held to at least one grid step. With a grid of 16, a width of 10 becomes 16 and a width
        ' of 20 stays 20.
        If data.Graphic.GaugeEnabled Then
            i += measGraphic.GetGaugeWidth(0)
        End If

        Dim result As Integer
        Dim grid As Integer = LayManager.Grid
        If i < grid Then
            result = grid
        Else
            result = i
        End If
        Return result
    End Function
#End Region
    '背景色クリック(ClassFormControl)
    Protected Overrides Sub BackColor_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The bar's own colour handler is used, and the colour it picks is copied into panelColor
        ' so the next save stores it.
        measGraphic.PanelColor_Click(sender, e)
        panelColor = measGraphic.GetPanelColor()
    End Sub
End Class
