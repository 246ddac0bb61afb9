' Holds the channel data, alarms, cursor positions and time settings that a graph view reads, and
' derives from them a merged time axis and per-channel cursor statistics. The constructor and
' ReReadData both run InitMeasCH. It stores the channel list, shifts timestamps when compare or
' relative mode is on, builds DateList, puts both cursors on the earliest time and computes the
' cursor A–B values. Compare mode treats the first half of MeasCHList as source channels and the
' second half as destination channels, each relative to its own start date. Moving a cursor
' through the default property recomputes the values and raises UpDateCursorValue.
Option Strict On
Option Explicit On
''' <summary>
''' グラフ表示にかかわるデータを集めたクラスです。
''' </summary>
Public Class ClassGraphData

#Region "イベントの定義"

    ''' <summary>
    ''' Raised only by RaiseEventUpdate, with this instance as the sender.
    ''' </summary>
    Public Event UpdateData(ByVal sender As ClassGraphData)

#End Region

#Region "フィールド"

    Private _OldestDate As Date

    Private _NewestDate As Date

    '<summary>
    '画面に表示するデータの開始位置
    '</summary>
    Private _dispStartDate As DateTime

    ''' <summary>
    ''' Only stored and reported through IsSpanAll; nothing in this class branches on it.
    ''' </summary>
    Private SpanAll As Boolean

    ''' <summary>
    ''' チャンネル数分のデータの集合を保持するリスト
    ''' </summary>
    Private MeasCHList As List(Of ClassMeasCHData)

    ''' <summary>
    ''' 全てのチャンネルが持つ日時を集約したリスト。
    ''' このリストの要素数分の日付もしくはカーソル位置の日付を
    ''' カーソルA・Bをセットすることで、カーソルA・B位置最小・最大間幅の有効データの日時
    ''' を取得可能とする。
    ''' </summary>
    Private DateList As List(Of Date)

    ''' <summary>
    ''' Number of TimeSpan ticks in one second, since a tick is 100 nanoseconds. AllMinInterval
    ''' multiplies channel intervals by it.
    ''' </summary>
    Private TIME_BASE As Long = 10000000

    ''' <summary>
    ''' Must stay declared before _cursorDate, because field initializers run in declaration order
    ''' and the array is sized from this value. That gives two entries, indexed by CursorKind.
    ''' </summary>
    Private CURSOR_COUNT As Integer = 2

#End Region


