' Shows one measurement member as a small monitor panel: a caption, a value and a unit, or in size
' 3 a compact single row of comment, value and unit. The owner picks the layout through
' MonitorSize and pushes new readings through RefreshMeasValue with a colour table.
' RefreshMeasValue writes the formatted text and measures its length. When the length class
' changes it raises WidthChanged, so the owner can re-apply MonitorSize, which lays out from the
' DefaultWidth flag that the measurement left behind. Mouse events from the panel and every label
' are re-raised so the hosting form sees one source.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.MainObject

Public Class ControlMonitor
    Inherits UserControl
    Implements IControlMonitor
#Region "Const"
    ''' <summary>
    ''' Fixed width for the compact comment label in size 3, supplied through SetCommentMaxWidth; it
    ''' stays 0 until set, so set it before choosing size 3.
    ''' </summary>
    Private CommentMaxWidth As Integer
    Private UnitMaxWidth As Integer
#End Region

#Region "Member"
    ''' <summary>
    ''' Current layout: 0, 1 and 2 are the large, medium and small stacked layouts, and 3 is the
    ''' compact row.
    ''' </summary>
    Private MoniSize As Integer
    ''' <summary>
    ''' True while the last displayed text fits in the default 6-character slot; the layout then
    ''' gives the value label fixed dimensions instead of auto-sizing it.
    ''' </summary>
    Private DefaultWidth As Boolean = True
    ''' <summary>
    ''' Last width class seen by ChangeWidth. Its initial 0 never equals a DataLength result, which
    ''' is always 6 or more, so the first refresh always raises WidthChanged.
    ''' </summary>
    Private StringWidth As Integer
    Private ModuleTip As New ControlToolTip
    Private MeasMember As ClassMeasMember
#End Region

#Region "Event定義"
    Public Event LabelMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Implements IControlMonitor.LabelMouseDown
    Public Event LabelMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Implements IControlMonitor.LabelMouseMove
    Public Event LabelMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Implements IControlMonitor.LabelMouseUp
    Public Event WidthChanged() Implements IControlMonitor.WidthChanged
#End Region

