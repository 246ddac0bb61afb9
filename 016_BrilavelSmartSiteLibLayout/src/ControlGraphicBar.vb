' Bar-graph control that shows one measured value as a colored bar inside Panel1, with optional
' upper and lower limit lines and a drawn scale beside it. SetControlSave must come first: it
' stores the saved settings and measurement member that later calls read, and docks the bars for
' the chosen direction. ChangeProportion then sizes the normal or alarm bar and places the limit
' lines. It records the limit values and line flags in fields that SetGaugeImage reads when it
' draws ticks and labels onto PictureBox5's bitmap. Mouse events from the control and its children
' are re-raised as one set of events, with coordinates in the control's own client space.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

Partial Class ControlGraphicBar

#Region "イベント機能"
    ''' <summary>
    ''' Re-raised from the control and from the panel and each picture box, so a host subscribes
    ''' once; the handlers at the end rewrite the coordinates into this control's client space.
    ''' </summary>
    Public Event MouseMove2(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseUp2(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseDown2(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseLeave2(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region

#Region "フィールド"
    ''' <summary>
    ''' Set by ChangeProportion and read by SetGaugeLine, so limit labels are drawn only for lines
    ''' that were made visible.
    ''' </summary>
    Private isUpLmtLineEn As Boolean
    Private isDnLmtLineEn As Boolean
    ''' <summary>
    ''' Full graph range from the saved settings; the bar and both limit lines are placed as a
    ''' fraction of dMax minus dMin.
    ''' </summary>
    Private dMax As Single
    Private dMin As Single
    ''' <summary>
    ''' Limit values for the limit lines: the alarm high and low values when valid, otherwise the
    ''' graph range itself, reset at the start of each ChangeProportion.
    ''' </summary>
    Private tMax As Single
    Private tMin As Single
    Private member As ClassMeasMember
    Private data As ControlSave
    ''' <summary>
    ''' Label text used when no member is set, both for drawing and for measuring the gauge width.
    ''' </summary>
    Private Const DEF_FORMAT_MEAS As String = "0.000"
#End Region

    Public Sub New()
        AutoScaleModeSetting(Me)
        InitializeComponent()
        DefaultFontSetting(Me)
    End Sub

    ''' <summary>
    ''' Tool tips are per control and each child covers part of the surface, so every one gets the
    ''' same text.
    ''' </summary>
    Public Sub SetToolTip(ByVal tool As ToolTip, ByVal text As String)
        tool.SetToolTip(Me, text)
        tool.SetToolTip(Panel1, text)
        tool.SetToolTip(PictureBox1, text)
        tool.SetToolTip(PictureBox2, text)
        tool.SetToolTip(PictureBox3, text)
        tool.SetToolTip(PictureBox4, text)
        tool.SetToolTip(PictureBox5, text)
    End Sub

    ''' <summary>
    ''' No Handles clause attaches this here. The choice is kept only on Panel1, and a cancelled
    ''' dialog leaves the color as it was; GetPanelColor is how a caller reads the result back.
    ''' </summary>
    Public Sub PanelColor_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dialog As ColorDialogEx = ColorDialogEx.Create()
        dialog.Color = Panel1.BackColor
        If dialog.ShowDialog() = DialogResult.OK Then
            Panel1.BackColor = dialog.Color
        End If
    End Sub

    ''' <summary>
    ''' Stores the references that ChangeProportion, Change_Dock and the gauge drawing dereference,
    ''' so it has to run before them. Both limit lines share one color, and PictureBox5 takes the
    ''' background color.
    ''' </summary>
    Public Sub SetControlSave(ByVal saveData As ControlSave, ByVal measMember As ClassMeasMember)
        member = measMember
        data = saveData
        dMax = data.Graphic.GraphicMax
        dMin = data.Graphic.GraphicMin
        ' Change_Dock writes the direction back into data, so it must follow the assignment above.
        Me.Change_Dock(data.Graphic.Direction)
        PictureBox3.BackColor = Color.FromArgb(data.Graphic.LimitLineColor)
        PictureBox4.BackColor = Color.FromArgb(data.Graphic.LimitLineColor)
        Panel1.BackColor = Color.FromArgb(data.Graphic.PanelColor)
        Me.BackColor = Color.FromArgb(data.BackgroundColor)
        PictureBox5.BackColor = Me.BackColor
        PictureBox1.BackColor = Color.FromArgb(data.Monitor.NormalColor)
        PictureBox2.BackColor = Color.FromArgb(data.Monitor.AlarmColor)
    End Sub

    '数値の増減をViewに反映させる
    Public Sub ChangeProportion()
        '上限限界値のY軸上での割合0.0～1.0
        Dim Wariai1 As Single
        '表示する現在値のY軸上での割合
        Dim Wariai2 As Single
        '上限が設定されていればTrue
        Dim isHiAlmEnable As Boolean = False
        '下限が設定されていればTrue
        Dim isLoAlmEnable As Boolean = False
        ' Chooses which bar is sized: PictureBox2 in alarm color when the member reports an alarm,
        ' otherwise PictureBox1.
        Dim isAlarmOut As Boolean = False

        '初期値の設定
        tMax = dMax
        ' Limits fall back to the graph range on every call, so a limit that is no longer valid
        ' stops moving its line.
        tMin = dMin
        ' Starts at the bottom of the range, so a reading that is neither valid nor an OVER string
        ' gives an empty bar.
        Wariai2 = dMin

        ' These stay 0 when member is Nothing, which makes GraphicWidth 0 below and leaves bars
        ' and lines untouched.
        Dim tMaxInt As Single
        Dim tMinInt As Single
        Dim dMaxInt As Single
        Dim dMinInt As Single

        If Not member Is Nothing Then
            '固有値を表示するための指数の値を取得する
            Dim DgtExpIndex As Integer = -1
            member.GetAlarmValue_DgtExpIndex(DgtExpIndex)
            '除数を求める
            Dim cnvExp As Double = Math.Pow(10, ToExpReal(DgtExpIndex))

            isAlarmOut = member.IsAlarm

            'AlarmValueが存在する場合はtMin,tMaxに代入
            If member.AlarmEnabled Then
                If ClassMeasMember.IsMeasValueValid(member.AlarmHiValue) Then
                    tMax = member.AlarmHiValue
                    isHiAlmEnable = True
                End If
                If ClassMeasMember.IsMeasValueValid(member.AlarmLoValue) Then
                    tMin = member.AlarmLoValue
                    isLoAlmEnable = True
                End If
            End If

            tMaxInt = CType(tMax / cnvExp, Single)
            tMinInt = CType(tMin / cnvExp, Single)
            dMaxInt = CType(dMax / cnvExp, Single)
            dMinInt = CType(dMin / cnvExp, Single)
            Wariai2 = CType(Wariai2 / cnvExp, Single)

            '測定値がある場合にWariai2とAlarmHiの比を求める
            '有効な測定値が取得できている場合
            If member.IsMeasValueValid() Then
                Wariai2 = CType(member.MeasValue / cnvExp, Single)
            End If
            '測定値を文字列に変換した値が OVER, +OVER, -OVER の場合にWariaiが変化するようにする
            If Not member.IsMeasValueValid() Then

                ' An out-of-range reading pins the bar to an end: OVER or +OVER gives dMaxInt
                ' (full), -OVER gives dMinInt (empty), and any other text keeps the starting
                ' value.
                Select Case member.StrMeasValue.ToUpper
                    Case "OVER", "+OVER"
                        Wariai2 = dMaxInt
                    Case "-OVER"
                        Wariai2 = dMinInt
                End Select

            End If

            ' A logic member is all or nothing: a scaled value of exactly 1.0 fills the alarm bar,
            ' anything else fills the normal bar. Height and width are both set so this works in
            ' every direction, and limit lines are hidden before leaving.
            If member.IsLogic Then
                If Wariai2 = 1.0 Then
                    PictureBox1.Height = 0
                    PictureBox2.Height = Panel1.Height
                    PictureBox1.Width = 0
                    PictureBox2.Width = Panel1.Width
                Else
                    PictureBox1.Height = Panel1.Height
                    PictureBox2.Height = 0
                    PictureBox1.Width = Panel1.Width
                    PictureBox2.Width = 0
                End If

                isHiAlmEnable = False
                isLoAlmEnable = False
                PictureBox3.Visible = isHiAlmEnable
                PictureBox4.Visible = isLoAlmEnable

                Me.isUpLmtLineEn = isHiAlmEnable
                Me.isDnLmtLineEn = isLoAlmEnable

                Exit Sub
            End If
        End If

        Dim GraphicWidth As Single
        GraphicWidth = (dMaxInt - dMinInt)
        ' A zero range would divide by zero, so nothing is resized in that case.
        If GraphicWidth <> 0 Then
            ' Directions 0 and 2 dock the bars bottom or top, so the value drives height; 1 and 3
            ' dock left or right and drive width. Example: range 0 to 100, value 25, panel height
            ' 200 gives (25 - 0) / 100 = 0.25, a bar 50 pixels tall.
            Select Case data.Graphic.Direction
                Case 0, 2
                    If isAlarmOut Then
                        PictureBox1.Height = 0
                        PictureBox2.Height = (Panel1.Height) * CalcWariai((Wariai2 - dMinInt) / GraphicWidth)
                    Else
                        PictureBox1.Height = (Panel1.Height) * CalcWariai((Wariai2 - dMinInt) / GraphicWidth)
                        PictureBox2.Height = 0
                    End If
                Case 1, 3
                    If isAlarmOut Then
                        PictureBox1.Width = 0
                        PictureBox2.Width = (Panel1.Width) * CalcWariai((Wariai2 - dMinInt) / GraphicWidth)
                    Else
                        PictureBox1.Width = (Panel1.Width) * CalcWariai((Wariai2 - dMinInt) / GraphicWidth)
                        PictureBox2.Width = 0
                    End If
            End Select

            ' Limit lines can be switched off in the settings even when alarm values exist; the
            ' flags stored below then also stop the gauge from labelling them.
            If data.Graphic.LimitLineEnabled = False Then
                isHiAlmEnable = False
                isLoAlmEnable = False
            End If

            PictureBox3.Visible = isHiAlmEnable
            PictureBox4.Visible = isLoAlmEnable

            Me.isUpLmtLineEn = isHiAlmEnable
            Me.isDnLmtLineEn = isLoAlmEnable

            ' Each limit line is a one-pixel strip across the panel. When bars grow from the
            ' bottom (0) or from the right (3), the offset is measured from the far edge as 1
            ' minus the fraction. Example: direction 0, range 0 to 100, tMax 80, panel height 200
            ' gives Top = 200 × (1 - 0.8) = 40.
            Select Case data.Graphic.Direction
                Case 0
                    PictureBox3.Left = 0
                    PictureBox3.Top = (Panel1.Height) * CalcWariai(1 - (tMaxInt - dMinInt) / GraphicWidth)
                    PictureBox3.Width = (Panel1.Width)
                    PictureBox3.Height = 1

                    PictureBox4.Left = 0
                    PictureBox4.Top = (Panel1.Height) * CalcWariai(1 - (tMinInt - dMinInt) / GraphicWidth)
                    PictureBox4.Width = (Panel1.Width)
                    PictureBox4.Height = 1
                Case 2

                    PictureBox3.Left = 0
                    PictureBox3.Top = (Panel1.Height) * CalcWariai((tMaxInt - dMinInt) / GraphicWidth)
                    PictureBox3.Width = (Panel1.Width)
                    PictureBox3.Height = 1

                    PictureBox4.Left = 0
                    PictureBox4.Top = (Panel1.Height) * CalcWariai((tMinInt - dMinInt) / GraphicWidth)
                    PictureBox4.Width = (Panel1.Width)
                    PictureBox4.Height = 1

                Case 1

                    PictureBox3.Left = (Panel1.Width) * CalcWariai((tMaxInt - dMinInt) / GraphicWidth)
                    PictureBox3.Top = 0
                    PictureBox3.Width = 1
                    PictureBox3.Height = Panel1.Height

                    PictureBox4.Left = (Panel1.Width) * CalcWariai((tMinInt - dMinInt) / GraphicWidth)
                    PictureBox4.Top = 0
                    PictureBox4.Width = 1
                    PictureBox4.Height = Panel1.Height

                Case 3

                    PictureBox3.Left = (Panel1.Width) * CalcWariai(1 - (tMaxInt - dMinInt) / GraphicWidth)
                    PictureBox3.Top = 0
                    PictureBox3.Width = 1
                    PictureBox3.Height = Panel1.Height

                    PictureBox4.Left = (Panel1.Width) * CalcWariai(1 - (tMinInt - dMinInt) / GraphicWidth)
                    PictureBox4.Top = 0
                    PictureBox4.Width = 1
                    PictureBox4.Height = Panel1.Height

            End Select
        End If


    End Sub

    ''' <summary>
    ''' Clamps a fraction into 0 to 1 so a value outside the graph range draws a full or empty bar
    ''' or an edge line instead of leaving the panel: 1.3 gives 1, -0.2 gives 0, 0.4 stays 0.4.
    ''' </summary>
    Private Function CalcWariai(ByVal value As Single) As Single
        Dim result As Single = 1.0
        Dim OverRange As Single = 1.0
        Dim UnderRange As Single = 0.0
        If OverRange <= value Then
            result = 1.0
        ElseIf UnderRange >= value Then
            result = 0.0
        Else
            result = value
        End If
        Return result
    End Function

    ''' <summary>
    ''' Both bars dock to the edge they grow away from. A direction outside 0 to 3 leaves style at
    ''' its default, DockStyle.None. data must already be set, since the direction is stored into
    ''' it.
    ''' </summary>
    Public Sub Change_Dock(ByVal moveDirec As Integer)
        data.Graphic.Direction = moveDirec
        Dim style As DockStyle
        Select Case data.Graphic.Direction
            Case 0
                style = DockStyle.Bottom
            Case 1
                style = DockStyle.Left
            Case 2
                style = DockStyle.Top
            Case 3
                style = DockStyle.Right
        End Select
        PictureBox1.Dock = style
        PictureBox2.Dock = style

    End Sub


    Public Function GetPanelColor() As Color
        Return Panel1.BackColor
    End Function

    ''' <summary>
    ''' The scale is drawn whether or not it is visible. It reads the limit fields and flags left by
    ''' the last ChangeProportion, so that call should come first for labels that match the lines.
    ''' </summary>
    Public Sub SetGaugeImage()
        PictureBox5.Visible = data.Graphic.GaugeEnabled

        SetGaugeLine()

    End Sub

    ''' <summary>
    ''' Formats both scaled range ends, measures each in the 8-point font and returns the wider plus
    ''' 10 pixels, the room the tick marks take at the right edge. n receives the character count of
    ''' the wider text, which SetGaugeLine uses to right-align every label with PadLeft.
    ''' </summary>
    Public Function GetGaugeWidth(Optional ByRef n As Integer = 0) As Integer
        Dim g As Graphics = AutoGraphics(PictureBox5)
        Dim resultWidth As Integer
        Dim f As Font = New Font("MS Gothic", 8)
        Dim sF As StringFormat = New StringFormat()
        Dim format As String = DEF_FORMAT_MEAS
        Dim unit As String = ""

        '固有値を表示するための指数の値を取得する
        Dim DgtExpIndex As Integer = -1
        If Not member Is Nothing Then
            member.GetAlarmValue_DgtExpIndex(DgtExpIndex)
        End If
        '除数を求める
        Dim cnvExp As Double = Math.Pow(10, ToExpReal(DgtExpIndex))

        Dim dMaxInt As Single = CType(dMax / cnvExp, Single)
        Dim dMinInt As Single = CType(dMin / cnvExp, Single)

        If Not member Is Nothing Then
            member.Format(dMaxInt, format, unit)
        End If
        Dim sizeMax As SizeF = g.MeasureString(format, f, 1000, sF)
        Dim lengthMax As Integer = format.Length

        If Not member Is Nothing Then
            member.Format(dMinInt, format, unit)
        End If
        Dim sizeMin As SizeF = g.MeasureString(format, f, 1000, sF)
        Dim lengthMin As Integer = format.Length
        ' On a tie the minimum's text and length are used.
        If sizeMin.Width < sizeMax.Width Then
            resultWidth = CType(sizeMax.Width, Integer) + 10
            n = lengthMax
        Else
            resultWidth = CType(sizeMin.Width, Integer) + 10
            n = lengthMin

        End If
        sF.Dispose()
        f.Dispose()
        g.Dispose()
        Return resultWidth
    End Function

    Private Sub SetGaugeLine()
        Dim g As Graphics = AutoGraphics(PictureBox5)
        Dim p1 As Pen = New Pen(Color.FromArgb(data.Graphic.ScaleColor))
        Dim b1 As SolidBrush = New SolidBrush(Color.FromArgb(data.Graphic.ScaleColor))
        Dim b2 As SolidBrush = New SolidBrush(Color.FromArgb(data.Graphic.LimitLineColor))
        Dim f As Font = New Font("MS Gothic", 8)
        Dim format As String = DEF_FORMAT_MEAS
        Dim unit As String = ""
        Dim sf As StringFormat = New StringFormat()
        Dim digit As Integer
        PictureBox5.Width = GetGaugeWidth(digit)
        Dim size As SizeF = g.MeasureString("0", f, 1000, sf)

        ' The scale spans the control height less 10 pixels at top and bottom, the same inset
        ' SetPanelSize gives Panel1, so the ticks line up with the bar's ends.
        Dim beginY As Integer = ((PictureBox5.Height) - 20)
        Dim lineY As Integer
        Dim lineYBlue As Integer
        Dim dMeasValueInt As Single
        Dim isLineDrawedInHigh As Boolean = False
        Dim isLineDrawedInLow As Boolean = False

        ' ScaleNumber counts main intervals and AssistScaleNumber sub-intervals per main interval;
        ' n and m are each one less. A ScaleNumber of 0 or less draws no ticks or tick labels.
        Dim n As Integer = data.Graphic.ScaleNumber - 1
        Dim m As Integer = data.Graphic.AssistScaleNumber - 1

        '固有値を表示するための指数の値を取得する
        Dim DgtExpIndex As Integer = -1
        If Not member Is Nothing Then
            member.GetAlarmValue_DgtExpIndex(DgtExpIndex)
        End If
        '除数を求める
        Dim cnvExp As Double = Math.Pow(10, ToExpReal(DgtExpIndex))
        Dim tMaxInt As Single = CType(tMax / cnvExp, Single)
        Dim tMinInt As Single = CType(tMin / cnvExp, Single)
        Dim dMaxInt As Single = CType(dMax / cnvExp, Single)
        Dim dMinInt As Single = CType(dMin / cnvExp, Single)


        If n >= 0 Then
            ' Draws n + 2 main ticks from top to bottom, labelled from dMax at the top down to
            ' dMin. Example: ScaleNumber 4, beginY 200 gives lineY 0, 50, 100, 150 and 199, the
            ' last pulled up one pixel; with range 0 to 100, i = 1 is labelled 100 × 3 / 4 + 0 =
            ' 75.
            For i As Integer = 0 To n + 1
                lineY = CType((((beginY) * i)) / (n + 1), Integer)
                If i = n + 1 Then
                    lineY = lineY - 1
                End If
                g.DrawLine(p1, PictureBox5.Width - 10, lineY + 10, PictureBox5.Width, lineY + 10)
                dMeasValueInt = ((dMaxInt - dMinInt) * ((n + 1) - i) / (n + 1)) + dMinInt
                If Not member Is Nothing Then
                    member.Format(dMeasValueInt, format, unit)
                    format = format.PadLeft(digit)
                End If
                g.DrawString(format, f, b1, 0, lineY + size.Height / 2)
                ' lineY and the limit lines' Top are both offsets from the top of the
                ' 10-pixel-inset area. A limit label within one text height of a tick label is
                ' skipped so the texts do not overlap.
                If Math.Abs(lineY - PictureBox3.Top) < size.Height Then
                    isLineDrawedInHigh = True
                End If
                If Math.Abs(lineY - PictureBox4.Top) < size.Height Then
                    isLineDrawedInLow = True
                End If
            Next
        End If
        If n >= 0 Then
            For i As Integer = 0 To n

                lineY = CType((((beginY) * i)) / (n + 1), Integer)


                ' Short 5-pixel ticks split each main interval into m + 1 parts; AssistScaleNumber
                ' 2 puts one tick at each midpoint, and 1 or less draws none.
                For k As Integer = 1 To m

                    lineYBlue = lineY + CType(beginY / (n + 1) * k / (m + 1), Integer)

                    g.DrawLine(p1, PictureBox5.Width - 5, 10 + lineYBlue, PictureBox5.Width, 10 + lineYBlue)

                Next

            Next
        End If

        ' Limit labels use the limit line color and are drawn at the line's own position.
        If isUpLmtLineEn Then
            If Not isLineDrawedInHigh Then
                If Not member Is Nothing Then
                    member.Format(tMaxInt, format, unit)
                    format = format.PadLeft(digit)
                End If
                g.DrawString(format, f, b2, 6, PictureBox3.Top + size.Height / 2)
            End If
        End If

        If isDnLmtLineEn Then
            If Not isLineDrawedInLow Then
                If Not member Is Nothing Then
                    member.Format(tMinInt, format, unit)
                    format = format.PadLeft(digit)
                End If
                g.DrawString(format, f, b2, 6, PictureBox4.Top + size.Height / 2)
            End If
        End If
        sf.Dispose()
        f.Dispose()
        b2.Dispose()
        b1.Dispose()
        p1.Dispose()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' SetGaugeLine draws over whatever the bitmap already holds. Clearing it here makes the next
    ''' drawing start on a new bitmap sized to the current client area.
    ''' </summary>
    Public Sub ClearGaugeImage()
        PictureBox5.Image = Nothing
    End Sub

    ''' <summary>
    ''' Creates the image on first use at the current client size; the caller disposes the returned
    ''' Graphics. A zero client width or height makes the Bitmap constructor throw.
    ''' </summary>
    Public Function AutoGraphics(ByVal picSource As PictureBox) As Graphics
        'Imageが無いときは作る
        If picSource.Image Is Nothing Then
            picSource.Image = New Bitmap(picSource.ClientRectangle.Width, picSource.ClientRectangle.Height)
        End If
        Return Graphics.FromImage(picSource.Image)
    End Function

    Public Sub SetPanelSize()
        ' Resize can occur before SetControlSave, while data is still Nothing.
        If data Is Nothing Then
            Exit Sub
        End If
        If Not data.Graphic.GaugeEnabled Then
            Panel1.Top = 0
            Panel1.Left = 0
            Panel1.Size = Me.Size
            Exit Sub
        End If
        ' The 10-pixel inset at top and bottom matches beginY in SetGaugeLine, so the scale's end
        ' ticks sit at the bar's ends.
        Panel1.Top = 10
        Panel1.Left = 0
        Panel1.Height = (Me.Height) - 20
        Panel1.Width = Me.Width
        PictureBox5.Width = GetGaugeWidth()
        PictureBox5.Height = Me.Height
    End Sub

#Region "イベントメソッド"
    Private Sub ControlGraphicBar_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        SetPanelSize()
    End Sub

    Private Sub ControlGraphicBar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave, Panel1.MouseLeave, PictureBox1.MouseLeave, PictureBox2.MouseLeave, PictureBox3.MouseLeave, PictureBox4.MouseLeave, PictureBox5.MouseLeave
        RaiseEvent MouseLeave2(sender, e)
    End Sub

    ''' <summary>
    ''' Children report positions in their own client coordinates, so for any sender other than the
    ''' control itself the position is recomputed from the cursor; the original sender is still
    ''' passed on.
    ''' </summary>
    Private Sub ControlGraphicBar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, Panel1.MouseMove, PictureBox1.MouseMove, PictureBox2.MouseMove, PictureBox3.MouseMove, PictureBox4.MouseMove, PictureBox5.MouseMove
        Dim ne As System.Windows.Forms.MouseEventArgs
        If sender Is Me Then
            With e
                ne = New System.Windows.Forms.MouseEventArgs(.Button, .Clicks, .X, .Y, .Delta)
            End With
        Else
            Dim nPos As Point = Me.PointToClient(Cursor.Position)
            With e
                ne = New System.Windows.Forms.MouseEventArgs(.Button, .Clicks, nPos.X, nPos.Y, .Delta)
            End With
        End If
        RaiseEvent MouseMove2(sender, ne)
    End Sub

    ''' <summary>
    ''' Same coordinate translation as for MouseMove.
    ''' </summary>
    Private Sub ControlGraphicBar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, Panel1.MouseUp, PictureBox1.MouseUp, PictureBox2.MouseUp, PictureBox3.MouseUp, PictureBox4.MouseUp, PictureBox5.MouseUp
        Dim ne As System.Windows.Forms.MouseEventArgs
        If sender Is Me Then
            With e
                ne = New System.Windows.Forms.MouseEventArgs(.Button, .Clicks, .X, .Y, .Delta)
            End With
        Else
            Dim nPos As Point = Me.PointToClient(Cursor.Position)
            With e
                ne = New System.Windows.Forms.MouseEventArgs(.Button, .Clicks, nPos.X, nPos.Y, .Delta)
            End With
        End If
        RaiseEvent MouseUp2(sender, ne)
    End Sub

    ''' <summary>
    ''' Same coordinate translation as for MouseMove.
    ''' </summary>
    Private Sub ControlGraphicBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, Panel1.MouseDown, PictureBox1.MouseDown, PictureBox2.MouseDown, PictureBox3.MouseDown, PictureBox4.MouseDown, PictureBox5.MouseDown
        Dim ne As System.Windows.Forms.MouseEventArgs
        If sender Is Me Then
            With e
                ne = New System.Windows.Forms.MouseEventArgs(.Button, .Clicks, .X, .Y, .Delta)
            End With
        Else
            Dim nPos As Point = Me.PointToClient(Cursor.Position)
            With e
                ne = New System.Windows.Forms.MouseEventArgs(.Button, .Clicks, nPos.X, nPos.Y, .Delta)
            End With
        End If
        RaiseEvent MouseDown2(sender, ne)
    End Sub

#End Region

End Class
