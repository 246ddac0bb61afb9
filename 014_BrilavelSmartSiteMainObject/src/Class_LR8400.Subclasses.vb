' Three module classes derive from Class_LR8400 and add no fields, and each constructor passes its
' five arguments unchanged to the base constructor. Only Class_LR8450 changes behaviour, by
' overriding UnitType, while Class_LR8401 and Class_LR8402 inherit every member as it is.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports Brilavel.Hi2300Alarm.H2300
Imports Brilavel.Swcs.LibBridge
Imports Brilavel.Swcs.Measurement


''' <summary>
''' Adds nothing to Class_LR8400, so any change to this model's behaviour must go into the base
''' class or into an override added here.
''' </summary>
Public Class Class_LR8401
    Inherits Class_LR8400

    'モジュールコンストラクタ
    Public Sub New(
                   ByVal Manager As ClassModuleManager,
                   ByVal ModuleType As Integer,
                   ByVal ModuleID As Integer,
                   ByVal ComModule As ClassComModule,
                   ByVal fNewCreate As Boolean
                   )

        '親クラスコンストラクタをコール
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

    End Sub

End Class

Public Class Class_LR8402
    Inherits Class_LR8400

    'モジュールコンストラクタ
    Public Sub New(
                   ByVal Manager As ClassModuleManager,
                   ByVal ModuleType As Integer,
                   ByVal ModuleID As Integer,
                   ByVal ComModule As ClassComModule,
                   ByVal fNewCreate As Boolean
                   )

        '親クラスコンストラクタをコール
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

    End Sub

End Class

Public Class Class_LR8450
    Inherits Class_LR8400

    '生の直流電圧とみなす
    Public Overrides ReadOnly Property UnitType As DefaultUnitType
        Get
            Return DefaultUnitType.Normal
        End Get
    End Property

    'モジュールコンストラクタ
    Public Sub New(
                   ByVal Manager As ClassModuleManager,
                   ByVal ModuleType As Integer,
                   ByVal ModuleID As Integer,
                   ByVal ComModule As ClassComModule,
                   ByVal fNewCreate As Boolean
                   )

        '親クラスコンストラクタをコール
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

    End Sub


End Class
