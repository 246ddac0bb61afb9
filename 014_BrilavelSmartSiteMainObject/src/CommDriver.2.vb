Partial Public Module CommDriver

    ''' <summary>通信結果(COMM_* と同じ値)</summary>
    Public Enum CommDrvReturn As Integer
        [Error] = COMM_ERROR
        Success = COMM_OK
        Timeout = COMM_TIMEOUT
    End Enum

End Module
