' Module-level helpers that find per-day record files under year-month folders and store each
' ClassRecModule's oldest and newest file dates. They also build those file paths, parse start
' dates and measured values, gather the alarms that matter for chosen channels, and derive
' moving-average channels. OldestDate, NewestDate, GetNewDate and GetSmallestOldDate only
' aggregate the FileOldestDate and FileNewestDate fields that SetExistFileDate fills in. File
' names come from a delegate the caller supplies, so the date search works with any naming scheme
' whose folders match its year-month patterns.
Option Strict On
Imports Brilavel.SmartSite.Lib, Brilavel.SmartSite.Protocol

Friend Module ModuleDataReader2300

    ''' <summary>
    ''' Builds the path of one day's record file for a module. SetExistFileDate passes its own
    ''' Folder and each candidate day, and only tests whether the returned path exists.
    ''' </summary>
    Delegate Function DelegateGetRecFileName(ByVal RecFolder As String, ByVal RecModule As ClassRecModule, _
                                             ByVal FileDate As Date) As String

    ''' <summary>
    ''' モジュールにフォルダー以下の最古日時、最新日時を設定
    ''' </summary>
    Public Sub SetExistFileDate(ByVal Folder As String, ByVal ModList As List(Of ClassRecModule), _
                                ByVal FuncGetFileName As DelegateGetRecFileName)

        ' 年月フォルダー名のリスト作成
        Dim Dates As New List(Of Date)
        Dim FolderList As New List(Of String)
        Try
            ' Only folders whose names match the patterns Y199?_?? and Y20??_?? are considered.
            ' Any I/O error, such as a missing Folder, returns at once and leaves every module
            ' unchanged.
            Dim L() As String = System.IO.Directory.GetDirectories(Folder, "Y199?_??")
            If L IsNot Nothing Then FolderList.AddRange(L)
            L = System.IO.Directory.GetDirectories(Folder, "Y20??_??")
            If L IsNot Nothing Then FolderList.AddRange(L)
        Catch ex As Exception
            Exit Sub
        End Try
        If FolderList.Count = 0 Then Exit Sub

        ' 年月フォルダー名から年月作成
        For j As Integer = 0 To FolderList.Count - 1
            Try
                Dim n As Integer = FolderList(j).Length
                ' The year is the four characters before the underscore and the month is the last
                ' two, so "...\Y2015_07" gives 1 July 2015. Names that do not convert, such as
                ' month 13, are skipped silently.
                Dates.Add(New Date(CInt(Mid(FolderList(j), n - 6, 4)), CInt(Right(FolderList(j), 2)), 1))
            Catch ex As Exception
            End Try
        Next
        If Dates.Count = 0 Then Exit Sub
        ' Ascending order lets the oldest search walk forward and the newest search walk backward,
        ' each stopping at the first hit.
        Dates.Sort()

        ' モジュールごとに存否判定
        For Each Module1 In ModList
            Dim fExist As Boolean = False

            ' 起動(実施)スケジュールの日以降が測定期間に含む期間を探す
            If Module1.FileOldestDate <> Nothing Then
                Try
                    fExist = IO.File.Exists(FuncGetFileName.Invoke(Folder, Module1, Module1.FileOldestDate))
                Catch ex As Exception
                    Continue For
                End Try
            End If
            If fExist = False Then
                For j As Integer = 0 To Dates.Count - 1
                    Dim TempYM As Date = Dates(j)
                    Dim YM As Integer = TempYM.Month
                    Dim Dates2 = Dates(j)
                    ' Walks each day of the month from the 1st, testing only days on or after the
                    ' module's record start day. The first existing file becomes FileOldestDate.
                    Do While Dates2.Month = YM
                        If Dates2 >= Module1.RecStartDate.Date() Then
                            Try
                                If System.IO.File.Exists(FuncGetFileName.Invoke(Folder, Module1, CDate(Dates2))) = True Then
                                    fExist = True
                                    Module1.FileOldestDate = Dates2
                                    GoTo out1
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                        Dates2 = Dates2.AddDays(1.0#)
                    Loop
                Next
out1:
                ' If no day has a file, the newest search is skipped as well, so FileNewestDate
                ' keeps whatever it held.
                If fExist = False Then Continue For
            End If

            ' 最新日時探索
            fExist = False
            For j As Integer = Dates.Count - 1 To 0 Step -1
                Dim TempYM As Date = Dates(j)
                Dim YM As Integer = TempYM.Month
                ' Adding one month to the 1st and subtracting one day gives the month's last day,
                ' so 2015-02-01 becomes 2015-02-28. The walk then goes backward day by day, so the
                ' latest existing file wins.
                Dim Dates2 = CDate(Dates(j)).AddMonths(1)
                Dates2 = Dates2.AddDays(-1.0#)
                Do While Dates2.Month = YM
                    Try
                        If System.IO.File.Exists(FuncGetFileName.Invoke(Folder, Module1, CDate(Dates2))) = True Then
                            fExist = True
                            Module1.FileNewestDate = Dates2
                            GoTo out2
                        End If
                    Catch ex As Exception
                    End Try
                    Dates2 = Dates2.AddDays(-1.0#)
                Loop
            Next
out2:
            ' Reached only when an oldest file exists but no newest one was found. In that case an
            ' unset FileNewestDate falls back to FileOldestDate.
            If fExist = False Then
                If Module1.FileNewestDate = Nothing Then
                    Module1.FileNewestDate = Module1.FileOldestDate
                End If
            End If
        Next Module1
    End Sub

    ''' <summary>バイナリファイル名取得</summary>
    Public Function GetRecFileName(ByVal Folder As String, ByVal m As ClassRecModule, ByVal d As Date, _
                                   ByVal Extension As String) As String
        ' Extension may be given with or without the dot, but it must be non-empty because its
        ' first character is read. For example, 5 July 2015 with ComID 3, ModuleID 1 and "bin"
        ' gives Folder\Y2015_07\D05_03_01.bin.
        If Extension(0) <> "."c Then Extension = "." & Extension
        Return IO.Path.Combine(Folder, String.Format("Y{0}_{1}\D{2}_{3}_{4}" & Extension, _
                               d.Year.ToString("0000"), d.Month.ToString("00"), d.Day.ToString("00"), _
                               m.ComID.ToString("00"), m.ModuleID.ToString("00")))
    End Function

    ''' <summary>測定開始日時をDateに変換</summary>
    ''' <param name="s">"#yyyy-mm-dd hh:nn:ss"の形式</param>
    Public Function ParseRecStartDate(ByVal s As String) As Date
        ' Result starts at zero ticks, so the date's ticks can simply be added to the time of day
        ' parsed first.
        Dim Result As Date = Date.MinValue
        Dim DateTime As String()
        s = s.Trim("#"c)
        Dim L As String() = Split(s, " ")
        If L.Length = 2 Then
            DateTime = Split(L(1), ":")
            If DateTime.Length = 3 Then
                Try
                    ' The time alone is placed on 1 January of year 1, whose ticks equal just the
                    ' time of day.
                    Result = New Date(1, 1, 1, CInt(DateTime(0)), CInt(DateTime(1)), CInt(DateTime(2)))
                Catch ex As Exception
                End Try
            End If
        End If
        ' スラッシュ表記の場合、ハイフン変換
        L(0) = L(0).Replace("/", "-")
        DateTime = Split(L(0), "-")
        If DateTime.Length = 3 Then
            Try
                ' Adding the date's ticks joins the two parts, so "#2015/07/05 10:30:00#" gives 5
                ' July 2015 10:30:00. If the date fails, the time stays in year 1; if both fail,
                ' Date.MinValue is returned. Text without a space is read as a date only, and
                ' extra spaces drop the time.
                Result = Result.AddTicks((New Date(CInt(DateTime(0)), CInt(DateTime(1)), CInt(DateTime(2)))).Ticks)
            Catch ex As Exception
            End Try
        End If
        Return Result
    End Function

    Public Function FormatMeasValue(ByVal s As String, ByVal DgtExpValue As Integer, ByVal DgtNum As Integer) As Single
        ' Null or empty text, and text that CSng cannot convert, both yield NaN, so callers test
        ' with Single.IsNaN instead of catching.
        If ModuleString.IsNullOrEmpty(s) Then Return Single.NaN
        Dim dvalue As Single
        Try
            dvalue = FormatValue(CSng(s), DgtExpValue, DgtNum)
        Catch ex As Exception
            dvalue = Single.NaN
        End Try
        Return dvalue
    End Function

    Public Function FormatMeasValue(ByVal s As Single, ByVal DgtExpValue As Integer, ByVal DgtNum As Integer) As Single
        ' NaN, and magnitudes at or above Class2300Alarm.FLT_MAX, come back as NaN without
        ' reaching FormatValue.
        If Single.IsNaN(s) OrElse Math.Abs(s) >= Class2300Alarm.FLT_MAX Then
            Return Single.NaN
        Else
            Return FormatValue(s, DgtExpValue, DgtNum)
        End If
    End Function

    ''' <summary>アラーム設定がある2300アラームの一覧作成</summary>
    ''' <param name="MemberList">測定CHリスト</param>
    Friend Function GetAlarmList(ByVal MemberList As List(Of ClassRecMember)) As List(Of ClassAlarmData)

        ' Works on a copy so that removing processed channels leaves the caller's list intact.
        Dim MList As New List(Of ClassRecMember)(MemberList)

        ' アラーム一覧
        Dim Result As New List(Of ClassAlarmData)

        ' モジュール別にメンバーを処理
        Do While MList.Count > 0
            ' Each pass takes the module of the first unprocessed channel and ends by removing
            ' that module's channels. The loop therefore finishes only if that first channel is
            ' among the first RecMemberCount entries of its parent's MemberList.
            Dim Module1 As ClassRecModule = CType(MList(0).Parent, ClassRecModule)
            Dim AList = Module1.AlarmList

            ' アラームごとに、測定CHが選択したアラームを測定しているか判定
            If AList IsNot Nothing Then
                For Each Alarm1 In AList

                    ' 取得できたアラームを処理すべきか判定（フラグ設定）
                    Dim fShow As Boolean = False

                    ' Memory-full alarms, or alarms of type -1, are always listed. Any other alarm
                    ' needs MemberID entries to qualify.
                    If Alarm1.AlarmType = Module2300Alarm.Enum2300Alarm.MemoryFull _
                        OrElse CInt(Alarm1.AlarmType) = -1 Then             ' Memory Full
                        fShow = True
                    ElseIf Alarm1.AlarmItem.MemberID Is Nothing Then
                        fShow = False
                    Else
                        ' An alarm qualifies when any still-unprocessed channel of this module has
                        ' a MemberID that the alarm lists.
                        For Each Member1 In MList
                            For k As Integer = 0 To Alarm1.AlarmItem.MemberID.Count - 1
                                If Member1.Parent Is Module1 AndAlso Alarm1.AlarmItem.MemberID(k) = Member1.MemberID Then
                                    fShow = True
                                    GoTo out1
                                End If
                            Next
                        Next