#Region "コンストラクター"

    ''' <summary>
    ''' グラフに関するデータを表すクラスのコンストラクタ
    ''' </summary>
    ''' <param name="cls_data">計測データ(２重リスト)</param>
    ''' <param name="a_OldestDate">データの最古データ開始日</param>
    ''' <param name="a_NewestDate">データの最新データ開始日</param>
    Public Sub New(ByVal cls_data As List(Of ClassMeasCHData), _
                   ByVal alarmList As List(Of ClassAlarmData), _
                   ByVal a_SpanAll As Boolean, _
                   ByVal a_OldestDate As DateTime, _
                   ByVal a_NewestDate As DateTime, _
                   ByVal a_dispStartDate As DateTime, _
                   ByVal a_dispStopDate As DateTime, _
                   ByVal a_destStartDate As DateTime, _
                   ByVal CompOn As Boolean, _
                   ByVal Method As EnumCompareMethod, _
                   ByVal SpecifiedDate As DateTime, _
                   ByVal Relative As Boolean, _
                   ByVal ScheduleDate As List(Of DateTime))

        ' Outside date-compare mode the given SpecifiedDate is replaced. It becomes NewestDate
        ' itself when oldest and newest are equal, otherwise the day before NewestDate, so a
        ' NewestDate at noon gives noon of the previous day.
        If CompOn = False OrElse Method <> EnumCompareMethod._date Then
            If a_OldestDate = a_NewestDate Then
                SpecifiedDate = a_NewestDate
            Else

                SpecifiedDate = a_NewestDate.AddDays(-1)
            End If
        End If

        Me.SpanAll = a_SpanAll

        ' Compare settings are stored before InitMeasCH runs because its branches read
        ' IsCompareMode.
        SetCompareProperties(CompOn, Method, SpecifiedDate)

        ' Relative mode takes effect in InitMeasCH only when a schedule list is present;
        ' IsAllowRelative records whether one was given.
        IsRelativeMode = Relative
        IsAllowRelative = (ScheduleDate IsNot Nothing)

        InitMeasCH(cls_data, alarmList, a_OldestDate, a_NewestDate, a_dispStartDate, a_dispStopDate, a_destStartDate, ScheduleDate)

    End Sub

    ''' <summary>
    ''' コンストラクタ下請
    ''' </summary>
    Private Sub InitMeasCH(ByVal cls_data As List(Of ClassMeasCHData), _
                           ByVal alarmList As List(Of ClassAlarmData), _
                           ByVal a_OldestDate As DateTime, _
                           ByVal a_NewestDate As DateTime, _
                           ByVal a_dispStartDate As DateTime, _
                           ByVal a_dispStopDate As DateTime, _
                           ByVal a_destStartDate As DateTime, _
                           ByVal ScheduleDate As List(Of DateTime))

        ' The list is kept by reference, not copied. This object and the caller therefore share
        ' the same channel objects, and any change made through SubMeasDate below reaches the
        ' caller's data.
        MeasCHList = cls_data
        If alarmList Is Nothing Then
            Me._alarmList = New List(Of ClassAlarmData)
        Else
            Me._alarmList = alarmList
        End If

        Me._OldestDate = a_OldestDate
        Me._NewestDate = a_NewestDate
        Me._dispStartDate = a_dispStartDate

        ' Stored before the branch so that the time shifts, UpdateCalcData and CalcCursorABData
        ' all use the same source and destination start dates.
        SetCompareStartDate(a_dispStartDate, a_destStartDate)
        If IsCompareMode Then
            ' Integer division splits the channels. With 5 channels, indices 0 and 1 use the
            ' source start date and indices 2 to 4 the destination start date. This matches the i
            ' >= ChNum \ 2 tests further on.
            For i As Integer = 0 To MeasCHList.Count \ 2 - 1
                Call Me.ToRelativeTime(MeasCHList.Item(i), _sourStartDate)
            Next

            For i As Integer = MeasCHList.Count \ 2 To MeasCHList.Count - 1
                Call Me.ToRelativeTime(MeasCHList.Item(i), _destStartDate)
            Next

            ' Once timestamps are relative, the display start becomes tick zero. AllDataMinTime
            ' and AllDataMaxTime fall back to this value when DateList is empty.
            _dispStartDate = New DateTime(0)

        ElseIf IsRelativeMode = True AndAlso ScheduleDate IsNot Nothing Then
            For i As Integer = 0 To MeasCHList.Count - 1
                Call Me.ToRelativeTime_WithoutSuspend(MeasCHList.Item(i), ScheduleDate)
            Next
            _dispStartDate = New DateTime(0)
        End If

        '先に時刻リストを生成
        Me.MakeDateList()

        ' Cursors are written to the array directly, bypassing the CursorDate setter, so no
        ' recalculation runs per cursor. AllDataMinTime depends on the DateList just built, and
        ' the explicit CalcCursorABData call that follows does the single update.
        For i As Integer = 0 To _cursorDate.GetUpperBound(0)
            '2014-06-30 最古データの時刻に変更
            _cursorDate(i) = AllDataMinTime
        Next

        Me.CalcCursorABData()

        ' Same half split as above: second-half channels get the destination start date and the
        ' rest get the source start date.
        For i As Integer = 0 To ChNum - 1
            If i >= ChNum \ 2 Then
                MeasCHList(i).UpdateCalcData(IsCompareMode, _destStartDate)
            Else
                MeasCHList(i).UpdateCalcData(IsCompareMode, _sourStartDate)
            End If
        Next

    End Sub

#End Region

#Region "LCDとの差し替え"

    ''' <summary>
    ''' グラフ表示用データを更新します。
    ''' </summary>
    Public Sub ReReadData(ByVal cls_data As List(Of ClassMeasCHData), _
                          ByVal alarmList As List(Of ClassAlarmData), _
                          ByVal a_OldestDate As DateTime, _
                          ByVal a_NewestDate As DateTime, _
                          ByVal a_dispStartDate As DateTime, _
                          ByVal a_dispStopDate As DateTime, _
                          ByVal a_destStartDate As DateTime, _
                          ByVal ScheduleDate As List(Of DateTime))

        ' Redoes everything InitMeasCH sets up, but keeps the compare settings, SpanAll and the
        ' relative flags from construction.
        InitMeasCH(cls_data, alarmList, a_OldestDate, a_NewestDate, a_dispStartDate, a_dispStopDate, a_destStartDate, ScheduleDate)

    End Sub

    ''' <summary>
    ''' Only replaces the oldest, newest and display start dates; DateList, the cursors and the
    ''' cursor values stay as they were.
    ''' </summary>
    Public Sub ReReadTrendData(ByVal a_dispStartDate As DateTime, ByVal a_dispStopDate As DateTime)

        Me._OldestDate = a_dispStartDate
        Me._NewestDate = a_dispStopDate
        Me._dispStartDate = a_dispStartDate

    End Sub

    Public Sub RaiseEventUpdate()
        RaiseEvent UpdateData(Me)
    End Sub

