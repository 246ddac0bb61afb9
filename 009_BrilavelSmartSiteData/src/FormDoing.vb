''' <summary>
''' Progress window: DispText shows a message, InitProgressBar sets the bar's maximum on the first
''' call only and resets the bar to zero, and DispProgressBar shows the percentage and position,
''' then lets pending UI events run.
''' </summary>
Public Class FormDoing
    Public Sub DispText(ByVal s As String)
        Label1.Text = s
        Label1.Refresh()
    End Sub

    Public Sub InitProgressBar(ByVal TotalReadCount As Integer)
        With ProgressBar1
            If fInitProgressBar = False Then
                .Maximum = TotalReadCount
                Me.fInitProgressBar = True
            End If
            .Value = 0
            .Refresh()
        End With
    End Sub

    Public Sub DispProgressBar(ByVal NowReadCount As Integer, ByVal TotalReadCount As Integer)
        With Label1
            ' Integer percentage, for example 37 of 150 gives 3700 \ 150 = 24%.
            .Text = (NowReadCount * 100 \ TotalReadCount).ToString + "% ..."
            .Refresh()
        End With
        ProgressBar1.Value = NowReadCount
        Application.DoEvents()
    End Sub

    Private fInitProgressBar As Boolean

End Class
