''' <summary>
''' Server module that passes its module type and server ID to the ClassComServer base and leaves
''' loading and disposal empty. It reports "FaServer" as its comment, shows only a message box as
''' its settings form, and always reports a successful save.
''' </summary>
Friend Class ClassFaServer
    Inherits ClassComServer

    Public Sub New(ByVal ModuleType As Integer, ByVal ServerID As Integer)
        MyBase.New(ModuleType, ServerID)
    End Sub
    Public Overrides Sub Load(ByVal fNewCreate As Boolean)
    End Sub

    Protected Overrides Sub Dispose()
    End Sub

    '20080417追加PCCOMCTRL
    Public Overrides ReadOnly Property ModuleComment() As String
        Get
            Return "FaServer"
        End Get
    End Property
    '20080417追加PCCOMCTRL
    Public Overrides Function ShowSettingForm() As System.Windows.Forms.DialogResult
        MsgBox("FAサーバだよ")
    End Function

    Public Overrides Function SaveFile() As Boolean
        Return True
    End Function
End Class
