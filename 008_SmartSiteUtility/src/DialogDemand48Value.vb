''' <summary>
''' Shows one editable row per value in the passed list, labelled as consecutive 30-minute slots
''' from 00:00, with non-positive values displayed as the fallback demand value. On OK every cell
''' must hold an integer above zero, and only then are the edited values copied back into the
''' caller's list. Cancel leaves that list untouched.
''' </summary>
Public Class DialogDemand48Value

    Dim ListValue48 As List(Of Integer)

    Public Sub New(ByVal Value48 As List(Of Integer), ByVal Demand2Value As Integer)
        InitializeComponent()
        ' Keeps the caller's list reference so OK can overwrite its elements in place. The caller
        ' reads the edits from its own list.
        ListValue48 = Value48
        With DataGridView1 '30分単位のデマンド値
            Dim cellValue As Integer = 0
            Dim tim As Date = Date.MinValue
            For i As Integer = 0 To Value48.Count - 1
                cellValue = Value48(i)
                ' A missing or non-positive entry shows the fallback instead, e.g. 0 with
                ' Demand2Value 500 displays 500.
                If (cellValue <= 0) Then cellValue = Demand2Value
                ' Row i covers minutes 30*i to 30*i+30, e.g. i = 3 gives "01:30 - 02:00". More
                ' than 48 rows would wrap past midnight.
                .Rows.Add(tim.ToString("HH:mm") & " - " & tim.AddMinutes(30).ToString("HH:mm"), cellValue)
                tim = tim.AddMinutes(30)
            Next
            .AlternatingRowsDefaultCellStyle.BackColor = SystemColors.Control
        End With
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        With DataGridView1
            Dim val As Integer
            For i As Integer = 0 To .Rows.Count - 1
                If (Integer.TryParse(Convert.ToString(.Rows(i).Cells(1).Value), val) = False) Then
                    .Rows(i).Cells(1).Selected = True
                    MsgBox("0より大きい整数を設定してください", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
                If (val <= 0) Then
                    .Rows(i).Cells(1).Selected = True
                    MsgBox("0より大きい整数を設定してください", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            Next
            ' Writing happens only after every row has passed validation, so one bad cell leaves
            ' the whole list unchanged.
            For i As Integer = 0 To .Rows.Count - 1
                ListValue48(i) = Integer.Parse(.Rows(i).Cells(1).Value)
            Next
        End With
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
