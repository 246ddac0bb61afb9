' Lets the user choose a point count within a min–max range and shows the matching duration, which
' is the count times the sampling period, beside it. LoadSetting must run first: it stores the
' sampling mode, sets the range and step size, attaches the ValueChanged handler and draws the
' starting time. SaveSetting reads the value back as an integer. The key and leave handlers keep
' typed text in range, and EventDisable mutes the time redraw while SetValue forces the control to
' refresh.
Option Strict On
Friend Class Control2321Point

    Private Sampling As MainObject.Module2321.Enum2321Sampling
    Private Tip As New ToolTip

    Public Sub New()
        Call [Lib].ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        Call [Lib].ModuleFormTool.DefaultFontSetting(Me)
    End Sub

    Private Sub Control2321Point_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Tip.Dispose()
        Tip = Nothing
    End Sub

    Private MaxTextLength As Integer
    Private EventDisable As Boolean

    Public Sub LoadSetting(ByVal Name As String, ByVal PointValue As Integer, ByVal a_Sampling As MainObject.Module2321.Enum2321Sampling, ByVal MinPoint As Integer, ByVal MaxPoint As Integer)
        ' A Static local in an instance method lasts for the life of this instance, so calling
        ' LoadSetting again does not attach the handler twice.
        Static HandlerAdded As Boolean
        Sampling = a_Sampling
        LabelName.Text = Name
        With NumPoint
            .Minimum = MinPoint
            .Maximum = MaxPoint
            Try
                .Value = PointValue
            Catch ex As Exception
                .Value = .Maximum
            End Try
            ' The step size grows with the range: a MaxPoint of 1000 gives steps of 10, and 5000
            ' gives steps of 100.
            Select Case MaxPoint
                Case Is < 300
                    .Increment = 1
                Case Is < 3000
                    .Increment = 10
                Case Else
                    .Increment = 100
            End Select
        End With
        Call SetToolTip(Tip, NumPoint)
        MaxTextLength = MaxPoint.ToString.Length
        If HandlerAdded = False Then
            AddHandler NumPoint.ValueChanged, AddressOf NumPoint_ValueChanged
            HandlerAdded = True
        End If
        ' On the first call, Value was set before the handler was attached, so the time label is
        ' drawn here directly.
        Call NumPoint_ValueChanged(Nothing, Nothing)
    End Sub

    Private Sub SetToolTip(ByVal t As ToolTip, ByVal Num As NumericUpDown)
        t.AutomaticDelay = 50
        t.AutoPopDelay = 6000
        t.SetToolTip(Num, My.Resources.Control2321Point_Res.Res_DecimalRange & Num.Minimum.ToString & My.Resources.Control2321Point_Res.Res_DecimalRangeFromTo & Num.Maximum.ToString)
    End Sub
    Public Function CheckSetting() As Boolean
        Return True
    End Function
    Public Sub SaveSetting(ByRef PointValue As Integer)
        PointValue = Convert.ToInt32(NumPoint.Value)
    End Sub

    Private Sub NumPoint_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If EventDisable = True Then Exit Sub
        Call DispSecond()
    End Sub

    Private Sub DispSecond()
        Dim t As Double = CDbl(NumPoint.Value) * MainObject.Class2321.GetSamplingSec(Sampling)
        ' Durations under one second are shown in milliseconds, so 0.0125 s becomes "(12.50ms)".
        If t < 1 Then
            t *= 1000
            LabelTime.Text = "(" & t.ToString("F2") & "ms)"
        Else
            LabelTime.Text = "(" & t.ToString("F2") & "s)"
        End If
    End Sub

    Private Sub NumPoint_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumPoint.Leave
        Call SetValue()
    End Sub

    Private Sub SetValue()
        ' Assigning the current value raises no ValueChanged event. The value is therefore moved
        ' to the opposite bound with events muted and then restored, which commits the value and
        ' redraws the time. For example, 500 in a range of 10–1000 goes to 1000 and then back to
        ' 500.
        Dim OldValue As Decimal = NumPoint.Value
        EventDisable = True
        If OldValue = NumPoint.Maximum Then
            NumPoint.Value = NumPoint.Minimum
        Else
            NumPoint.Value = NumPoint.Maximum
        End If
        EventDisable = False
        NumPoint.Value = OldValue
    End Sub

    Private Sub NumPoint_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumPoint.KeyPress
        ' Key code 8 is backspace, which always passes through. The decimal point and minus keys
        ' are swallowed.
        If Asc(e.KeyChar) <> 8 Then
            Select Case NumPoint.Text
                Case Else
            End Select
            If e.KeyChar = "."c OrElse e.KeyChar = "-"c Then e.Handled = True
        End If
    End Sub

    Private Sub NumPoint_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumPoint.KeyUp
        Dim t As String = NumPoint.Text
        ' Typed text in range is applied at once. Out-of-range or unconvertible text calls
        ' SetValue, which restores the committed value. Non-numeric text, such as an empty box,
        ' only redraws the time from the current Value.
        If IsNumeric(t) Then
            Try
                Dim v As Decimal = CDec(t)
                If NumPoint.Minimum <= v AndAlso v <= NumPoint.Maximum Then
                    NumPoint.Value = v
                Else
                    Call SetValue()
                End If
            Catch ex As Exception
                Call SetValue()
                Exit Sub
            End Try
        Else
            Call DispSecond()
        End If
    End Sub

End Class
