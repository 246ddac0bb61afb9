' Reads one recorder site: a ".hrp" index file lists the modules, and each module keeps one CSV
' record file per day in a folder named after the index file. CreateMember builds the module and
' member tree, which must exist before any read. ReadMemberInfo pulls channel comments from the
' newest daily file and overlays the display-setting file when one exists. ReadData walks a date
' range module by module, fills each member's MeasData through the native CsvRead export, and
' loads that day's alarm file into the module's sorted AlarmList. Each module's sorted
' ReadDateList remembers the days already loaded, so repeated reads skip them until ClearData
' empties it.
Imports System.IO

Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Lib.ModuleString
Imports Brilavel.SmartSite.Lib.ModuleValue
Imports Brilavel.SmartSite.Lib.ModuleSystem

''' <summary>
''' Keeps the module list and the folder path as instance state shared by every read. Each module is
''' read as a whole, so the channels of one module are handled together.
''' </summary>
Public Class ClassDataReader2300
    Inherits ClassDataReader
    Implements IMovingAverage

    ''' <summary>
    ''' The index file path with its extension removed, for example "data\site.hrp" becomes
    ''' "data\site". The daily record files, alarm files and setting files are looked up under it.
    ''' It stays empty if the constructor cannot take the path apart.
    ''' </summary>
    Private DataFolder As String = String.Empty
    ''' <summary>
    ''' Replaced by CreateMember and sorted there, so later reads go through the modules in that
    ''' order. Each module owns its MemberList, ReadDateList and AlarmList.
    ''' </summary>
    Private ModuleList As New List(Of ClassRecModule)

    Private Const CSV_EXTENSION As String = ".csv"

    ''' <summary>
    ''' DataY is indexed as (channel, sample) and all arrays are sized by the caller to
    ''' ReadArraySize. StartIndex lets a second call write after the samples of the first, and
    ''' the count read comes back in pReadCount.
    ''' </summary>
    ''' <remarks>
    ''' Dates cross as OLE dates (Double), which is how a Date is marshaled to the DLL; Mono
    ''' cannot marshal Date itself, so DLLCsvRead converts around CsvReadOA.
    ''' </remarks>
    Private Declare Ansi Function CsvReadOA Lib "HiViewer.dll" Alias "CsvRead" (ByRef pReadCount As Integer, ByVal FileName As String, _
                ByVal MemberCount As Integer, ByVal HeaderLineCount As Integer, _
                ByVal FileDate As Double, ByVal StartIndex As Integer, ByVal ArraySize As Integer, _
                ByVal DataDate() As Double, ByVal DataX() As Integer, ByVal DataY(,) As Single, _
                ByVal OptSkip0Hour As Integer, ByVal OptOnly0Hour As Integer) As Integer

    ''' <summary>
    ''' Wraps CsvReadOA so callers can pass Date values. Each Date goes through ToOADate on the way
    ''' in, and the filled OLE dates are converted back afterwards. The return value of the DLL is
    ''' passed through unchanged.
    ''' </summary>
    Public Shared Function DLLCsvRead(ByRef pReadCount As Integer, ByVal FileName As String, _
                ByVal MemberCount As Integer, ByVal HeaderLineCount As Integer, _
                ByVal FileDate As Date, ByVal StartIndex As Integer, ByVal ArraySize As Integer, _
                ByVal DataDate() As Date, ByVal DataX() As Integer, ByVal DataY(,) As Single, _
                ByVal OptSkip0Hour As Integer, ByVal OptOnly0Hour As Integer) As Integer
        ' A scratch buffer the same length as DataDate. Only the slots the DLL filled are copied
        ' back, so dates from an earlier call at lower indexes are never overwritten with empty
        ' values.
        Dim OADates(DataDate.Length - 1) As Double
        Dim Ret As Integer = CsvReadOA(pReadCount, FileName, MemberCount, HeaderLineCount, FileDate.ToOADate, StartIndex, ArraySize, OADates, DataX, DataY, OptSkip0Hour, OptOnly0Hour)
        ' The loop copies indexes StartIndex to StartIndex+pReadCount-1, clipped to the array
        ' length. For example, StartIndex 1440 with one sample read copies only index 1440.
        For i As Integer = StartIndex To Math.Min(StartIndex + pReadCount, DataDate.Length) - 1
            DataDate(i) = Date.FromOADate(OADates(i))
        Next
        Return Ret
    End Function

    ''' <summary>
    ''' The daily files are read in The0HourIsPrevDay mode unless ReadMode is changed later. A null
    ''' or empty name leaves DataFolder empty.
    ''' </summary>
    Public Sub New(ByVal aFileName As String)
        If (aFileName IsNot Nothing) AndAlso (aFileName <> String.Empty) Then
            Try
                ' Invalid path characters throw here. The exception is swallowed, which leaves
                ' DataFolder empty.
                DataFolder = Path.Combine(Path.GetDirectoryName(aFileName), Path.GetFileNameWithoutExtension(aFileName))
            Catch ex As Exception

            End Try
        End If
        ReadMode = IDataReader.idrReadMode.The0HourIsPrevDay

    End Sub

    ''' <summary>
    ''' Rebuilds the whole module tree from the index file and returns the total channel count
    ''' across all modules. It must run before any other read, because every other method walks
    ''' ModuleList and each module's MemberList.
    ''' </summary>
    Public Overrides Function CreateMember() As Integer
        Dim MemberCount As Integer = 0

        ModuleList = CreateModule(DataFolder & ".hrp")
        ModuleList.Sort()

        Dim sp As New ClassSpeedTest("Search Folder. " & DataFolder)
        ' Fills in each module's oldest and newest existing file dates by probing for daily CSV
        ' files. ReadMemberInfo later uses these dates to limit how far back it searches.
        ModuleDataReader2300.SetExistFileDate(DataFolder, ModuleList, AddressOf GetRecFileName)
        sp.Close(False, False)

        For Each m As ClassRecModule In ModuleList
            MemberCount += m.RecMemberCount
            m.MemberList = New List(Of ClassRecMember)
            ' Channels are numbered from 1 inside each module, while MemberList is indexed from 0.
            ' Member i is therefore stored at MemberList(i - 1), and other methods rely on that.
            For i As Integer = 1 To m.RecMemberCount
                m.MemberList.Add(New ClassRecMember(Me, m, m.ComID, m.ModuleID, i))
            Next i
        Next m

        Return MemberCount
    End Function

    Private Shared Function GetRecFileName(ByVal RecFolder As String, ByVal RecModule As ClassRecModule, _
                                            ByVal FileDate As DateTime) As String
        Return ModuleDataReader2300.GetRecFileName(RecFolder, RecModule, FileDate, CSV_EXTENSION)
    End Function

    ''' <summary>
    ''' The first line must split into exactly three comma fields, and the third field gives the
    ''' number of module lines that follow. Any parse or IO error jumps to L0, and so does a first
    ''' line with a different field count. In both cases the file is closed and an empty list is
    ''' returned instead of a partial one.
    ''' </summary>
    Private Shared Function CreateModule(ByVal FileName As String) As List(Of ClassRecModule)
        Dim ModuleList As New List(Of ClassRecModule)
        Dim FileNumber As Integer = FreeFile()
        On Error GoTo L0
        FileOpen(FileNumber, FileName, OpenMode.Input)
        Dim Buffer() As String = Split(LineInput(FileNumber), ",")
        If Buffer.GetUpperBound(0) = 2 Then
            Dim m As Integer = CInt(Buffer(2))
            For i As Integer = 1 To m
                ' Columns are taken by the positions of the CSVData enum, from 0 to 5.
                Buffer = ClassHrpFile.SplitHrpLine(LineInput(FileNumber))
                Dim Member As New ClassRecModule
                With Member
                    .ComID = CInt(Buffer(CSVData.comID))
                    .ModuleID = CInt(Buffer(CSVData.ModuleID))
                    .ModuleType = CInt(Buffer(CSVData.ModuleType))
                    .RecMemberCount = CInt(Buffer(CSVData.RecMemberCount))
                    ' Surrounding double quotes are trimmed from the comment field.
                    .Comment = Buffer(CSVData.Comment).Trim(CChar(""""))
                    .RecStartDate = ModuleDataReader2300.ParseRecStartDate(Buffer(CSVData.RecStartDate))
                End With
                ' Modules that record no channels are dropped, so every module in the list has at
                ' least one member.
                If Member.RecMemberCount > 0 Then
                    ModuleList.Add(Member)
                End If
            Next i
            FileClose(FileNumber)
            Return ModuleList
        End If
L0:
        Err.Clear()
        FileClose(FileNumber)
        ModuleList.Clear()
        Return ModuleList
    End Function

    ''' <summary>
    ''' A change in this value clears each module's stored setting-file time. The next
    ''' ReadMemberInfo then reapplies the display settings with or without digit formatting, even if
    ''' the setting file itself has not changed.
    ''' </summary>
    Protected Overrides Property ReadForDisplay() As Boolean
        Get
            Return MyBase.ReadForDisplay
        End Get
        Set(ByVal Value As Boolean)
            If Value <> MyBase.ReadForDisplay Then
                For Each m As ClassRecModule In ModuleList
                    m.DispSettingFileWriteTime = Nothing
                Next m
            End If
            MyBase.ReadForDisplay = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the channel information once per module, whatever the number of requested members in
    ''' that module. After each module is read, all of its members are removed from the working
    ''' copy, so the loop ends once every module present has been handled. Null entries are dropped
    ''' first.
    ''' </summary>
    Protected Overrides Sub ReadMemberInfo_(ByVal MemberList As System.Collections.Generic.List(Of ClassRecMember))
        Dim MemberListClone As New List(Of ClassRecMember)
        For Each Member As ClassRecMember In MemberList
            If Member IsNot Nothing Then
                MemberListClone.Add(Member)
            End If
        Next Member

        Do While MemberListClone.Count > 0
            Dim RecModule As ClassRecModule = CType(MemberListClone(0).Parent, ClassRecModule)
            ReadMemberInfo(DataFolder, RecModule, ReadForDisplay)
            For i As Integer = 0 To RecModule.MemberList.Count - 1
                MemberListClone.Remove(RecModule.MemberList(i))
            Next i
        Loop
    End Sub

    ''' <summary>
    ''' Runs in two stages. First, the display-setting file is applied when its write time differs
    ''' from the time stored on the module. Then the newest daily file is found and used to set each
    ''' member's info. The whole second stage is skipped when no daily file newer than
    ''' FileMemberInfoDate exists.
    ''' </summary>
    Private Shared Sub ReadMemberInfo(ByVal Folder As String, ByVal RecModule As ClassRecModule, ByVal ReadForDisplay As Boolean)
        '表示チップ用の設定ファイル
        Dim DispSettingFileExists As Boolean = False
        Dim ReadFileType As Integer
        'コメント
        Dim Comment As String
        Dim DestCommentList As List(Of String)
        Dim ChGraphNameList As List(Of String)
        Dim ChCommentList As List(Of String)
        'レコーダファイルバージョン
        Dim RecFileVersion As Integer

        '表示設定ファイルが存在する場合、コメントを上書きする
        Dim DispSetting As ClassDispSetting

        Dim SettingFileName As String = ClassDispSetting.GetSettingFileName(Folder, RecModule.ComID, RecModule.ModuleID)
        If File.Exists(SettingFileName) Then
            DispSettingFileExists = True
            Dim SettingFileInfo As New FileInfo(SettingFileName)
            ' Comparing against the stored write time keeps an unchanged setting file from being
            ' parsed again on every read.
            If RecModule.DispSettingFileWriteTime <> SettingFileInfo.LastWriteTime Then
                RecModule.DispSettingFileWriteTime = SettingFileInfo.LastWriteTime
                DispSetting = ClassDispSetting.RestoreMemberDispSetting(Folder, RecModule)
                If DispSetting IsNot Nothing Then
                    Try
                        If ReadForDisplay Then
                            For i As Integer = 0 To RecModule.RecMemberCount - 1
                                RecModule.MemberList(i).UpdateSetting(DispSetting.ModuleComment, DispSetting.CHComment(i), DispSetting.DgtNum(i), ToExpReal(DispSetting.DgtExpIndex(i)))
                            Next i
                        Else
                            ' When the values are not read for display, the setting file supplies
                            ' only the comments. The digit count -1 and exponent 0 are the same
                            ' values the code passes when no setting file exists.
                            For i As Integer = 0 To RecModule.RecMemberCount - 1
                                RecModule.MemberList(i).UpdateSetting(DispSetting.ModuleComment, DispSetting.CHComment(i), -1, 0)
                            Next i
                        End If
                    Catch Ex As Exception
                        AppMsgBox("Format error. Please delete this file." & vbCrLf & SettingFileName, MsgBoxStyle.Exclamation)
                    End Try
                End If
            End If
        End If

        Comment = Nothing
        DestCommentList = Nothing
        ChGraphNameList = Nothing
        ChCommentList = Nothing
        RecFileVersion = 0

        ' Starts one day after the newest file date, so the first pass of the loop lands on the
        ' newest date itself.
        Dim ReadFileDate As DateTime = RecModule.FileNewestDate.AddDays(1)
        Do
            '1日前のファイルへ
            ReadFileDate = ReadFileDate.AddDays(-1)
            ' Exit Sub leaves the members exactly as they were, and it happens in two cases. One
            ' is when the search reaches the date already used for member info; for example, a
            ' newest date equal to FileMemberInfoDate exits on the first pass. The other is when
            ' the search goes past the oldest file.
            If ReadFileDate <= RecModule.FileMemberInfoDate OrElse ReadFileDate < RecModule.FileOldestDate Then
                Exit Sub
            End If

            Dim RecFileName As String = GetRecFileName(Folder, RecModule, ReadFileDate)
            If File.Exists(RecFileName) Then
                Dim sr As StreamReader
                Try
                    ' A file that cannot be opened, for example because it is locked, is skipped
                    ' and the search moves on to the previous day.
                    sr = New StreamReader(New FileStream(RecFileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), ModuleString.GetEncodingThisApp)
                Catch
                    Continue Do
                End Try
                Try
                    RecFileVersion = CInt(ReadLine(sr)(1))
                    If (RecFileVersion <> 4) AndAlso (RecFileVersion <> 5) AndAlso (RecFileVersion <> 6) Then
                        MsgBox("This file format is not supported." & vbCrLf & vbCrLf & RecFileName)
                        Continue Do
                    End If
                    ReadLine(sr)
                    ReadFileType = CInt(ReadLine(sr)(1))
                    ReadLine(sr)
                    Comment = ReadLine(sr)(1)
                    ReadLine(sr)
                    DestCommentList = New List(Of String)(ReadLine(sr))
                    ChGraphNameList = New List(Of String)(ReadLine(sr))
                    If (RecFileVersion = 5) OrElse (RecFileVersion = 6) Then
                        ReadLine(sr)
                        ReadLine(sr)
                    End If
                    ChCommentList = New List(Of String)(ReadLine(sr))

                    ' Exit Do and each Continue Do both pass through the Finally block, so the
                    ' reader is closed on every path.
                    Exit Do
                Catch
                    Continue Do
                Finally
                    sr.Close()
                    sr.Dispose()
                End Try
            End If

        Loop

        For ch As Integer = 1 To RecModule.RecMemberCount
            Dim Mem As ClassRecMember = RecModule.MemberList(ch - 1)
            ' Column 0 of these rows is skipped, so channel ch takes column ch. A row shorter than
            ' RecMemberCount+1 columns throws here.
            Dim ChComment As String = ChCommentList(ch)

            Dim OutDgtNum As Integer = -1
            Dim DispSetDgtExp As Integer = 0

            ' When a setting file exists, the values that UpdateSetting stored on the member are
            ' kept in place of the module and channel comments from the daily file.
            If DispSettingFileExists Then
                Comment = Mem.ModelComment
                ChComment = Mem.Comment
                OutDgtNum = Mem.DgtNum
                DispSetDgtExp = Mem.DgtExpValue
            End If
            Mem.SetMemberInfo(ReadFileType, Comment, ChComment, ChGraphNameList(ch), OutDgtNum, DispSetDgtExp, DestCommentList(ch), -1, 0, RecModule.RecStartDate)
        Next ch

        ' Recording the date used lets the next call skip this work until a newer daily file
        ' appears.
        RecModule.FileMemberInfoDate = ReadFileDate
        RecModule.FileVersion = RecFileVersion

    End Sub

    ''' <summary>
    ''' Returns Nothing at end of stream instead of throwing. Callers that index the result rely on
    ''' their own Try blocks to catch that case.
    ''' </summary>
    Private Shared Function ReadLine(ByVal sr As StreamReader) As String()
        If sr.EndOfStream Then
            Return Nothing
        Else
            Return Split(sr.ReadLine, ",")
        End If
    End Function

    Public Overrides Function GetAllMember() As List(Of ClassRecMember)

        Dim MemberList As New List(Of ClassRecMember)
        For Each RecModule As ClassRecModule In ModuleList
            MemberList.AddRange(RecModule.MemberList)
        Next RecModule
        Return MemberList

    End Function

    ''' <summary>
    ''' Emptying ReadDateList is what lets ReadData load the same days again. Alarms are dropped by
    ''' setting the list to Nothing; ReadData creates it again when it reads a day.
    ''' </summary>
    Public Overrides Sub ClearData()
        For Each RecModule As ClassRecModule In ModuleList
            RecModule.ReadDateList.Clear()
            For Each Member As ClassRecMember In RecModule.MemberList
                Member.ClearMeasData()
            Next Member
            RecModule.AlarmList = Nothing
        Next RecModule
    End Sub

    ''' <summary>
    ''' The time part is removed so the binary search matches the midnight dates stored in
    ''' ReadDateList. A day already loaded for the member's module returns at once.
    ''' </summary>
    Public Overrides Sub ReadData(ByVal Member As ClassRecMember, ByVal ReadDate As System.DateTime)
        ReadDate = New DateTime(ReadDate.Year, ReadDate.Month, ReadDate.Day)
        If CType(Member.Parent, ClassRecModule).ReadDateList.BinarySearch(ReadDate) >= 0 Then
            Exit Sub
        End If

        Dim MemberList As New List(Of ClassRecMember)
        MemberList.Add(Member)
        ReadData(MemberList, ReadDate, ReadDate)
    End Sub

    Public Overrides Sub ReadData(ByVal Member As ClassRecMember, ByVal StartDate As System.DateTime, ByVal StopDate As System.DateTime)
        Dim MemberList As New List(Of ClassRecMember)
        MemberList.Add(Member)
        ReadData(MemberList, StartDate, StopDate)
    End Sub

    ''' <summary>
    ''' Expands the range into whole days, then reads every day for each module in turn. One daily
    ''' file fills every channel of its module whose MeasData exists, not only the requested
    ''' members. Each day is added to the module's ReadDateList before its file is opened. Because
    ''' of this, a missing or unreadable file is not tried again until ClearData runs.
    ''' </summary>
    Public Overrides Sub ReadData(ByVal arg_MemberList As System.Collections.Generic.List(Of ClassRecMember), ByVal StartDate As System.DateTime, ByVal StopDate As System.DateTime)

        LastReadError = False

        If arg_MemberList Is Nothing Then
            Exit Sub
        End If

        Dim DataCount As Integer

        Dim MemberList As New List(Of ClassRecMember)
        For Each Member As ClassRecMember In arg_MemberList
            If Member IsNot Nothing Then
                MemberList.Add(Member)
                ' Only the requested members get a MeasData. Other channels of the same module are
                ' skipped when the file data are handed out.
                If Member.MeasData Is Nothing Then
                    Member.CreateMeasData()
                End If
            End If
        Next Member

        '開始と終了が逆になっている場合には、その順に入れ替える
        If StartDate > StopDate Then
            Dim TempDate As DateTime = StartDate
            StartDate = StopDate
            StopDate = TempDate
        End If
        StartDate = New DateTime(StartDate.Year, StartDate.Month, StartDate.Day)
        '時間を落とす
        StopDate = New DateTime(StopDate.Year, StopDate.Month, StopDate.Day)

        ' Whole days between the two dates, counted inclusively. For example, a start and stop two
        ' days apart give 2 + 1 = 3 files. DataCount, the progress total, is the member count
        ' times this number.
        Dim AllFileCount As Integer = CInt((StopDate - StartDate).Ticks \ (24 * 3600 * TimeSpan.TicksPerSecond)) + 1
        DataCount = MemberList.Count * AllFileCount

        Dim sp As New ClassSpeedTest("Read File. ")
        Dim MemberListClone As New List(Of ClassRecMember)(MemberList)
        Do While MemberListClone.Count > 0
            Dim RecModule As ClassRecModule = CType(MemberListClone(0).Parent, ClassRecModule)

            ReadMemberInfo(DataFolder, RecModule, ReadForDisplay)

            Dim MemberCount As Integer = 9
            If (RecModule.FileVersion = 5) OrElse (RecModule.FileVersion = 6) Then
                MemberCount = 11
            End If
            '開始日から、終了日までを1ファイルずつ読みこむ
            Dim ReadFileDate As DateTime = StartDate
            Do While ReadFileDate <= StopDate
                Dim PostReadAverage As Boolean = False

                Dim Index As Integer = RecModule.ReadDateList.BinarySearch(ReadFileDate)
                If Index < 0 Then
                    RecModule.ReadDateList.Insert(-(Index + 1), ReadFileDate)
                    ' Progress counts the unread files that remain. For example, 2 members and 3
                    ' days give DataCount 6. On the first member's first day, RestCount is 1*3 + 3
                    ' = 6, so the event reports step 1 of 6.
                    Dim RestCount As Integer = (MemberListClone.Count - 1) * AllFileCount + CInt((StopDate - ReadFileDate).Ticks \ (24 * 3600 * TimeSpan.TicksPerSecond)) + 1
                    RaiseEvent_EventReading(DataCount - RestCount + 1, DataCount)
                    Dim RecFileName As String = GetRecFileName(DataFolder, RecModule, ReadFileDate)
                    If File.Exists(RecFileName) Then
                        Dim DataInterval As Integer
                        ' A return of 0 means the interval could not be read, and the file is then
                        ' skipped without reading data.
                        DataInterval = GetCsvFileInterval(RecFileName)
                        If DataInterval <> 0 Then
                            ' One slot per sample in a day. A 60 s interval gives 1440 slots. In
                            ' The0HourIsPrevDay mode one slot is added, making 1441, for the 0:00
                            ' sample taken from the next day's file.
                            Dim ReadArraySize As Integer = 86400 \ DataInterval
                            If ReadMode = IDataReader.idrReadMode.The0HourIsPrevDay Then
                                ReadArraySize += 1
                            End If
                            Dim Dates(ReadArraySize - 1) As Date
                            Dim DataX(ReadArraySize - 1) As Integer
                            Dim DataY(CInt(RecModule.RecMemberCount - 1), ReadArraySize - 1) As Single
                            Dim ReadCount As Integer = 0
                            If ReadMode = IDataReader.idrReadMode.The0HourIsToday Then
                                DLLCsvRead(ReadCount, RecFileName, RecModule.RecMemberCount, MemberCount, ReadFileDate, 0, ReadArraySize, Dates, DataX, DataY, 0, 0)
                            Else
                                ' In The0HourIsPrevDay mode, the skip option is set only on the
                                ' first day of the range. On the last day, the next day's file is
                                ' read with the only option set, starting at index ReadCount, and
                                ' its samples are appended after this day's samples.
                                If ReadFileDate = StartDate Then
                                    DLLCsvRead(ReadCount, RecFileName, RecModule.RecMemberCount, MemberCount, ReadFileDate, 0, ReadArraySize, Dates, DataX, DataY, 1, 0)
                                Else
                                    DLLCsvRead(ReadCount, RecFileName, RecModule.RecMemberCount, MemberCount, ReadFileDate, 0, ReadArraySize, Dates, DataX, DataY, 0, 0)
                                End If
                                If ReadFileDate = StopDate Then
                                    RecFileName = GetRecFileName(DataFolder, RecModule, ReadFileDate.AddDays(1))
                                    If File.Exists(RecFileName) Then
                                        Dim CountBuffer As Integer
                                        DLLCsvRead(CountBuffer, RecFileName, RecModule.RecMemberCount, MemberCount, ReadFileDate.AddDays(1), ReadCount, ReadArraySize, Dates, DataX, DataY, 0, 1)
                                        ReadCount += CountBuffer
                                    End If
                                End If
                            End If

                            If ReadCount > 0 Then
                                For ch As Integer = 0 To RecModule.RecMemberCount - 1
                                    If RecModule.MemberList(ch).MeasData IsNot Nothing Then
                                        RecModule.MemberList(ch).MeasData.Add(DataY, Dates, ReadCount, ch)
                                        ' Going over MaxReadCount for any channel stops reading
                                        ' further days of this module after the current day and
                                        ' sets LastReadError. The day already added to
                                        ' ReadDateList stays marked as read.
                                        If RecModule.MemberList(ch).MeasData.DataCount > MaxReadCount Then
                                            PostReadAverage = True
                                            LastReadError = True
                                        End If
                                    End If
                                Next ch
                            End If
                        End If
                    End If

                    '対応日付のアラームデータを読込
                    ReadAlarmData(RecModule, ReadFileDate)

                    With RecModule
                        ' An empty list is created here, even when no alarm file exists, so the
                        ' module shows alarms as read for this range.
                        If .AlarmList Is Nothing Then
                            .AlarmList = New List(Of ClassAlarmData)
                        End If
                    End With

                End If

                '1日ずらす
                ReadFileDate = ReadFileDate.AddDays(1)
                If PostReadAverage Then
                    Exit Do
                End If
            Loop

            ' All channels of the module are removed from the working copy together. Other
            ' requested members of the same module are therefore not read a second time.
            For i As Integer = 0 To RecModule.RecMemberCount - 1
                MemberListClone.Remove(RecModule.MemberList(i))
            Next i
        Loop
        sp.Close(False, False)

    End Sub


    ''' <summary>
    ''' The interval is taken from column 1 of the third line. Any failure to open or parse the file
    ''' returns 0.
    ''' </summary>
    Private Shared Function GetCsvFileInterval(ByVal CsvFile As String) As Integer
        Dim DataInterval As Integer = 0

        Dim sr As StreamReader
        Try
            sr = New StreamReader(New FileStream(CsvFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), ModuleString.GetEncodingThisApp)
        Catch ex As Exception
            Return DataInterval
        End Try
        Try
            ReadLine(sr)
            ReadLine(sr)
            DataInterval = CInt(ReadLine(sr)(1))
        Catch Ex As Exception

        Finally
            sr.Close()
            sr.Dispose()
        End Try
        Return DataInterval
    End Function


    ''' <summary>
    ''' Alarms are kept in date order in the module's list, and an alarm equal to one already in the
    ''' list is not added again. Each line is handled inside its own Try, so one bad line is logged
    ''' and skipped and the rest of the file is still read.
    ''' </summary>
    Private Sub ReadAlarmData(ByVal RecModule As ClassRecModule, ByVal d As DateTime)

        Dim AlarmFileName As String = GetAlarmFileName(DataFolder, RecModule, d, CSV_EXTENSION)
        Dim WaveFolder As String = GetWaveFolder(DataFolder, d)

        If Not File.Exists(AlarmFileName) Then
            Exit Sub
        End If

        Dim sr As StreamReader

        Try
            sr = New StreamReader(AlarmFileName, ModuleString.GetEncodingThisApp)
        Catch Ex As Exception
            ClassLog.OutLog(AlarmFileName & " could not be read.", 900)
            Exit Sub
        End Try

        If RecModule.AlarmList Is Nothing Then
            RecModule.AlarmList = New List(Of ClassAlarmData)
        End If

        Try
            If CInt(ReadLine(sr)(1)) <> 1 Then
                ClassLog.OutLog(AlarmFileName & " format is not supported.", 900)
                Exit Sub
            End If
            Do Until sr.EndOfStream
                Try
                Dim AlarmBuffer As New List(Of String)(ReadLine(sr))
                Dim Date_ As DateTime = CDate(AlarmBuffer(0))
                Dim AlarmItem As New ClassAlarmDataItem
                With AlarmItem
                    ' Only the time of day comes from column 0. The date comes from the file's day
                    ' d.
                    .AlarmDate = New DateTime(d.Year, d.Month, d.Day, Date_.Hour, Date_.Minute, Date_.Second)
                    .ChNo = CInt(AlarmBuffer(1))
                    .Comment = AlarmBuffer(2)
                    .ChComment = AlarmBuffer(3)
                    If (AlarmBuffer(4).ToString <> String.Empty) Then
                        .AnyData = Path.Combine(WaveFolder, AlarmBuffer(4))
                    Else
                        .AnyData = String.Empty
                    End If

                    Dim mNumber As Integer

                    ' A line with fewer than 12 columns uses the first channel for formatting.
                    ' Otherwise the last column holds a 1-based channel number, and a value
                    ' outside the module's range also falls back to the first channel.
                    If AlarmBuffer.Count - 12 < 0 Then
                        mNumber = 0
                    Else
                        mNumber = CInt(AlarmBuffer(AlarmBuffer.Count - 1)) - 1
                        If (mNumber < 0) OrElse (RecModule.MemberList.Count - 1 < mNumber) Then
                            mNumber = 0
                        End If
                    End If

                    .MeasData = FormatMeasValue(AlarmBuffer(5), RecModule.MemberList(mNumber).DgtExpValue, RecModule.MemberList(mNumber).DgtNum)
                    .UpperData = FormatMeasValue(AlarmBuffer(6), RecModule.MemberList(mNumber).DgtExpValue, RecModule.MemberList(mNumber).DgtNum)
                    .LowerData = FormatMeasValue(AlarmBuffer(7), RecModule.MemberList(mNumber).DgtExpValue, RecModule.MemberList(mNumber).DgtNum)
                    .Unit = ToExpString(RecModule.MemberList(mNumber).DgtExpValue) & AlarmBuffer(8)
                    .DgtNum = RecModule.MemberList(mNumber).DgtNum
                    .AlarmInfo = AlarmBuffer(9)
                    .AlarmKind = CInt(AlarmBuffer(10))
                    .MemberID = New List(Of String)
                    ' Every column from 11 to the end becomes a member ID of the form
                    ' ComID-ModuleID-channel, each part padded to two digits. For example, ComID
                    ' 1, ModuleID 2 and value 3 give "01-02-03". With exactly 11 columns no ID is
                    ' added.
                    For i As Integer = 0 To AlarmBuffer.Count - 12
                        .MemberID.Add(String.Format("{0}-{1}-{2}", RecModule.ComID.ToString("00"), RecModule.ModuleID.ToString("00"), CInt(AlarmBuffer(i + 11)).ToString("00")))
                    Next i
                End With
                Dim data As New ClassAlarmData(AlarmItem, -1)
                ' A non-negative index means an equal alarm is already in the list, so the line is
                ' dropped. Otherwise the bitwise complement gives the insertion point that keeps
                ' the list sorted.
                Dim Index As Integer = RecModule.AlarmList.BinarySearch(data)
                If Index < 0 Then
                    RecModule.AlarmList.Insert(-(Index + 1), data)
                End If
                Catch
                    ClassLog.OutLog(AlarmFileName & " has a line that could not be read.", 900)
                End Try
            Loop
        Catch ex As Exception
        Finally
            sr.Close()
            sr.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Builds Folder\Y{year}_{month}\Alarm\A{day}_{ComID}_{ModuleID} with the extension, adding a
    ''' leading dot when the extension lacks one. For example, day 5, ComID 1 and ModuleID 2 give
    ''' "A05_01_02.csv". An empty extension throws when its first character is read.
    ''' </summary>
    Private Shared Function GetAlarmFileName(ByVal Folder As String, ByVal m As ClassRecModule, ByVal d As DateTime, ByVal Extension As String) As String
        If Extension(0) <> "."c Then
            Extension = "." & Extension
        End If
        Return Path.Combine(Folder, String.Format("Y{0}_{1}\Alarm\A{2}_{3}_{4}" & Extension, _
                                    d.Year.ToString("0000"), d.Month.ToString("00"), d.Day.ToString("00"), m.ComID.ToString("00"), m.ModuleID.ToString("00")))
    End Function

    ''' <summary>
    ''' Monthly folder that holds the wave files. A non-empty column 4 of an alarm line is joined to
    ''' this path.
    ''' </summary>
    Private Shared Function GetWaveFolder(ByVal Folder As String, ByVal d As DateTime) As String
        Return Path.Combine(Folder, String.Format("Y{0}_{1}\Wave", d.Year.ToString("0000"), d.Month.ToString("00")))
    End Function

    Public Overrides Function GetAlarmList(ByVal MemberList As System.Collections.Generic.List(Of ClassRecMember)) As System.Collections.Generic.List(Of ClassAlarmData)
        Return ModuleDataReader2300.GetAlarmList(MemberList)
    End Function


    ''' <summary>
    ''' Adds back the extension that the constructor removed from the index file name.
    ''' </summary>
    Public Overrides ReadOnly Property ReadFileFullName() As String
        Get
            Return DataFolder & ".hrp"
        End Get
    End Property

    Public Overrides ReadOnly Property OldestDate() As System.DateTime
        Get
            Return ModuleDataReader2300.OldestDate(ModuleList)
        End Get
    End Property

    Public Overrides ReadOnly Property NewestDate() As System.DateTime
        Get
            Return ModuleDataReader2300.NewestDate(ModuleList)
        End Get
    End Property

    Public Overrides Function GetSmallestOldDate(ByVal Member As List(Of ClassRecMember)) As System.DateTime
        Return ModuleDataReader2300.GetSmallestOldDate(Member)
    End Function

    Public Overrides Function GetBiggestNewDate(ByVal Member As List(Of ClassRecMember)) As System.DateTime
        Return ModuleDataReader2300.GetNewDate(Member, True)
    End Function

    Public Overrides Function GetSmallestNewDate(ByVal Member As List(Of ClassRecMember)) As System.DateTime
        Return ModuleDataReader2300.GetNewDate(Member, False)
    End Function

    ''' <summary>
    ''' Probes for the daily files again so that OldestDate, NewestDate and the ReadMemberInfo
    ''' search see files added since CreateMember ran.
    ''' </summary>
    Public Overrides Sub RefreshDateInfo()
        ModuleDataReader2300.SetExistFileDate(DataFolder, ModuleList, AddressOf GetRecFileName)
    End Sub

    Public Function CreateMovingAverageMember(ByVal Source As ClassRecMember, ByVal AveMinute As Integer, ByVal DateList As List(Of Date)) As ClassRecMember Implements IMovingAverage.CreateMovingAverageMember
        Return ModuleDataReader2300.CreateMobingAverageMemberCommon(Me, ModuleList, Source, AveMinute, DateList)
    End Function


    ''' <summary>
    ''' Column positions, 0 to 5, of the fields in each module line of the index file.
    ''' </summary>
    Private Enum CSVData
        comID
        ModuleID
        ModuleType
        RecMemberCount
        Comment
        RecStartDate
    End Enum

End Class