#Region "構築、破棄"
    ''' <summary>
    ''' Fills both caption labels with the member's comment and pads the unit label, so either
    ''' layout has text before the first refresh. Auto-scale setup runs before InitializeComponent
    ''' and the font setup after it.
    ''' </summary>
    Public Sub New(ByVal a_MeasMember As ClassMeasMember)
        'フォームデザイナーサポート
        ModuleFormTool.AutoScaleModeSetting(Me)

        InitializeComponent()

        'フォームデザイナーサポート
        ModuleFormTool.DefaultFontSetting(Me)

        '測定要素オブジェクトの取り込み
        MeasMember = a_MeasMember

        'プロパティコメントを取得
        CHMoni.Text = MeasMember.Comment
        LabMin_String.Text = MeasMember.Comment

        'プロパティ単位を取得
        LabUnit.Text = DefaultUnitWidth(MeasMember.Unit)

        'ツールチップを設定
        ModuleTip.SetToolTip(Me, MeasMember.Parent.FullName)
        ' Sets the same parent-name tooltip on every child label as well, so hovering anywhere on
        ' the panel shows it.
        ModuleTip.SetToolTips(Me.Controls, MeasMember.Parent.FullName)

    End Sub
    ''' <summary>
    ''' Releases the tooltip component and drops the measurement reference when the control is
    ''' disposed.
    ''' </summary>
    Private Sub ControlMonitor_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ModuleTip.Dispose()
        ModuleTip = Nothing

        MeasMember = Nothing
    End Sub
#End Region

#Region "モニタコメントの幅セット"
    Public WriteOnly Property SetCommentMaxWidth() As Integer Implements IControlMonitor.SetCommentMaxWidth
        Set(ByVal Value As Integer)
            CommentMaxWidth = Value
        End Set
    End Property
#End Region

#Region "単位の幅セット"
    Public WriteOnly Property SetUnitMaxWidth() As Integer Implements IControlMonitor.SetUnitMaxWidth
        Set(ByVal Value As Integer)
            UnitMaxWidth = Value
        End Set
    End Property
#End Region

#Region "マウスのイベントをフォームへ送る"
    ''' <summary>
    ''' Forwards the original sender, so handlers can tell which label was pressed; the coordinates
    ''' in e are relative to that label, not the panel.
    ''' </summary>
    Private Sub Label_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
                                Handles MyBase.MouseDown, LabMoni.MouseDown, CHMoni.MouseDown, LabUnit.MouseDown, LabMin_String.MouseDown, LabMin_Integer.MouseDown
        RaiseEvent LabelMouseDown(sender, e)
    End Sub
    Private Sub Label_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
                                Handles MyBase.MouseMove, LabMoni.MouseMove, CHMoni.MouseMove, LabUnit.MouseMove, LabMin_String.MouseMove, LabMin_Integer.MouseMove
        RaiseEvent LabelMouseMove(sender, e)
    End Sub
    Private Sub Label_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
                                Handles MyBase.MouseUp, LabMoni.MouseUp, CHMoni.MouseUp, LabUnit.MouseUp, LabMin_String.MouseUp, LabMin_Integer.MouseUp
        RaiseEvent LabelMouseUp(sender, e)
    End Sub
#End Region

    ''' <summary>
    ''' These shadowing properties pass straight through to the base control so callers that hold
    ''' only the IControlMonitor interface can read and set them.
    ''' </summary>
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

#Region "測定値の表示"
    ''' <summary>
    ''' Updates only the value label that the current layout shows. The hidden one keeps stale text,
    ''' which the layout methods copy across when they find it empty. MonitorColor is indexed by the
    ''' numeric value of the Normal or Alarm colour, so it must hold entries at both indices.
    ''' </summary>
    Public Sub RefreshMeasValue(ByVal MonitorColor() As Color) Implements IControlMonitor.RefreshMeasValue

        Dim ColorType As ModuleBaseMonitor.Colors
        If MeasMember.IsMeasValueValid Then

            '元の値を両方の変数にセット
            '細工前の値を変数にセット
            Dim Moni As String = Nothing
            Dim MoniUnit As String = Nothing

            ' Logic inputs show ON only for a value of exactly 1 and OFF for anything else, with
            ' no unit text.
            If MeasMember.IsLogic Then
                'デジタル入力
                Moni = CStr(IIf(MeasMember.MeasValue = 1, "ON", "OFF"))

                MoniUnit = String.Empty
            Else
                ' Format fills in both the display text and the unit text for analogue values.
                MeasMember.Format(MeasMember.MeasValue, Moni, MoniUnit)

            End If

            'フォーマットされた値をセット
            LabUnit.Text = DefaultUnitWidth(MoniUnit)
            ' Size 3 uses the compact value label; the other sizes use the large one.
            If MoniSize = 3 _
            Then
                LabMin_Integer.Text = Moni
            Else
                LabMoni.Text = Moni
            End If

            'ラベル幅変更
            ChangeWidth(Moni)

            ColorType = CType(CInt(IIf(MeasMember.IsAlarm, ModuleBaseMonitor.Colors.Alarm, ModuleBaseMonitor.Colors.Normal)), ModuleBaseMonitor.Colors)
            LabMoni.ForeColor = MonitorColor(ColorType)
            LabMin_Integer.ForeColor = MonitorColor(ColorType)
        Else

            '元の値を両方の変数にセット
            If MoniSize = 3 _
            Then
                LabMin_Integer.Text = MeasMember.StrMeasValue
            Else
                LabMoni.Text = MeasMember.StrMeasValue
            End If

            'ラベル幅変更
            ChangeWidth(MeasMember.StrMeasValue)

            ColorType = CType(CInt(IIf(MeasMember.IsAlarm, ModuleBaseMonitor.Colors.Alarm, ModuleBaseMonitor.Colors.Normal)), ModuleBaseMonitor.Colors)
            LabMoni.ForeColor = MonitorColor(ColorType)
            LabMin_Integer.ForeColor = MonitorColor(ColorType)

            LabUnit.Text = DefaultUnitWidth(MeasMember.Unit)
        End If
    End Sub
#End Region

