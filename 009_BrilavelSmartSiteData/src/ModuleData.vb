Option Strict On
Option Explicit On

''' <summary>
''' 記録データファイルに書く値の変換
''' </summary>
Public Module ModuleData
    ''' <summary>
    ''' 記録ファイルに保存する値。NaN・無限大・単精度の範囲外（|v| が 3.4E+38 以上）は欠測（NaN）として保存し、
    ''' それ以外（OVER 等の 1.001E+14 のようなコード値を含む）はそのまま保存する。
    ''' </summary>
    Public Function ToSavedValue(ByVal v As Single) As Single
        If Single.IsNaN(v) OrElse Math.Abs(v) >= Class2300Alarm.FLT_MAX Then
            Return Single.NaN
        End If
        Return v
    End Function
End Module
