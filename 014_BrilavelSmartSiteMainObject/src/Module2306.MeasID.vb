Partial Public Module Module2306

    ''' <summary>RangeTOMeas の値(MEAS_KIND)の表示単位ごとの名前</summary>
    Public Enum MeasID As Integer
        ''' <summary>
        ''' The names differ from their MEAS_KIND values: HUMI is MEAS_PT and TC is MEAS_A.
        ''' </summary>
        TEMP = MEAS_KIND.MEAS_TC
        HUMI = MEAS_KIND.MEAS_PT
        V = MEAS_KIND.MEAS_V
        TC = MEAS_KIND.MEAS_A
    End Enum

End Module
