Option Strict On
Option Explicit On

''' <summary>
''' 測定データ１点（値と測定時刻）
''' </summary>
Public Class ClassPlotData
    Private _Value As Single
    Private _MeasDate As Date

    Public Sub New(ByVal aValue As Single, ByVal aMeasDate As Date)
        _Value = aValue
        _MeasDate = aMeasDate
    End Sub

    Public ReadOnly Property Value() As Single
        Get
            Return _Value
        End Get
    End Property

    Public ReadOnly Property MeasDate() As Date
        Get
            Return _MeasDate
        End Get
    End Property

    ''' <summary>
    ''' 測定時刻から d を引き、相対時刻にする（例：10:00 から 08:00 を引くと 2 時間）
    ''' </summary>
    Public Sub SubMeasDate(ByVal d As Date)
        ' The result is the elapsed time counted from the start of the Date range. d must not be
        ' later than this point's time, because a negative tick count makes the Date constructor
        ' throw. UpdateCalcData adds StartDate's ticks back to the first and last times.
        _MeasDate = New Date(_MeasDate.Ticks - d.Ticks)
    End Sub
End Class

''' <summary>
''' 記録メンバー１CH分の測定データ。点は測定時刻の昇順に並ぶ。
''' </summary>
Public Class ClassMeasCHData

    ''' <summary>区間の集計結果（データ数、最小、最大、平均、積算と最小・最大の時刻）</summary>
    Public Structure StructCalcData
        Public DataCount As Integer
        Public Min As Single
        Public Max As Single
        Public Ave As Single
        Public Integ As Single
        Public MinDate As Date
        Public MaxDate As Date
    End Structure

    Private ReadOnly Member As ClassRecMember
    ''' <summary>
    ''' Points are kept in strictly ascending time order, with at most one point per time. Add keeps
    ''' this order, and the binary search in Search depends on it.
    ''' </summary>
    Private ReadOnly _CHMeasData As New List(Of ClassPlotData)
    ''' <summary>
    ''' FirstDate and LastDate are cached here. Add refreshes them after each point, and
    ''' UpdateCalcData recomputes them after point times have been rewritten.
    ''' </summary>
    Private _FirstDate As Date
    Private _LastDate As Date

    ''' <summary>
    ''' 表示用か否かと CH 番号は、値の桁がメンバー側（ReadMemberInfo）で決まるためここでは使わない。
    ''' </summary>
    Public Sub New(ByVal aMember As ClassRecMember, ByVal aReadForDisplay As Boolean, ByVal aCHIndex As Integer)
        Member = aMember
    End Sub

    Public ReadOnly Property CHMeasData() As List(Of ClassPlotData)
        Get
            Return _CHMeasData
        End Get
    End Property

    Public ReadOnly Property DataCount() As Integer
        Get
            Return _CHMeasData.Count
        End Get
    End Property

    ''' <summary>測定間隔［秒］（記録メンバーの間隔）</summary>
    Public ReadOnly Property Interval() As Integer
        Get
            Return Member.Interval
        End Get
    End Property

    Public ReadOnly Property FirstDate() As Date
        Get
            Return _FirstDate
        End Get
    End Property

    Public ReadOnly Property LastDate() As Date
        Get
            Return _LastDate
        End Get
    End Property

    ''' <summary>
    ''' 指定時刻ちょうどの値。その時刻の点が無ければ NaN。
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal d As Date) As Single
        Get
            Return Values(d)
        End Get
    End Property

    Public Function Values(ByVal d As Date) As Single
        ' A negative result means no point has exactly this time; it is the inverted insertion
        ' position, not an index.
        Dim i As Integer = Search(d)
        If i < 0 Then Return Single.NaN
        Return _CHMeasData(i).Value
    End Function

