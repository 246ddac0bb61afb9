''' <summary>
''' Adds nothing to Class_LR8410; its constructor passes the manager, module type, ID, communication
''' module and new-creation flag through unchanged.
''' </summary>
Public Class Class_LR8416
    Inherits Class_LR8410

    Public Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, _
                   ByVal ModuleID As Integer, ByVal ComModule As ClassComModule, _
                   ByVal fNewCreate As Boolean)
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

    End Sub

End Class
