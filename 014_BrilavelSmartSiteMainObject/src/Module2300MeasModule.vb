''' <summary>
''' Holds one alarm collection setting, an alarm number and a time, both zero after construction;
''' Clone builds a new instance with the two integers copied, so changing the copy leaves the source
''' unchanged.
''' </summary>
Public Module Module2300MeasModule

    '警報の計測設定
    <System.Serializable()>
    Public Class ClassAlarmCollectSetting
        Public CollectedAlarmNo As Integer 'マザー機では警報Noとしてしか判断しない
        Public CollectedAlarmTime As Integer

        Public Sub New()
            CollectedAlarmNo = 0
            CollectedAlarmTime = 0
        End Sub

        Public Function Clone() As ClassAlarmCollectSetting
            Dim cls As New ClassAlarmCollectSetting : With cls
                .CollectedAlarmNo = CollectedAlarmNo
                .CollectedAlarmTime = CollectedAlarmTime
            End With
            Return cls
        End Function

    End Class

End Module