#Region "追加"
    ''' <summary>
    ''' 時刻順に追加する。古い時刻は順序を保つ位置へ挿入し、同じ時刻の点は置き換える。
    ''' </summary>
    Public Sub Add(ByVal p As ClassPlotData)
        Dim n As Integer = _CHMeasData.Count
        ' A point later than the current last point is appended without a search, which is the
        ' usual case for data that arrives in time order.
        If n = 0 OrElse _CHMeasData(n - 1).MeasDate < p.MeasDate Then
            _CHMeasData.Add(p)
        Else
            Dim i As Integer = Search(p.MeasDate)
            If i >= 0 Then
                _CHMeasData(i) = p
            Else
                ' Example: with times 1, 3 and 5, adding time 4 makes Search return Not 2, which
                ' is -3. Not -3 is 2, so the point is inserted before time 5 and the order is
                ' kept.
                _CHMeasData.Insert(Not i, p)
            End If
        End If
        ' Both ends are refreshed on every add, because an insert can create a new earliest point.
        _FirstDate = _CHMeasData(0).MeasDate
        _LastDate = _CHMeasData(_CHMeasData.Count - 1).MeasDate
    End Sub

    ''' <summary>
    ''' DataY(ch, k) と Dates(k) の先頭 Count 点を追加する（NaN は欠測として飛ばす）
    ''' </summary>
    Public Sub Add(ByVal DataY(,) As Single, ByVal Dates() As Date, ByVal Count As Integer, ByVal ch As Integer)
        For k As Integer = 0 To Count - 1
            ' Dates must have at least Count entries, and DataY must have at least Count columns
            ' in row ch.
            AddValue(DataY(ch, k), Dates(k))
        Next
    End Sub

    ''' <summary>
    ''' Data(k) と DateList(k) の Pos1～Pos2（両端を含む）を追加する
    ''' </summary>
    Public Sub Add(ByVal Data() As Single, ByVal DateList() As Date, ByVal Pos1 As Integer, ByVal Pos2 As Integer)
        For k As Integer = Pos1 To Pos2
            AddValue(Data(k), DateList(k))
        Next
    End Sub

    ''' <summary>
    ''' 等間隔データ Data の StartIdx～StopIdx（両端を含む）を、StartIdx の時刻を StartDate として追加する
    ''' </summary>
    Public Sub Add(ByVal Data() As Single, ByVal StartIdx As Integer, ByVal StopIdx As Integer, ByVal StartDate As Date, ByVal aInterval As Integer)
        For k As Integer = StartIdx To StopIdx
            ' Example: with StartIdx 5 and aInterval 10, k = 7 is stamped StartDate plus 20
            ' seconds.
            AddValue(Data(k), StartDate.AddSeconds(CDbl(k - StartIdx) * aInterval))
        Next
    End Sub

    Private Sub AddValue(ByVal v As Single, ByVal d As Date)
        ' Because missing values are dropped here, a NaN never replaces a point already stored at
        ' the same time.
        If Single.IsNaN(v) Then Return
        Add(New ClassPlotData(v, d))
    End Sub
#End Region