#End Region


#Region "結合された時刻リスト"

    ''' <summary>
    ''' 全チャンネルが持つ日時を集約してDateListをつくります
    ''' </summary>
    Private Sub MakeDateList()

        ' Rebuilt from scratch on every call; with no channels it stays empty.
        Me.DateList = New List(Of Date)

        If MeasCHList.Count <> 0 Then
            'パフォーマンス改善をかねて、最初の1Chの以後にかかる
            'データを挿入してゆく。
            For Each date_time As ClassPlotData In MeasCHList.Item(0).CHMeasData
                ' The first channel's dates are copied as they are. BinarySearch on the later
                ' channels therefore relies on them already being in ascending order.
                Me.DateList.Add(date_time.MeasDate)
            Next

            For ch_index As Integer = 1 To MeasCHList.Count - 1

                For Each date_time As ClassPlotData In MeasCHList.Item(ch_index).CHMeasData
                    Dim Now_Date_Time As Date = date_time.MeasDate
                    ' A negative result is the bitwise complement of the insertion index, and
                    ' dates already present are skipped, so later channels add no duplicates and
                    ' keep the order. Example: for the list [10:00, 10:10], searching 10:05 gives
                    ' -2. Not -2 is 1, so 10:05 goes between them.
                    Dim search_date As Integer = Me.DateList.BinarySearch(Now_Date_Time)
                    If search_date < 0 Then
                        search_date = Not search_date
                        '挿入位置が末尾であればAddと同等
                        Me.DateList.Insert(search_date, Now_Date_Time)
                    End If
                Next
            Next

        End If

    End Sub

    Public Function DateListOfOneCH(ByVal ch_index As Integer) As List(Of DateTime)

        Dim DateList As List(Of Date) = New List(Of Date)

        ' Any index at or past the channel count returns an empty list instead of failing.
        If (Me.MeasCHList.Count < ch_index + 1) Then
            Return DateList
        End If

        For Each date_time As ClassPlotData In Me.MeasCHList.Item(ch_index).CHMeasData
            DateList.Add(date_time.MeasDate)
        Next

        Return DateList

    End Function

#End Region


#Region "結合された計測データリスト"


    ''' <summary>
    ''' 全チャンネルのデータへの参照を返す　→　変更禁止
    ''' </summary>
    Public ReadOnly Property AllClassDatas() As List(Of ClassMeasCHData)
        Get
            Return Me.MeasCHList
        End Get
    End Property


#End Region


