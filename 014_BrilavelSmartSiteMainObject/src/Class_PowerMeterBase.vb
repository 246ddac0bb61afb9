''' <summary>
''' 電力計測器系(PQ3100, PQ3198)測定モジュールの基底クラス
''' 記録・アラーム収集・設定送受信は電力ロガー系と同じ 2300 コマンドで行う
''' </summary>
Public MustInherit Class Class_PowerMeterBase
    Inherits Class_PowerLoggerBase

    Public Sub New(ByVal Manager As ClassModuleManager,
                   ByVal arg_ModuleType As Integer, ByVal arg_ModuleID As Integer,
                   ByVal arg_ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        ' The class adds no state of its own; every argument goes unchanged to the power-logger
        ' base, so construction works exactly as it does there.
        MyBase.New(Manager, arg_ModuleType, arg_ModuleID, arg_ComModule, fNewCreate)
    End Sub

End Class
