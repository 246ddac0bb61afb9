Partial Public Module CommDriver

    ''' <summary>メールサーバーアクセステストなど時間のかかるコマンドの待ち時間(ms)</summary>
    Public Const LONG_TIMEOUT As Integer = 30000

    ''' <summary>通信結果(COMM_* と同じ値)</summary>
    Public Enum CommDrvReturn As Integer
        ''' <summary>
        ''' Success equals COMM_OK, so casting it to Integer compares equal to a raw driver result.
        ''' </summary>
        Success = COMM_OK
    End Enum

End Module