#Region "検索"
    ''' <summary>
    ''' 時刻 d の点の位置。無ければ挿入位置のビット反転（負の値）。
    ''' </summary>
    Private Function Search(ByVal d As Date) As Integer
        Dim lo As Integer = 0
        Dim hi As Integer = _CHMeasData.Count - 1
        Do While lo <= hi
            Dim mid As Integer = (lo + hi) \ 2
            Dim c As Integer = Date.Compare(_CHMeasData(mid).MeasDate, d)
            If c = 0 Then Return mid
            If c < 0 Then
                lo = mid + 1
            Else
                hi = mid - 1
            End If
        Loop
        ' When nothing matches, lo is the index where d would go. Not lo is negative for every lo
        ' of 0 or more (Not 0 is -1), so callers can tell a hit from an insertion point by the
        ' sign.
        Return Not lo
    End Function

    ''' <summary>時刻が d 以上の最初の点の位置。無ければ -1。</summary>
    Public Function GetIndexSameOrMore(ByVal d As Date) As Integer
        Dim i As Integer = Search(d)
        ' Example: with times 1, 3 and 5, d = 4 gives i = 2 (time 5). d = 6 gives i = 3, which
        ' equals Count, so -1 is returned.
        If i < 0 Then i = Not i
        If i >= _CHMeasData.Count Then Return -1
        Return i
    End Function

    ''' <summary>時刻が d 以下の最後の点の位置。無ければ -1。</summary>
    Public Function GetIndexLessOrSame(ByVal d As Date) As Integer
        Dim i As Integer = Search(d)
        ' Example: with times 1, 3 and 5, d = 4 gives (Not (Not 2)) - 1 = 1 (time 3). d = 0 gives
        ' Not 0 = -1, so Not -1 - 1 = -1, meaning no point.
        If i < 0 Then i = (Not i) - 1
        Return i
    End Function
#End Region

    ''' <summary>
    ''' a～b（両端を含む。逆順でもよい）の点を集計する。範囲外の値（|v| が 3.4E+38 以上）は数えない。
    ''' 点が無ければ DataCount = 0 で、値は NaN。
    ''' </summary>
    Public Function GetCalcData(ByVal a As Date, ByVal b As Date) As StructCalcData
        ' The ends are swapped so the scan below can always run forward from the earlier time.
        If b < a Then
            Dim t As Date = a
            a = b
            b = t
        End If
        Dim r As New StructCalcData
        r.Min = Single.NaN
        r.Max = Single.NaN
        Dim Sum As Double = 0
        Dim i As Integer = GetIndexSameOrMore(a)
        If i >= 0 Then
            ' The scan starts at the first point at or after a and stops at the first point after
            ' b.
            Do While i < _CHMeasData.Count AndAlso _CHMeasData(i).MeasDate <= b
                Dim p As ClassPlotData = _CHMeasData(i)
                ' A NaN value also fails this test, because any comparison with NaN is false, so a
                ' NaN stored through Add(ClassPlotData) is not counted either.
                If Math.Abs(p.Value) < Class2300Alarm.FLT_MAX Then
                    ' The DataCount = 0 test makes the first counted value the minimum and
                    ' maximum; comparing with the starting NaN would never succeed.
                    If r.DataCount = 0 OrElse p.Value < r.Min Then
                        r.Min = p.Value
                        r.MinDate = p.MeasDate
                    End If
                    If r.DataCount = 0 OrElse p.Value > r.Max Then
                        r.Max = p.Value
                        r.MaxDate = p.MeasDate
                    End If
                    ' The sum is kept in Double to limit rounding over long ranges, and it is
                    ' converted to Single only at the end.
                    Sum += p.Value
                    r.DataCount += 1
                End If
                i += 1
            Loop
        End If
        If r.DataCount = 0 Then
            r.Ave = Single.NaN
            r.Integ = Single.NaN
        Else
            r.Ave = CSng(Sum / r.DataCount)
            ' Integ is the plain sum of the values and is not weighted by the interval. Example:
            ' the values 1, 2 and 3 give Ave 2 and Integ 6.
            r.Integ = CSng(Sum)
        End If
        Return r
    End Function

    ''' <summary>
    ''' 点の時刻を書き換えた後（比較・相対表示）に最初と最後の時刻を取り直す。
    ''' 比較モードでは点が StartDate からの経過時間なので、StartDate を足して実時刻に戻す。
    ''' </summary>
    Public Sub UpdateCalcData(ByVal IsCompareMode As Boolean, ByVal StartDate As Date)
        If _CHMeasData.Count = 0 Then
            ' Nothing for a Date is its minimum value, so an empty channel reports both ends at
            ' that value.
            _FirstDate = Nothing
            _LastDate = Nothing
            Return
        End If
        _FirstDate = _CHMeasData(0).MeasDate
        _LastDate = _CHMeasData(_CHMeasData.Count - 1).MeasDate
        If IsCompareMode Then
            ' Example: a point stored as 2 hours from the start of the range, with StartDate at
            ' 08:00, gives a real time of 10:00 on StartDate's day.
            _FirstDate = _FirstDate.AddTicks(StartDate.Ticks)
            _LastDate = _LastDate.AddTicks(StartDate.Ticks)
        End If
    End Sub

End Class
