Option Strict On
Option Explicit On

Partial Public Class Class2306

    Private Multi As Module2306.ClassMulti
    ''' <summary>フィルタ設定(Multi.filter)の表示名</summary>
    Private FilterName() As String
    ''' <summary>前回モニタ時のデータ更新カウンタ</summary>
    Private OldReNewData As Integer

    ''' <summary>
    ''' These tables are Shared, so every Class2306 instance reads and writes the same digit,
    ''' exponent, unit and comment defaults.
    ''' </summary>
    Friend Shared DgtNum2306V() As Integer
    Friend Shared DgtExpIndex2306V() As Integer
    Friend Shared Default2306Unit() As String
    Friend Shared Default2306Comment As String

    ''' <summary>2306 通信処理の戻り値</summary>
    Public Class ClassErrorCode
        ''' <summary>
        ''' Success is the communication driver's own OK code, so 2306 results can be compared
        ''' directly with driver statuses.
        ''' </summary>
        Public Const ERR_SUCCESS As Integer = CommDriver.COMM_OK
    End Class

End Class
