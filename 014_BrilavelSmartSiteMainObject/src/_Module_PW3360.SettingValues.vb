''' <summary>
''' PW3360 の設定値(2300 の LowPower 設定で使う値。Class230x と同じ値)
''' </summary>
Partial Public Module _Module_PW3360

    Public Class FormPW3360
        ''' <summary>moni_mode: 積算値の上限 / 積算値のリセット時刻</summary>
        Public Enum mnCheckIntegration As Integer
            gcHiMaxIntegration = 2
            gcTimeIntegration = 4
        End Enum
        ''' <summary>pt_type の範囲</summary>
        Public Enum mnPTTCType As Integer
            gcPTTypeBig = 0
            gcPTTypeMicro = 1
        End Enum
        ''' <summary>alarm_out: 予熱機能</summary>
        Public Enum mnAlarmOut As Byte
            gcAlarmOutPreHeat = 3
        End Enum
    End Class

    ''' <summary>Disp.ScaleMode(1:ユーザースケーリング)</summary>
    Public Enum mnScaleMode As Integer
        ScaleModeCustom = ModuleMeasMember.SCALE_MODE_AB
    End Enum

End Module