#Region "単位幅の変更"
    ''' <summary>
    ''' True when the text contains a decimal point.
    ''' </summary>
    Private Function Dot(ByVal Data As String) As Boolean
        Dim num As Integer = Data.IndexOf(".")
        Dot = True
        If num < 0 Then Dot = False
    End Function
    ''' <summary>
    ''' Measures the text's width class and, as a side effect, sets DefaultWidth. A point raises the
    ''' allowed length to 7. For example, "123.45" (6 chars, has a point) returns 6 and keeps the
    ''' default width, while "12345678" returns 8 and turns DefaultWidth off.
    ''' </summary>
    Private Function DataLength(ByVal Data As String) As Integer
        Dim len As Integer = 6
        If Dot(Data) Then len = 7
        If Data.Length > len Then
            DefaultWidth = False
            DataLength = Data.Length
        Else
            DefaultWidth = True
            DataLength = 6
        End If
    End Function
    ''' <summary>
    ''' Raises WidthChanged only when the width class differs from the previous one. The event fires
    ''' before StringWidth is updated.
    ''' </summary>
    Private Sub ChangeWidth(ByVal Data As String)
        Dim Length As Integer = DataLength(Data)
        If StringWidth <> Length Then
            RaiseEvent WidthChanged()
            StringWidth = Length
        End If
    End Sub
    Public ReadOnly Property ExrMinCommentWidth() As Integer Implements IControlMonitor.ExrMinCommentWidth
        Get
            Return LabMin_String.Width
        End Get
    End Property
    Public ReadOnly Property UnitWidth() As Integer Implements IControlMonitor.UnitWidth
        Get
            Return LabUnit.Width
        End Get
    End Property
    ''' <summary>
    ''' Height is caption plus value plus a 3-pixel gap for the stacked layouts, and a fixed 19 for
    ''' the compact row, matching the 19-pixel labels built by SizeExr_Min. For an unknown size it
    ''' shows the bug message and returns 0.
    ''' </summary>
    Public ReadOnly Property DefaultHeight() As Integer Implements IControlMonitor.DefaultHeight
        Get
            Select Case MoniSize
                Case 0, 1, 2
                    Return (CHMoni.Height + LabMoni.Height + 3)
                Case 3      'Extraminモニター時
                    Return 19
                Case Else
                    ModuleApp.BugMsgBox("GetdifHeight()")
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The order matters: AutoSize follows the DefaultWidth flag from the last refresh, and
    ''' LabelSet sets visibility before the size-specific layout runs. The control is then sized to
    ''' the wider of the unit's and the caption's right edges. Its height comes from the unit
    ''' label's bottom in size 3 and from the value label's bottom otherwise.
    ''' </summary>
    Public Property MonitorSize() As Integer Implements IControlMonitor.MonitorSize
        Get
            Return MoniSize
        End Get
        Set(ByVal Value As Integer)
            MoniSize = Value
            LabMoni.AutoSize = Not DefaultWidth
            LabMin_Integer.AutoSize = Not DefaultWidth
            LabelSet(Value)

            Select Case Value
                Case 0
                    SizeMax()
                Case 1
                    SizeMid()
                Case 2
                    SizeMin()
                Case 3
                    SizeExr_Min()
                Case Else
                    ModuleApp.BugMsgBox("Size()")
            End Select
            Dim width As Integer
            width = LabUnit.Location.X + LabUnit.Width
            If width < CHMoni.Location.X + CHMoni.Width Then
                width = CHMoni.Location.X + CHMoni.Width
            End If
            If Value = 3 Then
                MyBase.Size = New Size(width, LabUnit.Location.Y + LabUnit.Height)
            Else
                MyBase.Size = New Size(width, LabMoni.Location.Y + LabMoni.Height)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Large layout. In default width the value label gets fixed dimensions 280 and 75 directly
    ''' under the caption. Otherwise it auto-sizes to its text, borrowing the compact label's text
    ''' if it was last updated in size 3.
    ''' </summary>
    Private Sub SizeMax()
        LabMoni.Font = ModuleFormTool.FontSetting(LabMoni.Font.Name, 48, System.Drawing.FontStyle.Regular)
        CHMoni.Font = ModuleFormTool.FontSetting(CHMoni.Font.Name, 15.75, System.Drawing.FontStyle.Regular)
        LabUnit.Font = ModuleFormTool.FontSetting(LabUnit.Font.Name, 25.75, System.Drawing.FontStyle.Regular)
        If DefaultWidth = True Then
            Call ModuleBaseMonitor.ChangeControlData(280, 75, 0, CHMoni.Location.Y + CHMoni.Height, LabMoni)
        Else
            If LabMoni.Text = "" Then
                LabMoni.Text = LabMin_Integer.Text
            End If
            LabMoni.Location = New Point(0, CHMoni.Location.Y + CHMoni.Height)
        End If
        ' Places the unit right after the value and aligns its bottom with the value's bottom.
        LabUnit.Location = New Point(LabMoni.Location.X + LabMoni.Width, LabMoni.Location.Y + LabMoni.Height - LabUnit.Height)
        CHMoni.Visible = True
    End Sub

    ''' <summary>
    ''' Medium layout; same steps as SizeMax with smaller fonts and fixed dimensions of 165 and 45.
    ''' </summary>
    Private Sub SizeMid()
        LabMoni.Font = ModuleFormTool.FontSetting(LabMoni.Font.Name, 28, System.Drawing.FontStyle.Regular)
        CHMoni.Font = ModuleFormTool.FontSetting(CHMoni.Font.Name, 10.75, System.Drawing.FontStyle.Regular)
        LabUnit.Font = ModuleFormTool.FontSetting(LabUnit.Font.Name, 15.75, System.Drawing.FontStyle.Regular)
        If DefaultWidth = True Then
            Call ModuleBaseMonitor.ChangeControlData(165, 45, 0, CHMoni.Location.Y + CHMoni.Height, LabMoni)
        Else
            If LabMoni.Text = "" Then
                LabMoni.Text = LabMin_Integer.Text
            End If
            LabMoni.Location = New Point(0, CHMoni.Location.Y + CHMoni.Height)
        End If
        LabUnit.Location = New Point(LabMoni.Location.X + LabMoni.Width, LabMoni.Location.Y + LabMoni.Height - LabUnit.Height)
        CHMoni.Visible = True
    End Sub

    ''' <summary>
    ''' Small layout; same steps with fixed dimensions of 120 and 33.
    ''' </summary>
    Private Sub SizeMin()
        LabMoni.Font = ModuleFormTool.FontSetting(LabMoni.Font.Name, 20, System.Drawing.FontStyle.Regular)
        CHMoni.Font = ModuleFormTool.FontSetting(CHMoni.Font.Name, 7.75, System.Drawing.FontStyle.Regular)
        LabUnit.Font = ModuleFormTool.FontSetting(LabUnit.Font.Name, 10.75, System.Drawing.FontStyle.Regular)
        If DefaultWidth = True Then
            Call ModuleBaseMonitor.ChangeControlData(120, 33, 0, CHMoni.Location.Y + CHMoni.Height, LabMoni)
        Else
            If LabMoni.Text = "" Then
                LabMoni.Text = LabMin_Integer.Text
            End If
            LabMoni.Location = New Point(0, CHMoni.Location.Y + CHMoni.Height)
        End If
        LabUnit.Location = New Point(LabMoni.Location.X + LabMoni.Width, LabMoni.Location.Y + LabMoni.Height - LabUnit.Height)
        CHMoni.Visible = True
    End Sub

    ''' <summary>
    ''' Compact row from left to right: comment at CommentMaxWidth, then the value (50 wide in
    ''' default width, otherwise auto-sized), then the unit at UnitMaxWidth, all 19 high on row 0
    ''' with the caption hidden.
    ''' </summary>
    Private Sub SizeExr_Min()
        'コメント、単位ラベル等の設定

        LabMin_String.AutoSize = False
        ' Unit auto-size is turned off here so its width comes from UnitMaxWidth; LabelSet turns
        ' it back on for the other layouts.
        LabUnit.AutoSize = False
        LabUnit.Font = ModuleFormTool.FontSetting(LabUnit.Font.Name, 9.75, System.Drawing.FontStyle.Regular)
        ModuleBaseMonitor.ChangeControlData(CommentMaxWidth, 19, 0, 0, LabMin_String)
        LabMin_Integer.Location = New Point(LabMin_String.Location.X + LabMin_String.Width, 0)
        If DefaultWidth = True Then
            LabMin_Integer.Size = New Size(50, 19)
        Else
            If LabMin_Integer.Text = "" Then
                LabMin_Integer.Text = LabMoni.Text
            End If
        End If
        ModuleBaseMonitor.ChangeControlData(UnitMaxWidth, 19, LabMin_Integer.Location.X + LabMin_Integer.Width, 0, LabUnit)
        CHMoni.Visible = False
        LabMin_Integer.TextAlign = ContentAlignment.MiddleRight
    End Sub

    ''' <summary>
    ''' Size 3 shows the compact comment and value pair and hides the large value label; every other
    ''' size does the reverse.
    ''' </summary>
    Private Sub LabelSet(ByVal Size As Integer)
        If Size = 3 Then
            LabMoni.Visible = False
            LabMin_String.Visible = True
            LabMin_Integer.Visible = True
        Else
            LabUnit.AutoSize = True
            LabMoni.Visible = True
            LabMin_String.Visible = False
            LabMin_Integer.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Pads short units so the unit label keeps a steady width. The loop runs from 0 through sp
    ''' inclusive, so a unit shorter than 5 characters always comes out 7 long. For example, "V"
    ''' gets 5 spaces in the loop and 1 more after it. A unit of 5 or more characters gets just one
    ''' trailing space. Unit must not be Nothing, because its Length is read first.
    ''' </summary>
    Private Function DefaultUnitWidth(ByVal Unit As String) As String
        If Unit.Length < 5 Then
            Dim sp As Integer = (5 - Unit.Length)
            Dim u As Integer
            For u = 0 To sp
                If u = 0 Then
                    Unit += " "
                Else
                    Unit += " "
                End If
            Next
        End If
        DefaultUnitWidth = Unit + " "

    End Function
#End Region

End Class