#Region "プロパティ"
    ''' <summary>
    ''' 過去、現在、未来全域フラグを返す 
    ''' </summary>
    Public ReadOnly Property IsSpanAll() As Boolean
        Get
            Return Me.SpanAll
        End Get
    End Property


    ''' <summary>
    ''' 全てのデータ日時最小値を返す
    ''' （有効データの有無を通さずに、ひたすら入力された日時を集約して、
    ''' 最小の日時を返す）
    ''' </summary>
    Public ReadOnly Property AllDataMinTime() As Date
        Get
            ' With no dates at all, the display start date is returned so that callers still get a
            ' value.
            If DateList.Count = 0 Then
                Return Me._dispStartDate
            Else
                Return DateList(0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' 全てのデータ日時最大値を返す
    ''' （有効データの有無を通さずに、ひたすら入力された日時を集約して、
    ''' 最大の日時を返す）
    ''' </summary>
    Public ReadOnly Property AllDataMaxTime() As Date
        Get
            If DateList.Count = 0 Then
                Return Me._dispStartDate
            Else
                Return Me.DateList.Item(DateList.Count - 1)
            End If
        End Get
    End Property


    ''' <summary>
    ''' オープニング画面でのカレンダーからの日時を返す
    ''' </summary>
    Public ReadOnly Property DispStartDate() As Date
        Get
            Return _dispStartDate
        End Get
    End Property


    Public ReadOnly Property OldestDate() As Date
        Get
            Return _OldestDate
        End Get
    End Property

    Public ReadOnly Property NewestDate() As Date
        Get
            Return _NewestDate
        End Get
    End Property

    Public ReadOnly Property TimeBase() As Long
        Get
            Return TIME_BASE
        End Get
    End Property


    Public Property AllMeasDate() As List(Of DateTime)
        Get
            Return Me.DateList
        End Get
        Set(ByVal value As List(Of Date))
            ' Nothing is ignored, so this setter never leaves DateList as Nothing.
            If value IsNot Nothing Then
                Me.DateList = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' 保持するチャンネルの数を返す
    ''' </summary>
    Public ReadOnly Property ChNum() As Integer
        Get
            Return MeasCHList.Count
        End Get
    End Property

    ''' <summary>
    ''' 2013/07/12
    ''' 比較波形なしモードの場合はChNum と同じで、
    ''' 比較波形ありモードのときは ChNum / 2 になります
    ''' </summary>
    Public ReadOnly Property RealCHCount() As Integer
        Get
            ' With an odd channel count the integer division drops the last channel, so 5 channels
            ' give 2.
            If IsCompareMode Then
                Return Me.MeasCHList.Count \ 2
            Else
                Return Me.MeasCHList.Count
            End If
        End Get
    End Property

    Public ReadOnly Property AllMinInterval() As TimeSpan
        Get
            ' Starts at 1, so an empty channel list yields one second.
            Dim int_result As Integer = 1

            If MeasCHList.Count = 0 Then
                Return New TimeSpan(int_result * TimeBase)
            End If

            For i As Integer = 0 To MeasCHList.Count - 1
                If i = 0 Then
                    ' Keeps the smallest Interval across the channels. With intervals 60 and 10
                    ' the result is 10, giving 10 × TimeBase ticks, which is 10 seconds.
                    int_result = MeasCHList.Item(i).Interval
                Else
                    If int_result > MeasCHList.Item(i).Interval Then
                        int_result = MeasCHList.Item(i).Interval
                    End If
                End If
            Next

            Return New TimeSpan(int_result * TimeBase)

        End Get
    End Property

    ''' <summary>
    ''' カーソルA・Bの日付と、
    ''' カーソルA・B位置の値、及び、Limit幅最小・最大間幅での
    ''' 最大・最小・平均・積算値を表すデータを返します。
    ''' </summary>
    Public Structure CursorABData

        ''' <summary>
        ''' カーソルAでの測定値
        ''' </summary>
        Public CurAValue As Single
        ''' <summary>
        ''' カーソルBでの測定値
        ''' </summary>
        Public CurBValue As Single
        ''' <summary>
        ''' 最大値
        ''' </summary>
        Public Max As Single
        ''' <summary>
        ''' 最小値
        ''' </summary>
        Public Min As Single
        ''' <summary>
        ''' 最大値があった日付
        ''' </summary>
        Public MaxValueDate As Date
        ''' <summary>
        ''' 最小値を示した日付
        ''' </summary>
        Public MinValueDate As Date


        ''' <summary>
        ''' 最大値を示した日付
        ''' </summary>
        Public MaxAbsoluteDate As Date
        ''' <summary>
        ''' 最小値を示した日付
        ''' </summary>
        Public MinAbsoluteDate As Date

        ''' <summary>
        ''' 平均値
        ''' </summary>
        Public Ave As Single
        ''' <summary>
        ''' 積算値
        ''' </summary>
        Public Integ As Single

        ''' <summary>
        ''' Taken unchanged from GetCalcData's result, like Max, Min, Ave and Integ.
        ''' </summary>
        Public DataCount As Integer

    End Structure

    ''' <summary>
    ''' カーソルA・B間にある有効データの最大・最小・平均・積算を返します。
    ''' </summary>
    Public ReadOnly Property CursorABValue() As CursorABData()
        Get
            Return Me._cursorABValue
        End Get
    End Property
    Private _cursorABValue() As CursorABData

    ''' <summary>
    ''' 外部都合の計算指示。サーモによる参照用
    ''' </summary>
    Public Sub UpdateCalcCursorABData()
        Call CalcCursorABData()
    End Sub

    ''' <summary>
    ''' カーソルA・B位置の値と、カーソルA・B間の最大・最小・平均・積算の
    ''' 計算処理
    ''' </summary>
    Private Sub CalcCursorABData()

        ' Resized to the current channel count on each call. Preserve keeps earlier entries, but
        ' all of them are overwritten below. With no channels the bound is -1, the array is empty
        ' and only the event is raised.
        ReDim Preserve _cursorABValue(MeasCHList.Count - 1)

        For i As Integer = 0 To _cursorABValue.GetUpperBound(0)

            ' Cursor dates are passed as stored, so in compare mode they are relative values and
            ' the channel computes in the same relative time.
            Dim strct As ClassMeasCHData.StructCalcData = MeasCHList.Item(i).GetCalcData(Me(CursorKind.CursorA), Me(CursorKind.CursorB))

            With Me._cursorABValue(i)
                .CurAValue = MeasCHList.Item(i)(Me(CursorKind.CursorA))
                .CurBValue = MeasCHList.Item(i)(Me(CursorKind.CursorB))
                .Max = strct.Max
                .Min = strct.Min
                .MaxValueDate = strct.MaxDate
                .MinValueDate = strct.MinDate
                If IsCompareMode = False Then
                    .MaxAbsoluteDate = .MaxValueDate
                    .MinAbsoluteDate = .MinValueDate
                Else
                    ' Relative dates are turned back into absolute ones by adding the ticks of the
                    ' channel's start date. Second-half channels use the destination start and the
                    ' rest use the source start.
                    Dim Start As DateTime
                    If i >= (Me.ChNum \ 2) Then
                        Start = Me.DestinationStartDate
                    Else
                        Start = Me.SourceStartDate
                    End If
                    .MaxAbsoluteDate = .MaxValueDate.AddTicks(Start.Ticks)
                    .MinAbsoluteDate = .MinValueDate.AddTicks(Start.Ticks)
                End If

                .Ave = CSng(strct.Ave)
                .Integ = CSng(strct.Integ)
                .DataCount = strct.DataCount
            End With

        Next

        ' Raised after every recalculation, including the one made during construction.
        RaiseEvent UpDateCursorValue()

    End Sub

    Public Event UpDateCursorValue As UpDateCursorValueEventHandler

#End Region

#Region "カーソル"

    '<summary>
    '表示位置を記録する
    '</summary>
    Private _cursorDate(CURSOR_COUNT - 1) As DateTime

    Default Public Property CursorDate(ByVal cursorType As CursorKind) As DateTime
        Get
            Return _cursorDate(cursorType)
        End Get
        Set(ByVal Value As DateTime)
            ' Recalculation happens only on a real change, so setting the same date again just
            ' stores it.
            Dim upDate As Boolean = (Value <> _cursorDate(cursorType))
            _cursorDate(cursorType) = Value
            If upDate Then
                'カーソルの位置を動かした場合、AB値を再計算させる
                Call CalcCursorABData()
            End If
        End Set
    End Property

    Public ReadOnly Property CursorDestinationAbsoluteDate(ByVal cursorType As CursorKind) As DateTime
        Get
            ' Outside compare mode this returns Nothing, which is DateTime's default value, rather
            ' than the cursor date.
            If IsCompareMode = False Then Return Nothing

            ' Cursor ticks plus the destination start ticks; CursorAbsoluteData does the same with
            ' the source start.
            Return (Me._cursorDate(cursorType)).AddTicks(Me.DestinationStartDate.Ticks)
        End Get
    End Property

    ''' <summary>
    ''' 比較モードの時は、カーソル指示日付に元データの起算日時を加算する。
    ''' 比較なしの時はカーソル指示日付をそのまま返す
    ''' </summary>
    Public ReadOnly Property CursorAbsoluteData(ByVal cursorType As CursorKind) As DateTime
        Get
            Dim cursor As DateTime = Me.CursorDate(cursorType)
            If IsCompareMode = False Then
                Return cursor
            Else
                Return cursor.AddTicks(Me.SourceStartDate.Ticks)
            End If
        End Get
    End Property


    Public Delegate Sub UpDateCursorValueEventHandler()
#End Region


#Region "アラームデータ"

    Private _alarmList As List(Of ClassAlarmData)

    Public ReadOnly Property AlarmList() As List(Of ClassAlarmData)
        Get
            Return Me._alarmList
        End Get
    End Property

#End Region

#Region "比較波形用"

    Private _CompareMode As Boolean

    Private _sourStartDate As DateTime

    Private _destStartDate As DateTime

    Dim _CompareMethod As EnumCompareMethod


    Private _CompareSpecifiedDate As DateTime

    ''' <summary>
    ''' 比較波形の比較単位
    ''' </summary>
    Enum EnumCompareMethod
        day
        week
        month
        year
        _date
    End Enum

    Public Sub SetCompareProperties(ByVal onoff As Boolean, ByVal m As EnumCompareMethod, ByVal SpecifiedDate As DateTime)
        Me._CompareMode = onoff
        Me._CompareMethod = m
        Me._CompareSpecifiedDate = SpecifiedDate
    End Sub

    ''' <summary>
    ''' 指示されたCHのデータのみ、相対時刻のデータに変化する
    ''' </summary>
    ''' <param name="ch"></param>
    Private Sub ToRelativeTime(ByVal ch As ClassMeasCHData, ByVal std As DateTime)
        For Each data As ClassPlotData In ch.CHMeasData
            ' Every point in the channel gets std through SubMeasDate, and CalcCursorABData later
            ' adds std's ticks back to get absolute dates.
            data.SubMeasDate(std)
        Next
    End Sub

    Private Sub SetCompareStartDate(ByVal sour As DateTime, ByVal dest As DateTime)
        Me._sourStartDate = sour
        Me._destStartDate = dest
    End Sub

    Public ReadOnly Property IsCompareMode() As Boolean
        Get
            Return Me._CompareMode
        End Get
    End Property

    Public ReadOnly Property CompareMethod() As EnumCompareMethod
        Get
            Return _CompareMethod
        End Get
    End Property

    Public ReadOnly Property CompareSpecifiedDate() As DateTime
        Get
            Return _CompareSpecifiedDate
        End Get
    End Property

    Public ReadOnly Property SourceStartDate() As DateTime
        Get
            Return _sourStartDate
        End Get
    End Property
    Public ReadOnly Property DestinationStartDate() As DateTime
        Get
            Return _destStartDate
        End Get
    End Property
#End Region

#Region "比較なし相対時刻"

    Private _RelativeMode As Boolean

    ''' <summary>
    ''' 相対時刻モードかどうか
    ''' </summary>
    Public Property IsRelativeMode() As Boolean
        Get
            Return Me._RelativeMode
        End Get
        Set(ByVal value As Boolean)
            Me._RelativeMode = value
        End Set
    End Property

    ''' <summary>
    ''' コンストラクタでスケジュールへの参照を与えられたかどうか
    ''' </summary>
    Private AllowRelative As Boolean


    Public Property IsAllowRelative() As Boolean
        Get
            Return Me.AllowRelative
        End Get
        Private Set(ByVal value As Boolean)
            Me.AllowRelative = value
        End Set
    End Property

    ''' <summary>
    ''' 指示されたCHのデータのみ、休止中時間を省いた
    ''' 相対時刻のデータに変化する
    ''' </summary>
    ''' <param name="ch"></param>
    Private Sub ToRelativeTime_WithoutSuspend(ByVal ch As ClassMeasCHData, ByVal ScheduleDate As List(Of DateTime))

        ' Channels without points, or a missing schedule, are left untouched.
        If ch.CHMeasData.Count = 0 Then Return
        If ScheduleDate Is Nothing Then Return


        '測定開始時刻

        Dim StartTime As DateTime = Nothing
        ' StartTime begins at DateTime's default value, so the first point always triggers a
        ' suspend calculation.
        Dim SpanTime As TimeSpan = Nothing

        ' The first point's date is the zero of relative time. The suspend time computed for it
        ' becomes the baseline subtracted from later values.
        Dim StdTime As DateTime = ch.CHMeasData(0).MeasDate
        Dim StdSuspend As DateTime = Nothing
        '基準休止時間
        Dim StdsSuspendTime As TimeSpan = CalcSuspendTime(StdTime, ScheduleDate, StdSuspend)


        For Each data As ClassPlotData In ch.CHMeasData

            ' SpanTime is recomputed only when a point reaches the next schedule boundary that
            ' CalcSuspendTime wrote back into StartTime. Points in between reuse the previous
            ' SpanTime.
            If StartTime.Ticks <= data.MeasDate.Ticks Then
                SpanTime = CalcSuspendTime(data.MeasDate, ScheduleDate, StartTime)

                ' Only suspend time added after the first point counts; anything below the
                ' baseline is clamped to zero.
                If (SpanTime - StdsSuspendTime) < TimeSpan.Zero Then
                    SpanTime = TimeSpan.Zero
                Else
                    SpanTime -= StdsSuspendTime
                End If

            End If

            ' Points with extra suspend time are first shifted by that span; then every point is
            ' shifted by the first point's date.
            If SpanTime <> TimeSpan.Zero Then

                data.SubMeasDate(New DateTime(SpanTime.Ticks))

            End If
            data.SubMeasDate(StdTime)

        Next

    End Sub


    ''' <summary>
    ''' 与えられたタイム配下は、測定時間がTime付近にある
    ''' 休止を含めて計測されたものとして、休止時間を計算する
    ''' </summary>
    ''' <param name="time"></param>
    ''' <param name="DateList"></param>
    Private Function CalcSuspendTime(ByVal time As DateTime, _
                                     ByVal DateList As List(Of DateTime), _
                                     ByRef NextStartTime As DateTime) As TimeSpan

        Dim TotalTime As TimeSpan = TimeSpan.Zero
        Dim ExecTime As TimeSpan = TimeSpan.Zero
        Dim SuspendTime As TimeSpan = TimeSpan.Zero

        ' With fewer than three schedule entries there is nothing to look up. Zero is returned and
        ' NextStartTime is set to MaxValue, so the caller never recalculates.
        If DateList.Count < 3 Then
            NextStartTime = DateTime.MaxValue
            Return TimeSpan.Zero

        Else

            Dim Current As DateTime = NextStartTime
            ' Only even indices from 2 upward are boundary candidates, and the first one later
            ' than NextStartTime becomes the new boundary. If none is later, NextStartTime is
            ' unchanged and then set to MaxValue. Example: with five entries, indices 2 and 4 are
            ' checked.
            For i As Integer = 2 To DateList.Count - 1 Step 2

                If NextStartTime < DateList(i) Then
                    NextStartTime = DateList(i)
                    Exit For
                End If

            Next

            If Current = NextStartTime Then
                NextStartTime = DateTime.MaxValue
            End If

            TotalTime = ClassHrpFileEx.CalcTotalSpan(time, DateList, False)
            ExecTime = ClassHrpFileEx.CalcExecSpan(time, DateList, False)

            ' Suspend time is the total span minus the executing span that ClassHrpFileEx computes
            ' for this time.
            SuspendTime = TotalTime - ExecTime

            Return SuspendTime

        End If

    End Function
#End Region


End Class
