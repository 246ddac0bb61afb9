' A settings dialog for a bar graphic. The constructor fixes the allowed size range from the
' owner's client area and the layout control's position, then Init copies the stored ControlSave
' values, alarm limits and colours into the form's text boxes, check boxes and colour fields.
' Width and height are shown without the gauge strip: the gauge width (asked of the
' ControlGraphicBar) and the fixed gauge height are subtracted on load and added back on save. Key
' filters, TextChanged, Validating and the Enter key check the max/min entries while they are
' edited. The update button runs CheckSetting, writes everything into the shared ControlSave and
' layout control, and raises UpdateControlView; dataList and the layout control are changed only
' on that path.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember
Imports Brilavel.SmartSite.Lib
Public Class FormGraphicBar
    '----- インターフェース -----
    Public Event UpdateControlView(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Max, min, alarm-high and alarm-low boxes, in that order; all four share the Text_KeyPress
    ''' filter, and GetIndex maps a sender back to this position.
    ''' </summary>
    Private textIp(3) As TextBox
    ''' <summary>
    ''' Width, height, scale and assist-scale boxes, which get the digits-and-backspace filter
    ''' Text_KeyPress1.
    ''' </summary>
    Private textIp1(3) As TextBox
    Private labelIp(3) As Label
    ''' <summary>
    ''' Set on the first Init so the KeyPress handlers are attached only once even if Init runs
    ''' again.
    ''' </summary>
    Private fOnce As Boolean = False
    Private lmtLineColor As Color     '上下線色
    Private fileName As String        'バイナリファイル名
    ''' <summary>
    ''' Lower size bound; the constructor passes the same length for both width and height.
    ''' </summary>
    Private minSize As Size
    ''' <summary>
    ''' Upper size bound from SetMaxSize; the width and height checks subtract the gauge size from
    ''' it.
    ''' </summary>
    Private maxSize As Size
    ''' <summary>
    ''' Zero when the gauge check box is off; otherwise the width reported by measGraphic.
    ''' </summary>
    Private gaugeWidth As Integer
    Private gaugeHeight As Integer
    Private scaleColor As Color
    Private scaleBackColor As Color
    ''' <summary>
    ''' Shared ControlSave; this form reads it in Init and writes back into it only in the two
    ''' UpdateSaveData methods.
    ''' </summary>
    Private dataList As ControlSave
    Private measMember As ClassMeasMember
    Private layoutControl As Control
    Private setting As ModuleMeasMember.ClassMeasMemberSetting
    Private measGraphic As ControlGraphicBar
    ''' <summary>
    ''' Index 0 holds the monitor's normal colour and index 1 its alarm colour.
    ''' </summary>
    Private fColor(1) As Color
    Private bColor As Color


    ''' <summary>
    ''' Shown by Checkdigit when an entry carries more than seven significant digits, warning that
    ''' the value will be rounded.
    ''' </summary>
    Private Res_Txt_digitError As String = "有効桁数が７桁を超えると数値の丸めが発生します。"

    ''' <summary>
    ''' The three arrays are filled before the size setup and Init, because Init loops over them to
    ''' attach handlers and set unit labels.
    ''' </summary>
    Friend Sub New(ByVal length As Integer, ByVal r As Control, ByVal layctrl As Control, _
        ByVal d As ControlSave, ByVal mem As ClassMeasMember, ByVal graphic As ControlGraphicBar)

        ' この呼び出しは System.Windows.Forms.Form が必要です。
        AutoScaleModeSetting(Me)
        ' InitializeComponent() の呼び出しは System.Windows.Forms.Form に必要です
        InitializeComponent()
        DefaultFontSetting(Me)                  ' 既定のフォントを設定する

        InitResources()

        textIp(0) = TextMax
        textIp(1) = TextMin
        textIp(2) = TextAlarmHi
        textIp(3) = TextAlarmLo

        textIp1(0) = TextWidth
        textIp1(1) = TextHeight
        textIp1(2) = TextScale
        textIp1(3) = TextAssistScale

        labelIp(0) = LabelUnit1
        labelIp(1) = LabelUnit2
        labelIp(2) = LabelUnit3
        labelIp(3) = LabelUnit4

        SetMinSize(length, length)
        ' Worked example: a client area 800 wide with the layout control at X = 100 gives a
        ' maximum width of 800 - 100 - 1 = 699.
        SetMaxSize(r.ClientRectangle, layctrl.Location)
        Init(d, layctrl, mem, graphic)


    End Sub

    Private Sub SetMinSize(ByVal w As Integer, ByVal h As Integer)

        minSize.Width = w
        minSize.Height = h

    End Sub
    Private Sub SetMaxSize(ByVal r As Rectangle, ByVal p As Point)

        ' Space left from the control's position to the client area's right and bottom edges, one
        ' pixel short of each edge.
        maxSize.Width = r.Width - p.X - 1
        maxSize.Height = r.Height - p.Y - 1

    End Sub

    Private Sub SetGaugeSize()
        ' Keeps gaugeWidth and gaugeHeight at zero while the gauge is off, so the width and height
        ' sums elsewhere then use the bare bar size.
        If CheckGauge.Checked Then

            SetGaugeWidth()
            SetGaugeHeight()

        Else

            gaugeWidth = 0
            gaugeHeight = 0

        End If

    End Sub

    Private Sub SetGaugeWidth()

        ' The current dataList is handed to measGraphic before the width is read, so the width
        ' reflects whatever dataList holds at that moment.
        measGraphic.SetControlSave(dataList, measMember)
        gaugeWidth = measGraphic.GetGaugeWidth(0)

    End Sub

    Private Sub SetGaugeHeight()

        ' The gauge height is a fixed 20 pixels, unlike the width, which comes from measGraphic.
        gaugeHeight = 20

    End Sub

    Private Sub Init(ByVal data As ControlSave, ByVal layControl As Control, _
        ByVal member As ClassMeasMember, ByVal graphic As ControlGraphicBar)
        Dim i As Integer

        dataList = data
        measMember = member
        layoutControl = layControl
        ' The member setting is cached here; its DgtExpIndex is used for every conversion between
        ' text and value on this form.
        setting = measMember.GetMemberSetting()
        measGraphic = graphic

        Dim MaxValue As Single
        Dim MinValue As Single
        ' Only handlers are guarded by fOnce; the values below are reloaded on every call.
        If Not fOnce Then
            '初回動作
            fOnce = True
            For i = 0 To textIp.GetUpperBound(0)
                AddHandler textIp(i).KeyPress, AddressOf Text_KeyPress
            Next

            For i = 0 To textIp1.GetUpperBound(0)
                AddHandler textIp1(i).KeyPress, AddressOf Text_KeyPress1
            Next
        End If

        For i = 0 To labelIp.GetUpperBound(0)
            ' All four unit labels get the same unit text from the member's display setting.
            labelIp(i).Text = measMember.GetMemberSetting().Disp.DefUnitWithoutExp
        Next

        ' ComboInit must run first, because the next statements index ComboMove.Items with the
        ' saved Direction, which has to be 0 to 3.
        ComboInit()
        TextMax.Text = _
               ClassMeasMemberSetting.ToAlarmString(dataList.Graphic.GraphicMax, _
                    setting.Disp.DgtExpIndex)
        TextMin.Text = _
               ClassMeasMemberSetting.ToAlarmString(dataList.Graphic.GraphicMin, _
                    setting.Disp.DgtExpIndex)
        MaxValue = measMember.AlarmHiValue
        MinValue = measMember.AlarmLoValue
        ' An alarm limit that IsMeasValueValid rejects is shown as "----" rather than converted.
        If ClassMeasMember.IsMeasValueValid(MaxValue) Then
            TextAlarmHi.Text = ClassMeasMemberSetting.ToAlarmString(MaxValue, _
                                 setting.Disp.DgtExpIndex)
        Else
            TextAlarmHi.Text = "----"
        End If
        If ClassMeasMember.IsMeasValueValid(MinValue) Then
            TextAlarmLo.Text = ClassMeasMemberSetting.ToAlarmString(MinValue, _
                                setting.Disp.DgtExpIndex)
        Else
            TextAlarmLo.Text = "----"
        End If

        ' ComboMove is set before CheckGauge, so the saved GaugeEnabled value is applied after any
        ' change ComboMove_SelectedIndexChanged makes to the check box.
        ComboMove.Text = ComboMove.Items(dataList.Graphic.Direction)
        CheckLimit.Checked = dataList.Graphic.LimitLineEnabled
        ' Colours are stored as ARGB integers; FromArgb here and ToArgb in UpdateSaveData convert
        ' them in each direction.
        lmtLineColor = System.Drawing.Color.FromArgb(dataList.Graphic.LimitLineColor)
        CheckGauge.Checked = dataList.Graphic.GaugeEnabled
        ' The gauge size must be known before the width and height boxes are filled, since they
        ' show the layout size minus the gauge.
        SetGaugeSize()
        ' Example: a layout control 300 wide with a gauge 50 wide shows 250; UpdateSaveData adds
        ' the 50 back.
        TextWidth.Text = layoutControl.Width - gaugeWidth
        TextHeight.Text = layoutControl.Height - gaugeHeight
        TextScale.Text = dataList.Graphic.ScaleNumber
        TextAssistScale.Text = dataList.Graphic.AssistScaleNumber
        scaleColor = System.Drawing.Color.FromArgb(dataList.Graphic.ScaleColor)
        scaleBackColor = System.Drawing.Color.FromArgb(dataList.BackgroundColor)
        fColor(0) = System.Drawing.Color.FromArgb(dataList.Monitor.NormalColor)
        fColor(1) = System.Drawing.Color.FromArgb(dataList.Monitor.AlarmColor)
        bColor = System.Drawing.Color.FromArgb(dataList.Graphic.PanelColor)
        ' For logic members the range, direction, limit, gauge and background controls are
        ' disabled.
        If measMember.IsLogic Then
            InitIsLogic()
        End If
        ' This runs after InitIsLogic, so CheckLimit's enabled state ends up following
        ' AlarmEnabled for every member.
        If measMember.AlarmEnabled = True Then
            CheckLimit.Enabled = True
        Else
            CheckLimit.Enabled = False

        End If

        ' Both click handlers are called directly to make the dependent buttons and boxes match
        ' the check box states just loaded.
        CheckLimit_Click(Nothing, Nothing)
        Me.CheckBox2_Click(Nothing, Nothing)

    End Sub

    Private Sub InitIsLogic()
        TextMax.Enabled = False
        TextMin.Enabled = False
        ComboMove.Enabled = False
        CheckLimit.Enabled = False
        CheckGauge.Enabled = False
        ButtonBackColor.Enabled = False
    End Sub

    Private Sub ComboInit()
        With ComboMove.Items
            .Add(My.Resources.FormGraphicBar_Res.Res_Direction1)
            .Add(My.Resources.FormGraphicBar_Res.Res_Direction2)
            .Add(My.Resources.FormGraphicBar_Res.Res_Direction3)
            .Add(My.Resources.FormGraphicBar_Res.Res_Direction4)
        End With
        ' Selects the first direction by default; Init then replaces it with the saved direction.
        ComboMove.Text = ComboMove.Items(0)


    End Sub

    '######################################################
    Private Sub Text_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Filtering happens only when GetSubUnitValueString returns "E+00" for the typed
        ' character; otherwise every key is accepted.
        If ClassMeasMemberSetting.GetSubUnitValueString(CStr(e.KeyChar)) = "E+00" Then

            ' Backspace, E, e, plus, minus and the decimal point are allowed along with digits;
            ' Keys.E has the same code as the uppercase letter.
            Dim allowKeyAry() As Integer = {CInt(Keys.Back), _
                CInt(Keys.E), Asc("e"c), _
                Asc("+"c), Asc("-"c), Asc("."c)}
            Dim no As Integer = CInt(Asc(e.KeyChar))
            Dim allowKey As Boolean
            Dim ii As Integer
            '[0-9][Limit解除][E]がキー入力できる
            '  但し.入力数が規定数を超えていればOFF
            allowKey = False
            For ii = 0 To allowKeyAry.GetUpperBound(0)
                If no = allowKeyAry(ii) Then
                    allowKey = True
                    Exit For
                End If
            Next
            If Not (allowKey = True) Then
                ' Keys.D0 to Keys.D9 share their codes with the characters "0" to "9", so this
                ' tests for a typed digit.
                If Not ((no >= CInt(Keys.D0) And no <= CInt(Keys.D9))) Then
                    ' Blanking the character and marking the event handled drops the key from the
                    ' text box.
                    e.KeyChar = Chr(Keys.None)
                    e.Handled = True
                End If
            End If
        End If

    End Sub

    Private Sub Text_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Only backspace and digits pass, so sizes and scale counts can be typed only as unsigned
        ' integers.
        Dim allowKeyAry() As Integer = {CInt(Keys.Back)}
        Dim no As Integer = CInt(Asc(e.KeyChar))
        Dim allowKey As Boolean
        Dim ii As Integer
        allowKey = False
        For ii = 0 To allowKeyAry.GetUpperBound(0)
            If no = allowKeyAry(ii) Then
                allowKey = True
                Exit For
            End If
        Next
        If Not (allowKey = True) Then
            If Not ((no >= CInt(Keys.D0) And no <= CInt(Keys.D9))) Then
                e.KeyChar = Chr(Keys.None)
                e.Handled = True
            End If
        End If

    End Sub

    Private Sub Text_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)


        ' Enter acts like the update button; other keys are ignored.
        Select Case e.KeyCode
            Case Keys.Enter
                ButtonUpdate_Click(sender, e)
            Case Else

        End Select

    End Sub

    '値の入力チェック
    Private Function CheckSetting() As Boolean

        Dim cap As String = ""
        Dim strMax As String
        Dim strMin As String
        Dim strWidth As String
        Dim strHeigth As String

        strMax = TextMax.Text
        strMin = TextMin.Text
        strWidth = TextWidth.Text
        strHeigth = TextHeight.Text
        ' The max/min check runs first and shows its own message; the gauge, size and scale checks
        ' follow, and the first failure stops the rest.
        If CheckHiLowValueSetting() = False Then
            Return False
        End If

        If CheckGauge.Checked Then
            SetGaugeWidth()
            ' If the gauge leaves no room for the minimum width, the gauge is switched off and its
            ' dependent controls are disabled before returning.
            If maxSize.Width < gaugeWidth + minSize.Width Then
                AppMsgBox(My.Resources.FormGraphicBar_Res.Res_GaugeWidthError, _
                    MsgBoxStyle.Exclamation)
                CheckGauge.Checked = False
                CheckBox2_Click(Nothing, Nothing)
                Return False
            End If
            SetGaugeHeight()
            If maxSize.Height < gaugeHeight + minSize.Height Then
                AppMsgBox(My.Resources.FormGraphicBar_Res.Res_GaugeHeightError, _
                    MsgBoxStyle.Exclamation)
                CheckGauge.Checked = False
                CheckBox2_Click(Nothing, Nothing)
                Return False
            End If
        End If
        ' Recomputes the gauge size, which is zero if the gauge was just switched off, before the
        ' width and height limits are formed.
        SetGaugeSize()
        If IsNumeric(strWidth) Then
            ' Example: minimum 20, maximum 699, gauge 50 accepts widths from 20 to 649; 650 is
            ' rejected with the range message.
            If CInt(strWidth) < minSize.Width OrElse CInt(strWidth) > maxSize.Width - gaugeWidth Then
                ' When the lower and upper limits are equal only one width fits, so the message
                ' that names a single value is used.
                If minSize.Width <> maxSize.Width - gaugeWidth Then
                    cap = String.Format( _
                        My.Resources.FormGraphicBar_Res.Res_GraphicBarWidthRangeError, _
                        minSize.Width, maxSize.Width - gaugeWidth)
                Else
                    cap = String.Format( _
                        My.Resources.FormGraphicBar_Res.Res_GraphicBarWidthSetError, _
                        minSize.Width)
                End If

                AppMsgBox(cap, MsgBoxStyle.Exclamation)
                ' The box is focused and its text selected so the user can type over the rejected
                ' value.
                TextWidth.Select()
                TextWidth.Select(0, TextWidth.Text.Length)

                Return False

            End If
        Else
            cap = My.Resources.FormGraphicBar_Res.Res_GraphicBarWidthError
            AppMsgBox(cap, MsgBoxStyle.Exclamation)
            TextWidth.Select()
            TextWidth.Select(0, TextWidth.Text.Length)
            Return False
        End If
        If IsNumeric(strHeigth) Then
            ' Same rule as the width, using the fixed gauge height: minimum 20, maximum 400 and
            ' gauge 20 accept heights from 20 to 380.
            If CInt(strHeigth) < minSize.Height OrElse CInt(strHeigth) > maxSize.Height - gaugeHeight Then
                If minSize.Height <> maxSize.Height - gaugeHeight Then
                    cap = String.Format( _
                        My.Resources.FormGraphicBar_Res.Res_GraphicBarHeightRangeError, _
                        minSize.Height, maxSize.Height - gaugeHeight)

                Else
                    cap = String.Format( _
                            My.Resources.FormGraphicBar_Res.Res_GraphicBarHeightSetError, _
                            minSize.Height)
                End If
                AppMsgBox(cap, MsgBoxStyle.Exclamation)
                TextHeight.Select()
                TextHeight.Select(0, TextHeight.Text.Length)
                Return False
            End If
        Else
            cap = My.Resources.FormGraphicBar_Res.Res_GraphicBarHeightError

            AppMsgBox(cap, MsgBoxStyle.Exclamation)
            TextHeight.Select()
            TextHeight.Select(0, TextHeight.Text.Length)
            Return False
        End If

        ' Scale counts must be numeric and positive; CInt rounds fractional text, so "0.4" becomes
        ' 0 and is rejected.
        If Not IsNumeric(TextScale.Text) OrElse CInt(TextScale.Text) <= 0 Then
            cap = My.Resources.FormGraphicBar_Res.Res_ScaleError
            AppMsgBox(cap, MsgBoxStyle.Exclamation)
            TextScale.Select()
            TextScale.Select(0, TextScale.Text.Length)
            Return False
        End If
        If Not IsNumeric(TextAssistScale.Text) OrElse CInt(TextAssistScale.Text) <= 0 Then
            cap = My.Resources.FormGraphicBar_Res.Res_AssistScaleError
            AppMsgBox(cap, MsgBoxStyle.Exclamation)
            TextAssistScale.Select()
            TextAssistScale.Select(0, TextAssistScale.Text.Length)
            Return False
        End If

        Return True

    End Function

    Private Function CheckHiLowValueSetting() As Boolean

        Dim dispCaption As String = ""
        Dim valueMax As String = TextMax.Text
        Dim valueMin As String = TextMin.Text
        Dim erroedControl As TextBox = Nothing

        '--- 空白チェック ---
        If String.IsNullOrWhiteSpace(valueMin) = True Then
            ' Both blank checks run before either is reported.
            dispCaption = My.Resources.FormGraphicBar_Res.Res_SettingLoError
            erroedControl = TextMin
        End If

        ' Checked after the minimum, so when both boxes are blank the maximum message is shown and
        ' TextMax gets the focus.
        If String.IsNullOrWhiteSpace(valueMax) = True Then
            dispCaption = My.Resources.FormGraphicBar_Res.Res_SettingHiError
            erroedControl = TextMax
        End If

        ' After the empty-value warning, the check ends without the format and range checks
        ' below.
        If dispCaption <> "" Then
            ' Empty input returns here, before FormatInputValue and the range check below.
            _FocusTextBox(erroedControl)
            MessageBox.Show(dispCaption, "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        ' FormatInputValue receives both boxes and both strings before they are checked against
        ' each other.
        ClassMeasMemberSetting.FormatInputValue(TextMin, TextMax, valueMin, valueMax)

        Dim result As ClassMeasMemberSetting.CheckAlarmStringResult
        ' dispCaption is passed in and receives the message text shown below when the result is
        ' not Normal.
        result = ClassMeasMemberSetting.CheckAlarmString_Monitoring(valueMin, valueMax, dispCaption)
        Select Case result
            Case ClassMeasMemberSetting.CheckAlarmStringResult.Normal
                Return True
            Case ClassMeasMemberSetting.CheckAlarmStringResult.Input_Error_Lo
                ' A low-side error focuses TextMin; any other non-Normal result is reported
                ' against TextMax.
                erroedControl = TextMin
            Case Else
                erroedControl = TextMax
        End Select


        If erroedControl IsNot Nothing Then
            _FocusTextBox(erroedControl)
            AppMsgBox(dispCaption, MsgBoxStyle.Exclamation)
        End If


        Return False

    End Function


    Private Sub _FocusTextBox(ByVal _TextBox As TextBox)
        ' Selecting the whole text before focusing lets the next keystroke replace the value.
        _TextBox.SelectionStart = 0
        _TextBox.SelectionLength = _TextBox.TextLength
        _TextBox.Focus()
    End Sub

    Private Function GetIndex(ByVal sender As Object) As Integer
        Dim i As Integer
        ' Returns the position of the sender in textIp, or -1 when it is none of those four boxes.
        For i = 0 To textIp.GetUpperBound(0)
            If sender Is textIp(i) Then
                Return i
            End If
        Next
        Return -1
    End Function

    '*** 上限値や最大値等, テキストテキスト値を 設定値に対応した3桁小数点へ変換 ***
    Private Sub UpdateSaveData()

        'テキストデータから数値へ
        dataList.Graphic.GraphicMax = _
            ClassMeasMemberSetting.ToAlarmHiValue(TextMax.Text, setting.Disp.DgtExpIndex)
        dataList.Graphic.GraphicMin = _
            ClassMeasMemberSetting.ToAlarmLoValue(TextMin.Text, setting.Disp.DgtExpIndex)
        ' SelectedIndex is stored as Direction, the same index Init uses to pick the combo item.
        dataList.Graphic.Direction = ComboMove.SelectedIndex
        dataList.Graphic.LimitLineEnabled = CheckLimit.Checked
        dataList.Graphic.LimitLineColor = lmtLineColor.ToArgb
        dataList.Graphic.GaugeEnabled = CheckGauge.Checked
        ' The text boxes have already passed CheckSetting, so these conversions see numeric text.
        dataList.Graphic.ScaleNumber = CInt(TextScale.Text)
        dataList.Graphic.AssistScaleNumber = CInt(TextAssistScale.Text)
        dataList.Graphic.ScaleColor = scaleColor.ToArgb()
        dataList.BackgroundColor = scaleBackColor.ToArgb()
        dataList.Monitor.NormalColor = fColor(0).ToArgb
        dataList.Monitor.AlarmColor = fColor(1).ToArgb
        dataList.Graphic.PanelColor = bColor.ToArgb

        'コントロールのサイズを設定
        layoutControl.Width = CInt(TextWidth.Text) + gaugeWidth
        ' The gauge size is added back, the reverse of the subtraction in Init, so the layout
        ' control covers bar and gauge.
        layoutControl.Height = CInt(TextHeight.Text) + gaugeHeight

    End Sub
    ''' <summary>
    ''' Writes only the graphic max and min, so the dataList later handed to measGraphic by
    ''' SetGaugeWidth carries the edited range.
    ''' </summary>
    Private Sub UpdateSaveDataForGaugeWidth()

        'テキストデータから数値へ
        dataList.Graphic.GraphicMax = _
            ClassMeasMemberSetting.ToAlarmHiValue(TextMax.Text, setting.Disp.DgtExpIndex)
        dataList.Graphic.GraphicMin = _
            ClassMeasMemberSetting.ToAlarmLoValue(TextMin.Text, setting.Disp.DgtExpIndex)

    End Sub


    Private Sub ComboMove_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboMove.SelectedIndexChanged

        Dim boolOn As Boolean = True

        ' Only the first direction allows a gauge; any other direction clears and disables the
        ' gauge check box and its dependent controls.
        If ComboMove.SelectedIndex <> 0 Then
            CheckGauge.Checked = False
            boolOn = False
        End If
        CheckGauge.Enabled = boolOn
        Me.CheckBox2_Click(Nothing, Nothing)
    End Sub

    '####################################################################
    '##更新
    Private Sub ButtonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpdate.Click

        ' Nothing is written when any check fails; CheckSetting has already shown the message and
        ' focused the box.
        If CheckSetting() = False Then
            Return
        End If
        ' This must come before SetGaugeWidth, so the gauge width is measured with the new max and
        ' min.
        UpdateSaveDataForGaugeWidth()

        If CheckGauge.Checked Then  '幅チェック
            SetGaugeWidth()
        End If
        ' UpdateSaveData adds gaugeWidth to the layout width, so the width must be refreshed
        ' first.
        UpdateSaveData()
        ' Listeners are told only after dataList and the layout control hold the new values.
        RaiseEvent UpdateControlView(sender, e)

    End Sub

    '####################################################################
    '##閉じる
    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click

        Me.Close()

    End Sub

    '####################################################################
    '##上下限線色
    Private Sub ButtonLimitColor_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLimitColor.Click

        ' The limit line colour can be picked only while the limit line check box is on; the
        ' dialog's result is kept only on OK.
        If CheckLimit.Checked = True Then
            With Brilavel.SmartSite.Lib.ColorDialogEx.Create()
                .Color = lmtLineColor
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    lmtLineColor = .Color
                End If
            End With
        End If

    End Sub

    '####################################################################
    '##ゲージ線色
    Private Sub ButtonGaugeLineColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGaugeLineColor.Click

        ' Gauge colours can be picked only while the gauge is on; the picked colour waits in the
        ' field until UpdateSaveData stores it.
        If CheckGauge.Checked = True Then
            With Brilavel.SmartSite.Lib.ColorDialogEx.Create()
                .Color = scaleColor
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    scaleColor = .Color
                End If
            End With
        End If

    End Sub

    '####################################################################
    '##ゲージ背景色
    Private Sub ButtonGaugeBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGaugeBackColor.Click

        If CheckGauge.Checked = True Then
            With Brilavel.SmartSite.Lib.ColorDialogEx.Create()
                .Color = scaleBackColor
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    scaleBackColor = .Color
                End If
            End With
        End If
    End Sub

    '####################################################################
    '##正常時色
    Private Sub ButtonNormColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNormColor.Click

        ' Picked colours are not applied until the update button writes them into
        ' dataList.Monitor.
        With Brilavel.SmartSite.Lib.ColorDialogEx.Create()
            .Color = fColor(0)
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                fColor(0) = .Color
            End If
        End With

    End Sub

    '####################################################################
    '##アラーム時色
    Private Sub ButtonAlarmColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAlarmColor.Click

        With Brilavel.SmartSite.Lib.ColorDialogEx.Create
            .Color = fColor(1)
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                fColor(1) = .Color
            End If
        End With

    End Sub

    '####################################################################
    '##背景色
    Private Sub ButtonBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBackColor.Click

        With Brilavel.SmartSite.Lib.ColorDialogEx.Create()
            .Color = bColor
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                bColor = .Color
            End If
        End With

    End Sub

    '####################################################################
    '##上下限表示
    Private Sub CheckLimit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckLimit.Click

        ' The limit colour button follows the check box, both on a click and when Init calls this
        ' with Nothing arguments.
        Dim boolOn As Boolean = CheckLimit.Checked
        ButtonLimitColor.Enabled = boolOn

    End Sub

    '####################################################################
    Private Sub CheckBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckGauge.Click

        ' Gauge colour buttons and both scale boxes follow the gauge check box; callers pass
        ' Nothing after changing Checked in code.
        Dim boolOn As Boolean = CheckGauge.Checked

        ButtonGaugeLineColor.Enabled = boolOn
        ButtonGaugeBackColor.Enabled = boolOn
        TextScale.Enabled = boolOn
        TextAssistScale.Enabled = boolOn

    End Sub

    '-----------------------------------------------------------------------------------
    '   文字列リソースの初期設定
    '-----------------------------------------------------------------------------------
    Private Sub InitResources()

        ' Every caption is taken from the form's string resources, replacing any text set by the
        ' designer.
        Label1.Text = My.Resources.FormGraphicBar_Res.Res_Max
        Label2.Text = My.Resources.FormGraphicBar_Res.Res_Min
        Label3.Text = My.Resources.FormGraphicBar_Res.Res_Hi
        Label4.Text = My.Resources.FormGraphicBar_Res.Res_Lo

        ButtonUpdate.Text = My.Resources.FormGraphicBar_Res.Res_Update
        ButtonClose.Text = My.Resources.FormGraphicBar_Res.Res_Close

        Label5.Text = My.Resources.FormGraphicBar_Res.Res_Direction
        CheckLimit.Text = My.Resources.FormGraphicBar_Res.Res_Limit
        ButtonLimitColor.Text = My.Resources.FormGraphicBar_Res.Res_LimitColor
        Label6.Text = My.Resources.FormGraphicBar_Res.Res_Width
        Label7.Text = My.Resources.FormGraphicBar_Res.Res_Height
        CheckGauge.Text = My.Resources.FormGraphicBar_Res.Res_Gauge
        ButtonGaugeLineColor.Text = My.Resources.FormGraphicBar_Res.Res_GaugeLineColor
        Label8.Text = My.Resources.FormGraphicBar_Res.Res_Scale
        ButtonGaugeBackColor.Text = My.Resources.FormGraphicBar_Res.Res_GaugeBackColor

        ButtonNormColor.Text = My.Resources.FormGraphicBar_Res.Res_NormColor
        ButtonAlarmColor.Text = My.Resources.FormGraphicBar_Res.Res_AlarmColor
        ButtonBackColor.Text = My.Resources.FormGraphicBar_Res.Res_BackColor
        Label9.Text = My.Resources.FormGraphicBar_Res.Res_AssistScale

        GroupGauge.Text = My.Resources.FormGraphicBar_Res.Res_GaugeSet
        GroupLimitLine.Text = My.Resources.FormGraphicBar_Res.Res_LimitLineSet
        GroupBar.Text = My.Resources.FormGraphicBar_Res.Res_BarSet
        GroupDispRange.Text = My.Resources.FormGraphicBar_Res.Res_DispRangeSet

        Me.Text = My.Resources.FormGraphicBar_Res.Res_Title

    End Sub

    Private Sub TextMax_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextMax.KeyDown

        ' KeyData, not KeyCode, so Enter with a modifier key held does not match.
        Select Case e.KeyData
            Case Keys.Enter

                '値のチェックを行い, 正常に終了した場合のみ, 次のコントロールへFocus()
                If CheckHiLowValueSetting() = True Then
                    ' Focus moves on only when the max/min check passes; a failed check has
                    ' already focused the faulty box.
                    Me.SelectNextControl(CType(sender, System.Windows.Forms.Control), True, True, True, True)
                End If
                Exit Select
            Case Else

        End Select

    End Sub

    Private Sub TextMin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextMin.KeyDown

        Select Case e.KeyData
            Case Keys.Enter

                '値のチェックを行い, 正常に終了した場合のみ, 更新ボタンへFocus()
                If CheckHiLowValueSetting() = True Then
                    ' Enter in the minimum box jumps straight to the update button once both
                    ' values pass.
                    Me.ButtonUpdate.Select()
                End If
                Exit Select
            Case Else

        End Select

    End Sub

    Private Sub TextMax_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextMax.Validating

        ' Cancelling keeps the focus in the box until the max/min pair passes
        ' CheckHiLowValueSetting.
        If CheckHiLowValueSetting() = False Then
            e.Cancel = True
            _FocusTextBox(CType(sender, TextBox))
        End If

    End Sub

    Private Sub TextMin_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextMin.Validating

        If CheckHiLowValueSetting() = False Then
            e.Cancel = True
            _FocusTextBox(CType(sender, TextBox))
        End If

    End Sub

    Private Sub TextMax_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextMax.TextChanged
        ' Both boxes share one handler, so editing either one rechecks the digit counts of both.
        TextHiLow_TextChanged(sender, e)
    End Sub

    Private Sub TextMin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextMin.TextChanged
        TextHiLow_TextChanged(sender, e)
    End Sub

    Private Sub TextHiLow_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The minimum is checked only when the maximum passes, so at most one warning appears per
        ' change.
        If Checkdigit(TextMax) = True Then
            Call Checkdigit(TextMin)
        End If

    End Sub
    Private Function Checkdigit(ByVal _text As TextBox) As Boolean

        Dim _chr As Char = CChar("0")
        Dim targetStr As String = ""
        Dim msgCptn As String
        Dim value As Single

        ' Text that Single.TryParse cannot read is not judged here; the other checks handle it.
        If Single.TryParse(_text.Text, value) = True Then
            ' Strips the point and the signs, then leading zeros, leaving the mantissa digits, the
            ' E and the exponent digits.
            Dim _calstr As String = _text.Text.Replace(".", "").Replace("+", "").Replace("-", "").TrimStart(_chr)
            ' Example: "-1234.5678E+03" becomes "12345678E03"; E is found at position 8, so the
            ' mantissa "12345678" has eight digits and is rejected.
            Dim epos As Integer = _calstr.TrimEnd(_chr).ToUpper.IndexOf("E")

            If epos < 0 Then
                ' Without an exponent, trailing zeros are dropped too: "0.00120" becomes "12", two
                ' digits.
                targetStr = _calstr.TrimEnd(_chr)
            Else
                targetStr = _calstr.Substring(0, epos).TrimEnd(_chr)
            End If
            ' Zero is exempt, and only mantissas longer than seven digits raise the warning and
            ' return False.
            If value <> 0 AndAlso targetStr.Length > 7 Then
                msgCptn = Res_Txt_digitError
                _text.Focus()
                _text.SelectAll()
                MessageBox.Show(msgCptn, "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        End If
        Return True
    End Function

End Class
