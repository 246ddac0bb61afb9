''' <summary>
''' コントロールツールチップ
''' </summary>
''' <remarks></remarks>
Public Class ControlToolTip

    ''' <summary>
    ''' One ToolTip component holds the tips of every control registered here, so Dispose removes
    ''' all of them at once.
    ''' </summary>
    Private ToolTip1 As New ToolTip
    ''' <summary>
    ''' ツールチップ設定
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetToolTips(Controls As Control.ControlCollection, ToolString As String)
        ' Only the direct children in the collection get the text; controls nested inside them are
        ' not visited.
        For Each ctl As Control In Controls
            Me.ToolTip1.SetToolTip(ctl, ToolString)
        Next
    End Sub

    ''' <summary>
    ''' ツールチップ設定
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetToolTip(control As Control, ToolString As String)
        Me.ToolTip1.SetToolTip(control, ToolString)
    End Sub

    Public Sub Dispose()
        Me.ToolTip1.Dispose()
    End Sub

End Class
