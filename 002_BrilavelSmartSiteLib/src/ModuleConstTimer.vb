''' <summary>
''' Integer codes for the timer mode: 0 when neither special mode is used, 1 for the interval mode
''' and 2 for the time mode.
''' </summary>
Public Module ModuleConstTimer
    '定数モード
    Public Const CONST_MODE_OFF As Integer = &H0            '計測している、定数モード・定時モードの利用はしていない
    Public Const CONST_MODE_INTERVAL As Integer = &H1       '定数モード・定時モードは利用している(定数モード有効)
    Public Const CONST_MODE_TIME As Integer = &H2       '定数モード・定時モードは利用している(定時モード有効)
End Module
