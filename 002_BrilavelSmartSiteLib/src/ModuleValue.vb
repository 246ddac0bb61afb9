' Provides date-truncation helpers, byte-to-Single conversion, integer GCD and LCM, and
' engineering-prefix tables for showing values scaled by powers of a thousand. The prefix helpers
' share three module arrays: ExpReal holds the exponents from -12 to 12 in steps of 3, _ExpString
' holds the matching prefix at the same index, and OptionStr holds format strings for 0 to 5
' decimals. The index-based lookups report bad input with Trace.Assert. FormatValue and
' StringDgtNumFormat scale and format a value to a chosen exponent and number of digits.
Imports System.Math

Public Module ModuleValue

    ' ######################################################################################
    ' # ミリ秒を落とした時間を返す
    ' ######################################################################################
    ' --------------------------------------------------------------------------------------
    ' ミリ秒を落とした時間を返す
    ' --------------------------------------------------------------------------------------
    Public Function ToHMS(ByVal d As Date) As Date
        ' Keeps the hour, minute and second on the first day of year 1, so only the time of day
        ' remains and the milliseconds are dropped.
        Return New Date(1, 1, 1, d.Hour, d.Minute, d.Second)
    End Function

    ' --------------------------------------------------------------------------------------
    ' 時刻を落とした日付を返す
    ' --------------------------------------------------------------------------------------
    Public Function ToYMD(ByVal d As Date) As Date
        Const SECOND As Long = 10L * 1000L * 1000L   '1秒
        Const DAY As Long = SECOND * (24L * 60L * 60L)

        ' A tick is 100 ns, so one second is 10,000,000 ticks and one day is 864,000,000,000
        ' ticks. Integer division by DAY truncates the value to midnight, and the new Date has
        ' Unspecified kind.
        Return New Date((d.Ticks \ DAY) * DAY)  '日

    End Function

    ' --------------------------------------------------------------------------------------
    ' 日を取った時間を返す
    ' --------------------------------------------------------------------------------------
    Public Function ToYM(ByVal d As Date) As Date
        ' Returns the first day of the same month at midnight.
        Return New Date(d.Year, d.Month, 1)
    End Function

    ' --------------------------------------------------------------------------------------
    ' ミリ秒を落とした時間を返す
    ' --------------------------------------------------------------------------------------
    Public Function ToYMDHMS(ByVal d As Date) As Date
        Const SECOND As Long = 10L * 1000L * 1000L   '1秒

        ' Integer division by one second's ticks drops the fraction, e.g. 12:34:56.789 becomes
        ' 12:34:56.
        Return New Date((d.Ticks \ SECOND) * SECOND)  '秒

    End Function


    Public Function ToSingle( _
                    ByVal Bytes() As Byte, _
                    ByVal StartIndex As Integer, _
                    Optional ByVal fBigEndian As Boolean = True) As Single


        Dim buf(3) As Byte
        ' BitConverter reads buf in the machine's byte order, so on a little-endian machine the
        ' reversal makes the byte at StartIndex the most significant. Bytes must hold at least
        ' StartIndex + 4 elements.
        If fBigEndian Then
            For i As Integer = 0 To 3
                buf(i) = Bytes(StartIndex + 3 - i)
            Next
        Else
            For i As Integer = 0 To 3
                buf(i) = Bytes(StartIndex + i)
            Next

        End If
        Return BitConverter.ToSingle(buf, 0)

    End Function

    ' #############################################################################################

    Public Function GreatestCommonDivisor(ByVal m As Integer, ByVal n As Integer) As Integer
        Dim answer As Integer = 0
        ' Uses the subtraction form of Euclid's method for positive inputs: (12, 18) goes to (12,
        ' 6), then to (6, 6), giving 6. A zero in either argument gives 0.
        If m <> 0 AndAlso n <> 0 Then
            Do While m <> n
                If m > n Then
                    m -= n
                Else
                    n -= m
                End If
            Loop
            answer = m
        End If
        Return answer
    End Function
    Public Function LeastCommonMultiple(ByVal m As Integer, ByVal n As Integer) As Integer
        ' A zero in either argument returns 0 before GreatestCommonDivisor is called.
        If m = 0 OrElse n = 0 Then
            Return 0
        Else
            ' Dividing before multiplying keeps the intermediate small: (12 \ 6) * 18 = 36.
            Return (m \ ModuleValue.GreatestCommonDivisor(m, n)) * n
        End If
    End Function

    ' #############################################################################################
    ' # 数値に関するFunction

    ' --------------------------------------------------------------------------------------
    ' 指数関連
    ' --------------------------------------------------------------------------------------
    Private ExpReal() As Integer = New Integer() {-12, -9, -6, -3, 0, 3, 6, 9, 12}
    ''' <summary>
    ''' Each prefix sits at the same index as its exponent in ExpReal, from "p" for -12 through " "
    ''' for 0 to "T" for 12; the micro sign comes from the resources.
    ''' </summary>
    Private _ExpString() As String = New String() {"p", "n", My.Resources.Res_ModuleValue.Res_Micro, "m", " ", "k", "M", "G", "T"}
    ''' <summary>
    ''' Format strings for 0 to 5 decimal places, indexed by the number of digits.
    ''' </summary>
    Private OptionStr() As String = _
            New String() {"0", "0.0", "0.00", "0.000", "0.0000", "0.00000"}

    Public Function ToExpReal(ByVal Index As Integer) As Integer
        ' Trace.Assert(False) reports an index outside 0..8, but the array access after it still
        ' runs and throws for that index.
        If Index < 0 Or Index > ExpReal.GetUpperBound(0) Then
            Trace.Assert(False)
        End If
        Return ExpReal(Index)
    End Function

    Public Function ToExpRealB(ByVal Index As Integer) As Byte
        ' Keeps the low 8 bits of the two's-complement exponent, e.g. -3 becomes &HFD (253).
        Return CByte(ExpReal(Index) And &HFF)
    End Function

    Public Function ToExpIndex(ByVal Real As Integer) As Integer
        Dim i As Integer
        For i = 0 To ExpReal.GetUpperBound(0)
            If ExpReal(i) = Real Then
                Return i
            End If
        Next
        ' An unknown exponent triggers the assertion, and the function then ends without a Return,
        ' giving Integer's default of 0.
        Trace.Assert(False)
    End Function
    Public Function ToExpIndex(ByVal Real As Byte) As Integer
        Dim d As Integer
        ' Sign-extends the byte produced by ToExpRealB: &HFD has bit 7 set, so it becomes -3,
        ' which maps to index 3.
        If (Real And &H80) <> 0 Then
            d = Real Or &HFFFFFF00
        Else
            d = Real
        End If
        Return (ToExpIndex(d))
    End Function
    Public ReadOnly Property ExpStringArray() As String()
        Get
            ' The property returns the module's own array, so a change made by a caller is seen by
            ' every later lookup.
            Return _ExpString
        End Get
    End Property

    Public ReadOnly Property ExpString(ByVal Index As Integer) As String
        Get
            If Index < 0 Or Index > _ExpString.GetUpperBound(0) Then
                Trace.Assert(False)
            End If
            Return _ExpString(Index)
        End Get
    End Property

    Public Function ToExpString(ByVal ExpRealValue As Integer) As String
        For i As Integer = 0 To ExpReal.GetUpperBound(0)
            If ExpReal(i) = ExpRealValue Then
                Return _ExpString(i)
            End If
        Next
        ' An unknown exponent is shown as "?" rather than asserting.
        Return "?"
    End Function

    Public Function FormatValue(ByVal Value As Single, _
                                 ByVal dgtExp As Integer, _
                                 ByVal dgtNum As Integer) As Single

        Dim i As Single
        Dim n As Integer

        i = Value
        ' Divides by 10^dgtExp and then rounds away from zero to dgtNum decimals. For example,
        ' 12345 with dgtExp 3 and dgtNum 1 gives 12.345, which rounds to 12.3. A negative dgtNum
        ' skips the rounding.
        i = CSng(Math.Pow(10, dgtExp))
        i = Value / i
        n = dgtNum
        If dgtNum >= 0 Then
            If n > OptionStr.GetUpperBound(0) Then n = OptionStr.GetUpperBound(0)
            i = Math.Round(i, dgtNum, System.MidpointRounding.AwayFromZero)
        End If
        Return i
    End Function
    Public Function StringDgtNumFormat(ByVal Value As Single, _
                                        ByVal dgtNum As Integer _
                                        ) As String
        Dim str As String
        Dim n As Integer

        str = Value.ToString
        n = dgtNum
        If dgtNum >= 0 Then
            ' A digit count above 5 is clamped to OptionStr's last entry, and a negative count
            ' keeps the default ToString. For example, 3.14159 with 2 digits gives "3.14", and
            ' with 9 digits gives "3.14159".
            If n > OptionStr.GetUpperBound(0) Then n = OptionStr.GetUpperBound(0)
            str = Value.ToString(OptionStr(n))
        End If
        Return str
    End Function



End Module
