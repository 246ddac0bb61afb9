Option Strict On
Option Explicit On

Partial Public Class Class2354

    ''' <summary>CF カードのファイルコマンド("F" コマンド)の先頭バイトに送るモード</summary>
    Public Enum EnumFCommandMode As Byte
        Write = 0
        MakeDir = 1
        Delete = 2
        DeleteDir = 3
        AllDelete = 4
        QuickFormat = 5
    End Enum

End Class
