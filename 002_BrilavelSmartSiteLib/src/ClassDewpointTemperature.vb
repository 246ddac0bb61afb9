''' <summary>
''' 露点温度の計算を行うクラス
''' </summary>
Public Class ClassDewPointTemperature
    ''' <summary>
    ''' テーブルが扱う最小の温度（整数値）
    ''' </summary>
    Const TableEWTemperatureMinInt As Integer = -100
    ''' <summary>
    ''' テーブルが扱う最大の温度（整数値）
    ''' </summary>
    Const TableEWTemperatureMaxInt As Integer = +100
    ''' <summary>
    ''' このクラスが扱う最小の温度（整数値）
    ''' </summary>
    Const TemperatureMinInt As Integer = -50
    ''' <summary>
    ''' このクラスが扱う最大の温度（整数値）
    ''' </summary>
    Const TemperatureMaxInt As Integer = +100
    ''' <summary>
    ''' このクラスが扱う最小の湿度
    ''' </summary>
    Const HumidityMin As Single = 0.1
    ''' <summary>
    ''' このクラスが扱う最大の湿度
    ''' </summary>
    Const HumidityMax As Single = 100
    ''' <summary>
    ''' 温度とessの値の組
    ''' </summary>
    Private Structure stEW
        Public t As Single         '状態量
        Public es As Single        'essの値 飽和水蒸気圧
    End Structure
    ''' <summary>
    ''' Shared across instances, with 201 entries: index i holds i - 100 °C, so entry 0 is -100 °C
    ''' and entry 200 is +100 °C.
    ''' </summary>
    Private Shared TableEW(TableEWTemperatureMaxInt - TableEWTemperatureMinInt) As stEW
    ''' <summary>
    ''' Per-instance scratch table of 11 entries spanning one degree in 0.1° steps, rebuilt by every
    ''' CalcTD call.
    ''' </summary>
    Private TableEW_Temporary(10) As stEW

    ''' <summary>
    ''' 不明なエラー発生時の戻り値
    ''' </summary>
    Private _errorValueAtExceptionError As Single
    ''' <summary>
    ''' 不明なエラー発生時の戻り値
    ''' </summary>
    Public Property ErrorValueAtExceptionError() As Single
        Get
            Return _errorValueAtExceptionError
        End Get
        Set(ByVal Value As Single)
            _errorValueAtExceptionError = Value
        End Set
    End Property
    ''' <summary>
    ''' オーバー発生時の戻り値
    ''' </summary>
    Private _errorValueAtRangeOver As Single
    ''' <summary>
    ''' オーバー発生時の戻り値
    ''' </summary>
    Public Property ErrorValueAtRangeOver() As Single
        Get
            Return _errorValueAtRangeOver
        End Get
        Set(ByVal Value As Single)
            _errorValueAtRangeOver = Value
        End Set
    End Property
    ''' <summary>
    ''' アンダー発生時の戻り値
    ''' </summary>
    Private _errorValueAtRangeUnder As Single
    ''' <summary>
    ''' アンダー発生時の戻り値
    ''' </summary>
    Public Property ErrorValueAtRangeUnder() As Single
        Get
            Return _errorValueAtRangeUnder
        End Get
        Set(ByVal Value As Single)
            _errorValueAtRangeUnder = Value
        End Set
    End Property

    Public Sub New()
        MakeTableEW()
        ' The error values sit outside any result CalcTD can produce, since its results are table
        ' temperatures between -100 and 100.
        _errorValueAtExceptionError = -300
        _errorValueAtRangeOver = 300
        _errorValueAtRangeUnder = -300
    End Sub
    ''' <summary>
    ''' 温度1℃刻みのessの値を持つテーブルを作成します
    ''' </summary>
    Private Sub MakeTableEW()
        Try
            If TableEW Is Nothing OrElse TableEW.Length < 1 Then Return
            ' The shared table is filled only once: if entry 0 already holds -100, an earlier
            ' instance built it and later constructors return here.
            If -101 < TableEW(0).t And TableEW(0).t < -99 Then Return

            Dim TempTemperatureInt As Integer
            Dim Index As Integer = 0
            For TempTemperatureInt = TableEWTemperatureMinInt To TableEWTemperatureMaxInt
                TableEW(Index).t = TempTemperatureInt
                TableEW(Index).es = CalcEW(TempTemperatureInt)
                Index += 1
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 引数の状態量に対応する飽和水蒸気圧を求めます
    ''' </summary>
    ''' <param name="t">状態量</param>
    ''' <returns>飽和水蒸気圧</returns>
    Private Function CalcEW(ByVal t As Single) As Single
        Dim result As Single = Single.NaN
        Try
            ' Converts Celsius to kelvin and evaluates an exponential fit of saturation vapour
            ' pressure, with one coefficient set below 0 °C and another from 0 °C up; NaN is
            ' returned if the evaluation throws.
            If t < 0 Then
                t = CSng(t + 273.15)
                result = CSng(Math.Exp(-6024.5282 * t ^ -1 + 29.32707 + 0.010613863 * t - 1.3198825000000001E-05 * t ^ 2 - 0.49382577 * Math.Log(t)))
            Else
                t = CSng(t + 273.15)
                result = CSng(Math.Exp(-6096.9385 * t ^ -1 + 21.2409642 - 0.027111930000000003 * t + 1.6739520000000003E-05 * t ^ 2 + 2.433502 * Math.Log(t)))
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function

    ''' <summary>
    ''' 引数の温度と湿度に対応する露点温度を求めます
    ''' </summary>
    ''' <param name="t">温度</param>
    ''' <param name="h">湿度</param>
    ''' <returns>露点温度 ただし計算中何らかの例外や、エラーが発生した場合、エラー値を返します</returns>
    Public Function CalcTD(ByVal t As Single, ByVal h As Single) As Single
        'チェック ----------------------------------------
        'isNaN 確認できるだけ check
        If Single.IsNaN(t) OrElse Single.IsNaN(h) Then Return _errorValueAtExceptionError
        'if 範囲の外なら端っこに移動
        If t < TemperatureMinInt Then t = TemperatureMinInt
        ' Inputs are clamped rather than rejected: 120 °C is treated as 100 °C, and a humidity of
        ' 0 is treated as 0.1%.
        If TemperatureMaxInt < t Then t = TemperatureMaxInt
        If h < HumidityMin Then h = HumidityMin
        If HumidityMax < h Then h = HumidityMax

        Dim result As Single = _errorValueAtExceptionError
        ' es is the actual vapour pressure, the saturation pressure at t scaled by h percent; the
        ' dew point is the temperature whose saturation pressure equals es, found by searching
        ' TableEW and then a 0.1° table.
        Try
            '仮露点温度算出 --------------------------------
            '仮露点温度に対応する飽和水蒸気を求める
            Dim es As Single = CSng(CalcEW(t) * h / 100.0)
            '飽和状態かの判定
            If es < TableEW(0).es Then
                ' es is below the saturation pressure at -100 °C, so the dew point lies below the
                ' table.
                result = _errorValueAtRangeUnder
                Exit Try
            End If
            If TableEW(200).es < es Then
                ' es is above the 100 °C entry, the last one in the table.
                result = _errorValueAtRangeOver
                Exit Try
            End If
            'if es値がテーブルと完全一致 then
            Dim index As Integer
            ' A linear scan of the whole table; without an exact hit, index is the entry just
            ' below es, so es between the 9 °C and 10 °C entries gives 109.
            If isMatchEW(TableEW, 0, 200, es, index) Then
                result = TableEW(index).t
                Exit Try
            End If

            ' For example, index 109 gives 9.0, and the scratch table then holds 9.0, 9.1 and so
            ' on up to 10.0.
            Dim StartTemperature As Single = TableEW(index).t

            '仮テーブル作成
            For counter As Integer = 0 To TableEW_Temporary.Length - 1
                With TableEW_Temporary(counter)
                    .t = CSng(StartTemperature + counter * 0.1)
                    .es = CalcEW(.t)
                End With
            Next
            '1桁目決定（小数点） --------------------------------
            If isMatchEW(TableEW_Temporary, 0, TableEW_Temporary.Length - 1, es, index) Then
                result = TableEW_Temporary(index).t
                Exit Try
            End If
            '挟み込みを利用して近い値を探索する

            If Math.Abs(es - TableEW_Temporary(index).es) <= Math.Abs(TableEW_Temporary(index + 1).es - es) Then
                ' es falls between scratch entries index and index+1, which are 0.1° apart; the
                ' one whose pressure is closer is chosen and a tie picks the lower temperature, so
                ' the result is rounded to 0.1°.
                result = TableEW_Temporary(index).t
            Else
                result = TableEW_Temporary(index + 1).t
            End If

        Catch ex As Exception
            ' Any exception during the search, including an index past a table's end, yields the
            ' exception error value.
            result = _errorValueAtExceptionError
        End Try
        Return result

    End Function
    ''' <summary>
    ''' テーブルの中に完全に一致する値があるか返す
    ''' </summary>
    ''' <param name="table">検索元のテーブル（昇順にソートされていること）</param>
    ''' <param name="startIndex">検索開始インデックス</param>
    ''' <param name="stopIndex">検索終了インデックス</param>
    ''' <param name="es">検索する値</param>
    ''' <param name="matchIndex">一致発見時は一致しているインデックス、一致しない場合は直近下のインデックス</param>
    ''' <returns>一致発見時はTrue、一致しない場合はFalse</returns>
    Private Function isMatchEW(ByVal table As stEW(), ByVal startIndex As Integer, ByVal stopIndex As Integer, ByVal es As Single, _
                               ByRef matchIndex As Integer) As Boolean

        Dim result As Boolean = False
        Dim counter As Integer
        ' Linear scan that stops on an exact Single match (True) or when es lies strictly between
        ' this entry and the next (False, with matchIndex on the lower entry). If neither happens,
        ' the loop runs out and counter ends at stopIndex + 1.
        For counter = startIndex To stopIndex

            If table(counter).es.Equals(es) Then
                result = True
                Exit For
            End If

            ' The last entry has no next entry, so only the equality test applies to it.
            If counter <> stopIndex Then
                If table(counter).es < es And es < table(counter + 1).es Then
                    Exit For
                End If
            End If

        Next
        matchIndex = counter
        Return result
    End Function


End Class
