Imports Brilavel.SmartSite.Lib

''' <summary>
''' 記録データ収集の警告(CF カード異常・収集遅れ)を表示する
''' </summary>
Public Class DialogRecCollectWarning

    Public Shared Sub ShowWarningDialog(ByVal Title As String, ByVal Msg As String)
        ' The message is logged before the modal message box opens, so the entry is written while
        ' the box is still waiting.
        ModuleSystem.ClassLog.OutLog(Title & ": " & Msg, 900)
        ModuleSystem.AppMsgBox(Title & vbCrLf & vbCrLf & Msg, MsgBoxStyle.Exclamation)
    End Sub

End Class
