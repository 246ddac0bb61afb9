' A user control that picks a date and time with five combo boxes: year (2000–2037), month, day,
' hour and minute. The year and month selection handlers rebuild the day list to match that
' month's length. The DateTime property composes the value from the five selections and spreads a
' value back across them, using Date.MinValue in both directions to mean "not set".
Imports Brilavel.SmartSite.Lib

Public Class ControlDateTime

    Public Sub New()
        Call ModuleFormTool.AutoScaleModeSetting(Me)
        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Call ModuleFormTool.DefaultFontSetting(Me)
        ' Labels and the resource strings are paired by position, so both arrays must keep the
        ' same year-to-minute order.
        Labels = New Label() {Label1, Label2, Label3, Label4, Label5}
        Dim Str() As String = {My.Resources.ControlDateTime_Res.Res_Year, My.Resources.ControlDateTime_Res.Res_Month, _
                           My.Resources.ControlDateTime_Res.Res_Day, My.Resources.ControlDateTime_Res.Res_Hour, My.Resources.ControlDateTime_Res.Res_Minute}
        For i As Integer = 0 To Labels.GetUpperBound(0)
            Labels(i).Text = Str(i)
        Next
        ' Combo is used to check, or clear, all five lists at once.
        Combo = New ComboBox() {ComboYear, ComboMonth, ComboDay, ComboHour, ComboMinute}

        ' Years outside 2000–2037 have no entry, so SetData leaves the year unselected for them
        ' and the getter then returns Date.MinValue.
        For i As Integer = 2000 To 2037
            ComboYear.Items.Add(i.ToString)
        Next
        For i As Integer = 1 To 12
            ComboMonth.Items.Add(i.ToString)
        Next
        ' Starts with 31 days so any day can be listed before a year and month are chosen.
        ' SetComboDay trims the list once both are selected.
        For i As Integer = 1 To 31
            ComboDay.Items.Add(i.ToString)
        Next
        For i As Integer = 0 To 23
            ComboHour.Items.Add(i.ToString)
        Next
        For i As Integer = 0 To 59
            ComboMinute.Items.Add(i.ToString)
        Next
        ' Only year and month affect the number of days, so the day, hour and minute lists need no
        ' handler.
        AddHandler ComboYear.SelectedIndexChanged, AddressOf YearMonth_SelectedIndexChanged
        AddHandler ComboMonth.SelectedIndexChanged, AddressOf YearMonth_SelectedIndexChanged
    End Sub

    Private Labels() As Label
    Private Combo() As ComboBox

    Private Sub SetComboDay()
        ' Date.DaysInMonth needs both values, so nothing changes until both are selected.
        If ComboYear.SelectedIndex = -1 Then Exit Sub
        If ComboMonth.SelectedIndex = -1 Then Exit Sub
        Dim Y As Integer = CInt(ComboYear.Text)
        Dim M As Integer = CInt(ComboMonth.Text)
        Dim Index As Integer = ComboDay.SelectedIndex
        Dim Days As Integer = Date.DaysInMonth(Y, M)
        ' The list is rebuilt only when its length differs, which avoids resetting the day
        ' selection needlessly.
        If ComboDay.Items.Count = Days Then
            Exit Sub
        Else
            ComboDay.SuspendLayout()
            ComboDay.Items.Clear()
            For i As Integer = 1 To Days
                ComboDay.Items.Add(i.ToString)
            Next
            ' Keeps the old position when it still exists, otherwise clamps to the last day. For
            ' example, day 31 (index 30) moved to February 2023 becomes index 27, day 28. An
            ' unselected day (-1) stays unselected.
            If Index <= Days - 1 Then
                ComboDay.SelectedIndex = Index
            Else
                ComboDay.SelectedIndex = Days - 1
            End If
            ComboDay.ResumeLayout()
        End If

    End Sub

    ''' <summary>
    ''' Returns False unless all five lists have a selection and the day fits the chosen month.
    ''' Returning False makes the getter report Date.MinValue.
    ''' </summary>
    Public Function CheckDateTime() As Boolean
        For Each Tmp As ComboBox In Combo
            If Tmp.SelectedIndex = -1 Then Return False
        Next
        Dim Y As Integer = CInt(ComboYear.Text)
        Dim M As Integer = CInt(ComboMonth.Text)
        Dim D As Integer = CInt(ComboDay.Text)
        Dim Days As Integer = Date.DaysInMonth(Y, M)
        If D > Days Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Property DateTime() As DateTime
        Get
            ' Builds the result by offsetting Date.MinValue (0001-01-01 00:00). For example,
            ' 2024/2/29 13:05 adds 2023 years to reach 2024-01-01, then 1 month, 28 days, 13 hours
            ' and 5 minutes.
            If Not CheckDateTime() Then Return Date.MinValue

            Dim D As DateTime = Date.MinValue
            D = D.AddYears(CInt(ComboYear.Text) - 1)
            D = D.AddMonths(CInt(ComboMonth.Text) - 1)
            D = D.AddDays(CInt(ComboDay.Text) - 1)
            D = D.AddHours(CInt(ComboHour.Text))
            D = D.AddMinutes(CInt(ComboMinute.Text))
            Return D
        End Get
        Set(ByVal value As DateTime)
            ' Date.MinValue clears every list, mirroring what the getter returns for an incomplete
            ' selection.
            If Date.Compare(value, Date.MinValue) = 0 Then
                ' 値がセットされていません。
                For Each Tmp As ComboBox In Combo
                    Tmp.SelectedIndex = -1
                Next
            Else
                ' Year and month are set before day, so their change handlers resize the day list
                ' first. Setting the day earlier could select against a list of the wrong length.
                SetData(ComboYear, value.Year)
                SetData(ComboMonth, value.Month)
                SetData(ComboDay, value.Day)
                SetData(ComboHour, value.Hour)
                SetData(ComboMinute, value.Minute)
            End If
        End Set
    End Property


    ''' <summary>
    ''' If the value has no entry, or selecting it throws, that list is left unset.
    ''' </summary>
    Private Sub SetData(ByVal Combo As ComboBox, ByVal Data As Integer)
        Try
            Combo.SelectedIndex = Combo.FindStringExact(Data.ToString)

        Catch ex As Exception
            Combo.SelectedIndex = -1
        End Try
    End Sub

    Private Sub YearMonth_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        Call SetComboDay()
    End Sub

End Class