out1:
                    End If

                    ' 処理すべきアラームの場合、返却リストに追加
                    If fShow Then
                        ' Keeps Result sorted and free of duplicates. A negative BinarySearch
                        ' result is the complement of the insertion index, so -3 inserts at 2, and
                        ' an alarm already present is not added again.
                        Dim i As Integer = Result.BinarySearch(Alarm1)
                        If i < 0 Then Result.Insert(Not i, Alarm1)
                    End If

                Next
            End If

            ' モジュールに含まれすべての測定CHを処理済みにする
            For i As Integer = 0 To Module1.RecMemberCount - 1
                MList.Remove(Module1.MemberList(i))
            Next
        Loop

        Return Result
    End Function

    ''' <summary>モジュールリスト中の最古日時（ファイル存在しない場合は、 System.DateTime.MinValue）</summary>
    Friend Function OldestDate(ByVal ModuleList As List(Of ClassRecModule)) As Date
        Dim FileDate As Date = Date.MaxValue
        For Each m In ModuleList
            ' Unset dates, which equal Nothing, are ignored. If none is set, the MaxValue sentinel
            ' is turned into MinValue.
            If m.FileOldestDate <> Nothing AndAlso FileDate > m.FileOldestDate Then
                FileDate = m.FileOldestDate
            End If
        Next
        If FileDate = Date.MaxValue Then FileDate = Date.MinValue
        Return FileDate
    End Function

    ''' <summary>モジュールリスト中の最新日時</summary>
    Friend Function NewestDate(ByVal ModuleList As List(Of ClassRecModule)) As Date
        Dim FileDate As Date = Date.MinValue
        For Each m In ModuleList
            ' Unset dates are MinValue and never win, so an empty list gives MinValue.
            If FileDate < m.FileNewestDate Then FileDate = m.FileNewestDate
        Next
        Return FileDate
    End Function

    ''' <summary>測定CHを含むモジュールの一番新しい日付取得</summary>
    ''' <param name="fBiggest">一番新しい日付で返却する場合true, 一番古い日付で返却する場合false</param>
    Friend Function GetNewDate(ByVal Member As List(Of ClassRecMember), ByVal fBiggest As Boolean) As Date
        If Member Is Nothing OrElse Member.Count = 0 Then Return Date.MinValue

        ' 測定CHを含むモジュールを抽出
        Dim Module2 As New List(Of ClassRecModule)
        For Each member1 In Member
            ' Parent modules go into a sorted list without duplicates, so a module shared by many
            ' channels is compared once.
            Dim i As Integer = Module2.BinarySearch(CType(member1.Parent, ClassRecModule))
            If i < 0 Then Module2.Insert(Not i, CType(member1.Parent, ClassRecModule))
        Next

        ' 最も新しい（古い）日付取得
        Dim Result As Date = Module2(0).FileNewestDate
        Dim i1 As Integer
        If fBiggest Then
            For i1 = 1 To Module2.Count - 1
                If Result < Module2(i1).FileNewestDate Then Result = Module2(i1).FileNewestDate
            Next
        Else
            For i1 = 1 To Module2.Count - 1
                If Result > Module2(i1).FileNewestDate Then Result = Module2(i1).FileNewestDate
            Next
        End If
        Return Result
    End Function

    ''' <summary>測定CHを含むモジュールの一番古い検索開始日取得</summary>
    Friend Function GetSmallestOldDate(ByVal Member As List(Of ClassRecMember)) As Date
        Dim FileDate As Date = Date.MaxValue
        For Each Member1 In Member
            Dim m As ClassRecModule = CType(Member1.Parent, ClassRecModule)
            ' Unlike OldestDate, unset FileOldestDate values are not skipped. Any channel whose
            ' module has none therefore makes the result Date.MinValue, and an empty list also
            ' gives MinValue.
            If FileDate > m.FileOldestDate Then FileDate = m.FileOldestDate
        Next
        If FileDate = Date.MaxValue Then FileDate = Date.MinValue
        Return FileDate
    End Function

    ''' <summary>移動平均測定項目作成（共通処理）</summary>
    Friend Function CreateMobingAverageMemberCommon(ByVal dr As IDataReader, _
                                                    ByVal ModuleList As List(Of ClassRecModule), _
                                                    ByVal Source As ClassRecMember, ByVal AveMinute As Integer, _
                                                    ByVal TSchedule As List(Of Date) _
                                                    ) As ClassRecMember
        ' 移動平均を作成する測定CHを含むモジュール
        Dim M0 As ClassRecModule = TryCast(Source.Parent, ClassRecModule)
        ' Channels whose parent is not a ClassRecModule yield Nothing.
        If M0 Is Nothing Then Return Nothing

        ' 移動平均用モジュール作成
        Dim M As New ClassRecModule
        ' The new module gets the source ComID times 1000, ModuleID 1 and one channel. It is
        ' appended to the caller's ModuleList.
        M.ComID = M0.ComID * 1000
        M.ModuleID = 1
        M.ModuleType = M0.ModuleType
        M.RecMemberCount = 1
        M.Comment = M0.Comment
        ModuleList.Add(M)

        ' 移動平均用測定CH作成
        Dim Member As New ClassRecMember(dr, M, M.ComID, M.ModuleID, 1)
        M.MemberList = New List(Of ClassRecMember)
        M.MemberList.Add(Member)

        With Member
            ' 基本情報設定（一部はSource依存）
            Dim m1 As ClassRecMember = Source
            .SetMemberInfo(m1.Interval, M.Comment, m1.Comment, m1.UnitWithoutExp, m1.DgtNum, m1.DgtExpValue, _
                           ToRecMemberAttributeString(m1.Attribute), -1, 0, Nothing)
            m1 = Nothing

            ' メモリー作成
            .CreateMeasData()

            ' 移動平均格納
            Dim StartDate = Source.MeasData.FirstDate
            ' The window holds AveMinute worth of samples and ends at EndDate. With AveMinute 10
            ' and Interval 60, it runs from StartDate to StartDate plus 9 minutes, which is ten
            ' samples.
            Dim EndDate As Date = StartDate.AddMinutes(AveMinute).AddSeconds(-Source.Interval)
            Do While EndDate <= Source.MeasData.LastDate
                Dim Dat As ClassMeasCHData.StructCalcData = Source.MeasData.GetCalcData(StartDate, EndDate)
                ' Each average is stamped at the window end. It is kept only if the window holds
                ' data and that end time lies outside every time-schedule switch window.
                If Dat.DataCount > 0 AndAlso IsTimeScheduleNotChange(EndDate, TSchedule, Source.Interval) Then
                    .MeasData.Add(New ClassPlotData(Dat.Ave, EndDate))
                End If
                ' Both ends slide by one measurement interval until the window end passes the
                ' source's last date.
                StartDate = StartDate.AddSeconds(Source.Interval)
                EndDate = EndDate.AddSeconds(Source.Interval)
            Loop
        End With
        Return Member
    End Function

    ''' <summary>測定終了日時 ＞ タイムスケジュール設定開始日時＋測定間隔 and 測定終了日時 < タイムスケジュール設定終了日時の
    ''' ときにタイムスケジュール変更</summary>
    Private Function IsTimeScheduleNotChange(ByVal DateTime As Date, ByVal DateList As List(Of Date), _
                                             ByVal MeasInterval As Integer) As Boolean
        DateTime = ToHMS(DateTime)
        For i As Integer = 0 To DateList.Count - 1
            ' For schedule time d, the excluded span runs from d plus 23:55 plus MeasInterval
            ' seconds to d plus 24:05. With d at 08:00 and MeasInterval 60, s is 07:56 and e is
            ' 08:05, both on the next day.
            Dim s = DateList(i).AddSeconds(86100 + MeasInterval)
            Dim e = DateList(i).AddSeconds(86700)
            ' When s and e fall on different days the span wraps, so a time passes only if it is
            ' below ToHMS(s) and above ToHMS(e). For example, d at 23:58 gives s at 23:54 and e at
            ' 00:03.
            If s.Day <> e.Day Then
                If DateTime < ToHMS(s) AndAlso DateTime > ToHMS(e) Then
                    Continue For
                Else
                    Return False
                End If
            End If
            If DateTime >= ToHMS(s) AndAlso DateTime <= ToHMS(e) Then Return False
        Next
        ' Returns True only when the time falls outside every schedule span, so an empty list
        ' always gives True.
        Return True
    End Function

End Module
