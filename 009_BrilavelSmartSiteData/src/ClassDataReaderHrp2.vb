' Reads and writes a recording project made of a comma-separated project file, a folder of
' per-module binary setting files and one binary data file per module per day, and derives
' calculated channels from it. CreateMember loads the module list from the project file, builds
' one ClassRecMember per channel and fills channel details from each setting file; ReadData then
' pulls day files into each member's MeasData. SaveAsHrp2 goes the other way, grouping members
' into modules and writing the project, setting and day files. The Create…Member functions store a
' calculation setting in an instance field, run it over one or two source members day by day and
' append the result as a new module. ModuleList stays sorted because later inserts and searches
' use BinarySearch.
Imports Brilavel.SmartSite.Lib

Public Class ClassDataReaderHrp2
    Inherits ClassDataReader

    ''' <summary>
    ''' Module record that also carries the record ID column of the project file, so it can be
    ''' written back unchanged.
    ''' </summary>
    Private Class ClassRecModule2
        Inherits ClassRecModule

        ''' <summary>
        ''' Marked obsolete with the error flag set, so any code that uses this field fails to
        ''' compile.
        ''' </summary>
        <Obsolete("使用不可", True)> Public FileMemberInfoDate As DateTime
        ''' <summary>
        ''' Written to the project file as its own column; SaveAsHrp2 copies it from a source module
        ''' of this type and uses 1 otherwise.
        ''' </summary>
        Public RecordID As Integer

    End Class

    ''' <summary>
    ''' Zero-based column positions of one module line in the project file, used to index the array
    ''' that ReadFields returns.
    ''' </summary>
    Private Enum CSVData
        comID
        ModuleID
        ModuleType
        RecMemberCount
        Comment
        RecID
        RecStartDate
    End Enum

    ''' <summary>
    ''' Project file path without its extension; setting and day files live below this folder, and
    ''' ReadFileFullName adds ".hrp2" back on. It stays empty when the constructor gets no name or
    ''' the path calls throw.
    ''' </summary>
    Private DataFolder As String = String.Empty
    ''' <summary>
    ''' Modules of the open project, kept in sorted order so BinarySearch in CreateNewMember finds
    ''' the right insertion point.
    ''' </summary>
    Private ModuleList As New List(Of ClassRecModule)

    Friend Sub New(ByVal aFileName As String)
        If Not aFileName Is Nothing AndAlso aFileName <> String.Empty Then
            Try
                ' For a project file named X.hrp2 the data folder is X next to it; any exception
                ' from the path functions is swallowed and DataFolder stays empty.
                DataFolder = IO.Path.Combine(IO.Path.GetDirectoryName(aFileName), IO.Path.GetFileNameWithoutExtension(aFileName))
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Zero point of the 32-bit second counts stored in setting and day files.
    ''' </summary>
    Private Const BaseDate As DateTime = #1/1/2000#

    ''' <summary>
    ''' Whole seconds since BaseDate, with the fraction of a second dropped by the integer division;
    ''' one day after the base gives 86400. Dates before the base give negative values, and CInt
    ''' throws OverflowException once the count no longer fits in an Integer.
    ''' </summary>
    Private Shared Function ToIntegerTime(ByVal d As DateTime) As Integer
        Return CInt((d - BaseDate).Ticks \ TimeSpan.TicksPerSecond)
    End Function

    ''' <summary>
    ''' Inverse of ToIntegerTime: 86400 maps back to midnight one day after BaseDate.
    ''' </summary>
    Private Shared Function ToDate(ByVal t As Integer) As DateTime
        Return BaseDate.AddSeconds(t)
    End Function

    ''' <summary>
    ''' Setting file path: folder\SET\Module\ then the 9-digit com ID, an underscore and the 3-digit
    ''' module ID, with the .ini extension; for com ID 5 and module 1 the name is 000000005_001.ini.
    ''' </summary>
    Private Shared Function GetIniFileName(ByVal RecFolder As String, ByVal RecModule As ClassRecModule) As String
        Dim dFile As String = IO.Path.Combine(RecFolder, "SET\Module\" _
            & FormatComID(RecModule.ComID) & "_" _
            & RecModule.ModuleID.ToString("000") & ".ini")
        Return dFile
    End Function

    ''' <summary>
    ''' Same path rule as the overload above, built from raw IDs so UpdateCHComment can work without
    ''' a module object.
    ''' </summary>
    Private Shared Function GetIniFileName(ByVal RecFolder As String, ByVal ComID As Integer, ByVal ModuleID As Integer) As String
        Dim dFile As String = IO.Path.Combine(RecFolder, "SET\Module\" _
            & FormatComID(ComID) & "_" _
            & ModuleID.ToString("000") & ".ini")
        Return dFile
    End Function

    ''' <summary>
    ''' Day file path: a Y folder with the four-digit year, an underscore and the two-digit month,
    ''' then a D file with the two-digit day, the 9-digit com ID and the 3-digit module ID. This
    ''' signature matches the delegate handed to ModuleDataReader2300.SetExistFileDate.
    ''' </summary>
    Private Shared Function GetRecFileName(ByVal RecFolder As String, ByVal RecModule As ClassRecModule, _
                                           ByVal FileDate As DateTime) As String

        Dim dFile As String = IO.Path.Combine(RecFolder, "Y" & FileDate.Year.ToString("0000") _
            & "_" & FileDate.Month.ToString("00") & "\D" _
            & FileDate.Day.ToString("00") & "_" _
            & FormatComID(RecModule.ComID) & "_" _
            & RecModule.ModuleID.ToString("000") & ".bin")

        Return dFile
    End Function

    ''' <summary>
    ''' Pads to at least nine digits; calculated modules, whose IDs are offset by ID_OFFSET, come
    ''' out as ten digits because the pattern only sets a minimum width.
    ''' </summary>
    Private Shared Function FormatComID(ByVal ComID As Integer) As String
        Return ComID.ToString("000000000")
    End Function

    ''' <summary>
    ''' Loads the project: reads the module lines, sorts them, passes the folder and GetRecFileName
    ''' to ModuleDataReader2300.SetExistFileDate, then builds the members and reads each module's
    ''' setting file. Returns the total channel count, or 0 when the project file could not be read.
    ''' </summary>
    Public Overrides Function CreateMember() As Integer
        Dim MemberCount As Integer = 0
        ModuleList = CreateModule(DataFolder & ".hrp2")
        ' Sorting here sets up the ordering that later BinarySearch calls on ModuleList depend on.
        ModuleList.Sort()

        Dim SpeedTest As New ClassSpeedTest("Search Folder. " & DataFolder)

        ModuleDataReader2300.SetExistFileDate(DataFolder, ModuleList, AddressOf GetRecFileName)
        SpeedTest.Close(False, False)

        For Each RecModule As ClassRecModule In ModuleList
            MemberCount += RecModule.RecMemberCount
            RecModule.MemberList = New List(Of ClassRecMember)

            ' Channel numbers are 1-based and run up to the count given in the project file;
            ' ReadMemberInfo may later replace them with the numbers stored in the setting file.
            For i As Integer = 1 To RecModule.RecMemberCount
                RecModule.MemberList.Add(New ClassRecMember(Me, RecModule, RecModule.ComID, RecModule.ModuleID, i))
            Next

            ' Fills unit, comment, digits and attribute for these members; a missing or mismatched
            ' setting file leaves them with defaults.
            ReadMemberInfo(DataFolder, RecModule)
        Next

        Return MemberCount
    End Function

    ''' <summary>
    ''' Parses the project file. The first line must have exactly three fields, the third being the
    ''' module count; then that many module lines are read in CSVData column order. Any parse
    ''' failure, a missing file or fewer lines than announced makes ReadFields return Nothing or
    ''' throw, and the whole list comes back empty.
    ''' </summary>
    Private Shared Function CreateModule(ByVal FileName As String) As List(Of ClassRecModule)
        Dim ModuleList As New List(Of ClassRecModule)

        Dim tp As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        Try
            tp = New Microsoft.VisualBasic.FileIO.TextFieldParser(FileName, ModuleString.GetEncodingThisApp)
            tp.TextFieldType = FileIO.FieldType.Delimited
            tp.SetDelimiters(",")

            Dim Data() As String

            ' On an empty file ReadFields returns Nothing, the next line throws, and the Catch
            ' returns an empty list.
            Data = tp.ReadFields()

            If Data.GetUpperBound(0) <> 2 Then
                Return ModuleList
            End If

            ' The version field is parsed, so a non-numeric value still fails the load, but it is
            ' not otherwise used.
            Dim Version As Integer = CInt(Data(1))
            Dim ModuleNum As Integer = CInt(Data(2))

            For i As Integer = 1 To ModuleNum
                Data = tp.ReadFields()

                Dim RecModule As New ClassRecModule2

                With RecModule
                    .ComID = CInt(Data(CSVData.comID))
                    .ModuleID = CInt(Data(CSVData.ModuleID))
                    .ModuleType = CInt(Data(CSVData.ModuleType))
                    .RecMemberCount = CInt(Data(CSVData.RecMemberCount))
                    ' Comments are written in double quotes by WriteHrp2File; the parser may
                    ' already have removed them, and trimming any remaining quote characters
                    ' covers both cases.
                    .Comment = Data(CSVData.Comment).Trim(""""c)
                    .RecordID = CInt(Data(CSVData.RecID))
                    .RecStartDate = ModuleDataReader2300.ParseRecStartDate(Data(CSVData.RecStartDate))
                End With

                ' Modules with no channels are dropped, so every module in the result has at least
                ' one member.
                If RecModule.RecMemberCount > 0 Then ModuleList.Add(RecModule)
            Next

        Catch ex As Exception
            ' An exception drops modules parsed earlier too, so a single bad line empties the
            ' whole result.
            ModuleList.Clear()

        Finally
            If Not tp Is Nothing Then
                tp.Close()
                tp.Dispose()
            End If

        End Try

        Return ModuleList
    End Function

    ''' <summary>
    ''' Rereads setting files for the modules that own the given members. Each pass takes the first
    ''' remaining member's module, reads it once, then removes all of that module's members, so a
    ''' module shared by many requested members is read only once.
    ''' </summary>
    Protected Overrides Sub ReadMemberInfo_(ByVal MemberList As System.Collections.Generic.List(Of ClassRecMember))
        Dim TempList As New List(Of ClassRecMember)(MemberList)

        Do While TempList.Count > 0
            Dim RecModule As ClassRecModule = CType(TempList(0).Parent, ClassRecModule)

            ReadMemberInfo(DataFolder, RecModule)

            For i As Integer = 0 To RecModule.MemberList.Count - 1
                TempList.Remove(RecModule.MemberList(i))
            Next
        Loop

    End Sub

    ''' <summary>
    ''' Updates a module's members from its setting file. The file's last write time is stored on
    ''' the module and compared first, so repeat calls are cheap until the file changes; the stamp
    ''' is saved before parsing, so a file that fails to parse is not tried again until it is
    ''' rewritten.
    ''' </summary>
    Private Shared Sub ReadMemberInfo(ByVal Folder As String, ByVal RecModule As ClassRecModule)
        Dim IniFileName As String = GetIniFileName(Folder, RecModule)

        If Not IO.File.Exists(IniFileName) Then Return

        Dim fi As New IO.FileInfo(IniFileName)
        Dim IniFileWriteTime = fi.LastWriteTime

        If RecModule.DispSettingFileWriteTime = IniFileWriteTime Then Return

        RecModule.DispSettingFileWriteTime = IniFileWriteTime

        Dim bf As IO.BinaryReader = Nothing

        Try
            bf = New IO.BinaryReader(New IO.FileStream(IniFileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read))

            ' The channel count sits just before the first channel block at offset &H4E (78): the
            ' header that WriteSettingFile writes is 2+12+12+42+4+4 bytes, followed by this 2-byte
            ' count.
            bf.BaseStream.Position = &H4E - 2 'チャネル数

            ' If the file lists a different number of channels than the project file, no member is
            ' touched, because the blocks could not be matched one to one.
            If bf.ReadInt16 <> RecModule.RecMemberCount Then Return

            For Each RecMember As ClassRecMember In RecModule.MemberList

                ' Each 88-byte channel block is read in order and paired with the member at the
                ' same position in MemberList; the stored channel number replaces the member's
                ' lower ID.
                Dim ID_Lower As Integer = bf.ReadInt16
                RecMember.SetIDLower(ID_Lower)

                bf.ReadInt16() 'MemberAttribute

                bf.ReadInt16() 'IntervalSettingType

                bf.ReadInt16() 'fDispZero

                Dim DgtNum As Integer = bf.ReadInt16

                Dim DgtExpValue As Integer = bf.ReadInt16

                ' Unit field of 22 bytes, followed by two Singles and one Short that are read only
                ' to move past them.
                Dim Unit As String = ReadStringN(bf, 22)

                bf.ReadSingle() 'UnitA

                bf.ReadSingle() 'UnitB

                bf.ReadInt16() 'fexp

                ' The attribute code sits 46 bytes into the block and is followed by a 42-byte
                ' comment, matching the offsets UpdateCHComment writes to.
                Dim Attribute = ReadAttr(bf)

                Dim Comment As String = ReadStringN(bf, 42)

                Dim ID_Member As Integer = 0

                ' For original, not calculated, members whose module type passes the
                ' ClassRecMember type check, channels 1–4 get member ID 1 and higher channels get
                ' 2; every other case keeps 0.
                If Not IsCalculatedMember(RecMember) AndAlso ClassRecMember.IsModuleTypeLR5000(RecModule.ModuleType) Then
                    'LR5000の場合
                    ID_Member = CInt(IIf(RecMember.ID_Lower <= 4, 1, 2))
                End If

                ' Interval is passed as 0 here; ReadData sets the real interval later from each
                ' day file header.
                RecMember.SetMemberInfo(0, RecModule.Comment, Comment, Unit, DgtNum, DgtExpValue, Attribute, RecModule.ModuleType, ID_Member, RecModule.RecStartDate)
            Next


        Catch ex As Exception
            Exit Sub
        Finally
            If Not bf Is Nothing Then bf.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Reads a fixed-width field and decodes only the bytes before the first zero byte, then trims
    ''' trailing spaces. When no zero byte is found the loop ends with Count equal to Length, so the
    ''' whole field is decoded.
    ''' </summary>
    Private Shared Function ReadStringN(ByVal br As IO.BinaryReader, ByVal Length As Integer) As String
        Dim [sbyte]() As Byte = br.ReadBytes(Length)

        Dim Count As Integer

        For Count = 0 To [sbyte].GetUpperBound(0)
            If [sbyte](Count) = 0 Then Exit For
        Next

        Return RTrim(ModuleString.GetEncodingThisApp.GetString([sbyte], 0, Count))
    End Function

    ''' <summary>
    ''' Maps stored attribute codes 1–5 to Max, Min, Ave, Integ and Logic; 0 or any unknown code
    ''' becomes Inst, which is also what WriteAttr writes as 0.
    ''' </summary>
    Private Shared Function ReadAttr(ByVal br As IO.BinaryReader) As ModuleLib.RecMemberAttribute
        Select Case br.ReadInt16
            Case &H1S
                Return ModuleLib.RecMemberAttribute.Max
            Case &H2S
                Return ModuleLib.RecMemberAttribute.Min
            Case &H3S
                Return ModuleLib.RecMemberAttribute.Ave
            Case &H4S
                Return ModuleLib.RecMemberAttribute.Integ
            Case &H5S
                Return ModuleLib.RecMemberAttribute.Logic
            Case Else
                Return ModuleLib.RecMemberAttribute.Inst
        End Select
    End Function

    ''' <summary>
    ''' Flattens all modules' member lists in ModuleList order; the list is new, but its members are
    ''' the same objects.
    ''' </summary>
    Public Overrides Function GetAllMember() As List(Of ClassRecMember)
        Dim MemberList As New List(Of ClassRecMember)
        For Each Module1 As ClassRecModule In ModuleList
            MemberList.AddRange(Module1.MemberList)
        Next
        Return MemberList
    End Function

    ''' <summary>
    ''' Clearing ReadDateList as well as the values makes the next ReadData read each day file again
    ''' instead of skipping days it has already loaded.
    ''' </summary>
    Public Overrides Sub ClearData()
        For Each rm As ClassRecModule In ModuleList
            rm.ReadDateList.Clear()
            For Each rc As ClassRecMember In rm.MemberList
                rc.ClearMeasData()
            Next
            rm.AlarmList = Nothing 'DB用'
        Next
    End Sub

    ''' <summary>
    ''' Single-day read that returns early when the member's module already has that day loaded;
    ''' time of day is dropped, so any time within the day refers to the same file.
    ''' </summary>
    Public Overrides Sub ReadData(ByVal Member As ClassRecMember, ByVal ReadDate As Date)
        ReadDate = New DateTime(ReadDate.Year, ReadDate.Month, ReadDate.Day)

        Dim idxDate = CType(Member.Parent, ClassRecModule).ReadDateList.BinarySearch(ReadDate)
        If idxDate >= 0 Then
            Return
        End If

        Dim MemberList As New List(Of ClassRecMember)
        MemberList.Add(Member)

        ReadData(MemberList, ReadDate, ReadDate)
    End Sub


    ''' <summary>
    ''' Wraps one member in a list for the range overload; unlike the single-day overload it does
    ''' not check ReadDateList itself, since the range overload skips days already read.
    ''' </summary>
    Public Overrides Sub ReadData(ByVal Member As ClassRecMember, ByVal StartDate As Date, ByVal StopDate As Date)
        Dim MemberList As New List(Of ClassRecMember)
        MemberList.Add(Member)

        ReadData(MemberList, StartDate, StopDate)
    End Sub

    ''' <summary>
    ''' Loads day files for the given members between two dates, both inclusive. Null entries are
    ''' ignored, MeasData is created where missing, dates are swapped if reversed and cut to
    ''' midnight, and each module is processed once even when several of its members are requested.
    ''' Reading one day file fills every member of that module, not just the requested ones.
    ''' </summary>
    Public Overrides Sub ReadData(ByVal arg_MemberList As System.Collections.Generic.List(Of ClassRecMember), ByVal StartDate As Date, ByVal StopDate As Date)
        ' Cleared on every call, so it reports only whether this call hit MaxReadCount.
        LastReadError = False ''エラーフラグのクリア'
        If arg_MemberList Is Nothing Then Exit Sub

        Dim MemberList As New List(Of ClassRecMember)
        For Each Member In arg_MemberList
            If Not Member Is Nothing Then
                MemberList.Add(Member)
                If Member.MeasData Is Nothing Then Member.CreateMeasData()
            End If
        Next

        ' Reversed arguments are swapped so the day loop below always runs forward.
        If StartDate > StopDate Then
            Dim TempDate As DateTime = StartDate
            StartDate = StopDate
            StopDate = TempDate
        End If

        StartDate = New DateTime(StartDate.Year, StartDate.Month, StartDate.Day)
        StopDate = New DateTime(StopDate.Year, StopDate.Month, StopDate.Day)

        ' Inclusive day count: start on day 1 and stop on day 3 give 3.
        Dim Days As Integer = CInt((StopDate - StartDate).Ticks \ TimeSpan.TicksPerDay) + 1
        Dim FileCount As Integer = MemberList.Count * Days

        Dim SpeedTest As New ClassSpeedTest("Read File. ")

        ' Work list of members still to process; each pass removes every member of the module it
        ' handled.
        Dim Temp_MemberList As New List(Of ClassRecMember)(MemberList)

        Do While Temp_MemberList.Count > 0
            'comID&モジュールIDが同じメンバーを使ってる'

            Dim RecModule As ClassRecModule = CType(Temp_MemberList(0).Parent, ClassRecModule)

            ' Setting file details are brought up to date before values are attached to the
            ' members.
            ReadMemberInfo(DataFolder, RecModule)

            Dim FileDate As DateTime = StartDate

            Do While FileDate <= StopDate

                Dim Full As Boolean = False

                ' ReadDateList is kept sorted: when a day is missing, Not turns the negative
                ' BinarySearch result into the insertion index. For a list holding days 1 and 3,
                ' searching day 2 gives -2 and Not -2 is 1.
                Dim idxDate As Integer = RecModule.ReadDateList.BinarySearch(FileDate)
                If idxDate >= 0 Then
                Else
                    ' The day is marked as read before the file is opened, so a missing or
                    ' unreadable file is not tried again until ClearData.
                    RecModule.ReadDateList.Insert(Not idxDate, FileDate)

                    ' Progress is counted per requested member and day: with 2 members over 3
                    ' days, FileCount is 6; on the first member's first day ProgCount is 1*3+3 =
                    ' 6, so the event reports 1 of 6.
                    Dim ProgCount As Integer = (Temp_MemberList.Count - 1) * Days
                    ProgCount += CInt((StopDate - FileDate).Ticks \ TimeSpan.TicksPerDay) + 1

                    RaiseEvent_EventReading(FileCount - ProgCount + 1, FileCount)

                    Dim RecFileName As String = GetRecFileName(DataFolder, RecModule, FileDate)

                    ' A missing day file is not an error; that day simply adds no values.
                    If IO.File.Exists(RecFileName) Then
                        Dim rec_reader As IO.BinaryReader = Nothing

                        Try
                            rec_reader = _
                                New IO.BinaryReader(New IO.FileStream(RecFileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read))

                            Dim vData As Integer
                            Dim vInterval As Integer
                            Dim vCount As Integer

                            ' Day file header as written by Write1DayRecFile: two Shorts, start
                            ' time, stop time, interval, value count and two more Shorts, 24 bytes
                            ' in all. Only the start time and interval are used, and reading
                            ' always begins at byte 24.
                            rec_reader.BaseStream.Position = 4

                            vData = rec_reader.ReadInt32
                            rec_reader.ReadInt32()
                            vInterval = rec_reader.ReadInt32        'データ間隔'
                            vCount = rec_reader.ReadInt32           'データ数'
                            rec_reader.ReadInt16()                  'チャネル数'
                            rec_reader.ReadInt16()                  '測定方式(1:OVER SMPL)'


                            ' Timestamps are not stored per value; they start at the header start
                            ' time and advance by the interval for each row of values.
                            Dim MeasDate As Date = ToDate(vData)
                            Dim IntervalTicks = vInterval * TimeSpan.TicksPerSecond

                            Dim StreamLength As Long = rec_reader.BaseStream.Length
                            Do While True
                                ' Rows hold one Single per member in MemberList order, so the
                                ' module's member count fixes the row width rather than the
                                ' channel field in the header. The end check runs before every
                                ' value, so a file that ends partway through a row stops cleanly.
                                For Each Member As ClassRecMember In RecModule.MemberList
                                    'ファイルサイズによるファイルの終りチェック'
                                    If rec_reader.BaseStream.Position = StreamLength Then
                                        GoTo NextFile
                                    End If


                                    ' NaN marks a gap and is skipped, so the member just has no
                                    ' point at that timestamp.
                                    Dim MeasValue As Single = rec_reader.ReadSingle

                                    If Not Single.IsNaN(MeasValue) AndAlso Not Member.MeasData Is Nothing Then
                                        Member.MeasData.Add(New ClassPlotData(MeasValue, MeasDate))
                                        ' Once any member holds more than MaxReadCount points, the
                                        ' rest of this file is still read, but later days for this
                                        ' module are skipped and LastReadError reports the cutoff.
                                        If Member.MeasData.DataCount > MaxReadCount Then
                                            Full = True
                                            LastReadError = True
                                        End If
                                    End If

                                Next

                                MeasDate = MeasDate.AddTicks(IntervalTicks)
                            Loop


' Reached only at end of file; if reading throws, the members' Interval is not updated from this
' file.
NextFile:
                            For Each Member As ClassRecMember In RecModule.MemberList
                                Member.Interval = vInterval
                            Next

                        Catch ex As Exception
                        Finally
                            If Not rec_reader Is Nothing Then rec_reader.Close()

                        End Try
                    End If
                End If

                FileDate = FileDate.AddDays(1)

                ' Stops only this module's day loop; the outer loop moves on to the next module.
                If Full Then Exit Do
            Loop

            ' Uses RecMemberCount as the member count, which CreateMember makes equal to
            ' MemberList.Count.
            For i As Integer = 0 To RecModule.RecMemberCount - 1
                Temp_MemberList.Remove(RecModule.MemberList(i))
            Next
        Loop

        SpeedTest.Close(False, False)
    End Sub

    ''' <summary>
    ''' The project file path, rebuilt from the data folder the constructor derived.
    ''' </summary>
    Public Overrides ReadOnly Property ReadFileFullName() As String
        Get
            Return DataFolder & ".hrp2"
        End Get
    End Property

    ''' <summary>
    ''' Date range questions are answered by ModuleDataReader2300 from the module list or the given
    ''' members.
    ''' </summary>
    Public Overrides ReadOnly Property OldestDate() As Date
        Get
            Return ModuleDataReader2300.OldestDate(ModuleList)
        End Get
    End Property

    Public Overrides ReadOnly Property NewestDate() As Date
        Get
            Return ModuleDataReader2300.NewestDate(ModuleList)
        End Get
    End Property

    Public Overrides Function GetSmallestOldDate(ByVal Member As List(Of ClassRecMember)) As Date
        Return ModuleDataReader2300.GetSmallestOldDate(Member)
    End Function

    Public Overrides Function GetBiggestNewDate(ByVal Member As List(Of ClassRecMember)) As Date
        Return ModuleDataReader2300.GetNewDate(Member, True)
    End Function

    Public Overrides Function GetSmallestNewDate(ByVal Member As List(Of ClassRecMember)) As Date
        Return ModuleDataReader2300.GetNewDate(Member, False)
    End Function

    ''' <summary>
    ''' Repeats the folder scan done in CreateMember so date information reflects day files added or
    ''' removed since then.
    ''' </summary>
    Public Overrides Sub RefreshDateInfo()
        ModuleDataReader2300.SetExistFileDate(DataFolder, ModuleList, AddressOf GetRecFileName)
    End Sub

#Region "Write hrp2File"

    ''' <summary>
    ''' Exports members, which may come from another reader, as a new project: members are grouped
    ''' into modules by com ID and module ID, each module's date range is cut to both the requested
    ''' range and the source reader's range, and then the project file, setting files and day files
    ''' are written. Returns False for an empty list or when any write fails.
    ''' </summary>
    Public Shared Function SaveAsHrp2(ByVal Hrp2FileName As String, ByVal WriteMembers As List(Of ClassRecMember), ByVal StartDate As Date, ByVal StopDate As Date) As Boolean
        If WriteMembers.Count = 0 Then Return False

        Dim ModuleList As New List(Of ClassRecModule)

        For Each RecMember As ClassRecMember In WriteMembers
            Dim RecModule As New ClassRecModule2

            RecModule.ComID = RecMember.ID_Upper
            RecModule.ModuleID = RecMember.ID_Middle

            ' The lookup probe is a fresh module holding only the two IDs; when it is not found it
            ' becomes the new entry, so the list stays sorted for the next search.
            Dim ModuleIndex As Integer = ModuleList.BinarySearch(RecModule)
            If ModuleIndex < 0 Then
                'ModuleListに追加'
                ModuleList.Insert(Not ModuleIndex, RecModule)

                With CType(RecModule, ClassDataReaderHrp2.ClassRecModule2)
                    .MemberList = New List(Of ClassRecMember)
                    .ModuleType = RecMember.ModuleType
                    .Comment = RecMember.ModelComment

                    ' The record ID is kept only when the source member's parent is exactly a
                    ' module of this reader's type; members from other readers get 1.
                    If Not RecMember.Parent Is Nothing AndAlso RecMember.Parent.GetType Is GetType(ClassRecModule2) Then
                        .RecordID = CType(RecMember.Parent, ClassRecModule2).RecordID
                    Else
                        'Module2300と一緒に書き込んだ場合'
                        .RecordID = 1
                    End If

                    ' The file range is the overlap of the requested and available ranges: with
                    ' data from day 3 to day 10 and a request for day 1 to day 5, the module
                    ' covers day 3 to day 5.
                    Dim OldestDate As DateTime = _
                        RecMember.GetReader.OldestDate
                    If StartDate < OldestDate Then
                        .FileOldestDate = OldestDate
                    Else
                        .FileOldestDate = StartDate
                    End If

                    Dim NewestDate As DateTime = _
                        RecMember.GetReader.NewestDate

                    If NewestDate < StopDate Then
                        .FileNewestDate = NewestDate
                    Else
                        .FileNewestDate = StopDate
                    End If

                    ' The recording start written to the project file is the first exported day,
                    ' not the source's original start.
                    .RecStartDate = .FileOldestDate

                End With
            Else
                RecModule = CType(ModuleList(ModuleIndex), ClassRecModule2)
            End If

            ' Members are kept sorted within the module, and the count grows with each one, so
            ' RecMemberCount equals MemberList.Count when writing.
            Dim MemberIndex As Integer = RecModule.MemberList.BinarySearch(RecMember)
            If MemberIndex < 0 Then
                RecModule.MemberList.Insert(Not MemberIndex, RecMember)
                RecModule.RecMemberCount += 1
            Else
                'WriteMembersにいるメンバーなのだから'
                'そういうことはないはず'
                '同じcomID,モジュールIDでも処理されるメンバーは１つしかないはず'
            End If
        Next

        ' The project file comes first; if it fails, no setting or day file is written.
        If Not WriteHrp2File(Hrp2FileName, ModuleList) Then Return False

        Dim OK As Boolean = True

        Dim RecFolder As String = IO.Path.Combine(IO.Path.GetDirectoryName(Hrp2FileName), IO.Path.GetFileNameWithoutExtension(Hrp2FileName))

        ' VB's And evaluates both sides, so every module's files are still attempted after an
        ' earlier failure, while OK remembers that one occurred.
        For Each RecModule As ClassRecModule2 In ModuleList
            OK = OK And WriteSettingFile(RecFolder, RecModule)
            OK = OK And WriteRecFile(RecFolder, RecModule)
        Next
        Return OK
    End Function

    ''' <summary>
    ''' Writes the project file. If one already exists, its modules are read back and merged with
    ''' the new ones, so calculated modules appended later keep the earlier entries. A backup copy
    ''' goes into the data folder under the same file name. Returns False only when the folder
    ''' cannot be created or the file write throws.
    ''' </summary>
    Private Shared Function WriteHrp2File(ByVal Hrp2FileName As String, ByVal ModuleList As List(Of ClassRecModule)) As Boolean
        Try
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Hrp2FileName))

        Catch ex As Exception
            Return False
        End Try

        Dim bak_fn As String

        Dim cp_flag As Boolean = False
        Dim HD_RecList As List(Of ClassRecModule) = Nothing

        '計算メンバーの追加'
        If IO.File.Exists(Hrp2FileName) Then
            'Hrp2読み込み'

            HD_RecList = CreateModule(Hrp2FileName)

            Try
                ' The backup path is the project path, lower-cased, with ".hrp2" removed, used as
                ' a folder, plus the original file name; a failed copy is ignored.
                bak_fn = IO.Path.Combine(Hrp2FileName.ToLower.Replace(".hrp2", ""), IO.Path.GetFileName(Hrp2FileName))

                IO.File.Copy(Hrp2FileName, bak_fn, True)
                cp_flag = True
            Catch ex As Exception

            End Try
        End If

        ' A failed read of the existing file gives an empty list, and then only the new modules
        ' are written.
        If HD_RecList Is Nothing Then HD_RecList = New List(Of ClassRecModule)

        HD_RecList.AddRange(ModuleList)

        ' Sorting merges new modules into the existing order; a module given twice is written
        ' twice.
        HD_RecList.Sort()

        Dim bw As IO.StreamWriter = Nothing

        Try
            bw = New IO.StreamWriter(Hrp2FileName, False, ModuleString.GetEncodingThisApp)

            ' First line: a fixed identifier text, version 1 and the module count, which is the
            ' three-field shape CreateModule checks for.
            bw.WriteLine("BRILAVEL Record Project File2,1," & HD_RecList.Count.ToString)

            For Each r As ClassRecModule2 In HD_RecList
                With r
                    ' Seven columns in CSVData order. Comments are quoted with inner quotes
                    ' doubled, and the start time is written as year-month-day
                    ' hours:minutes:seconds.
                    Dim data() As String = _
                        {FormatComID(.ComID), _
                         .ModuleID.ToString, _
                         .ModuleType.ToString, _
                         .RecMemberCount.ToString, _
                         """" & Convert.ToString(.Comment).Replace("""", """""") & """", _
                         .RecordID.ToString, _
                      .RecStartDate.Year.ToString("0000") + "-" + _
                      .RecStartDate.Month.ToString("00") + "-" + _
                      .RecStartDate.Day.ToString("00") + " " + _
                      .RecStartDate.ToString("HH:mm:ss")}
                    Dim Line As String = Join(data, ",")
                    ' Carriage returns and line feeds are removed so a comment containing them
                    ' cannot split a module line.
                    Line = Line.Replace(vbCr, "")
                    bw.WriteLine(Line.Replace(vbLf, ""))
                End With
            Next

        Catch ex As Exception
            Return False
        Finally
            If Not bw Is Nothing Then
                bw.Close()
                bw.Dispose()
            End If
        End Try

        ' When no backup was taken before the rewrite, as for a new file or a failed copy, the
        ' freshly written file is copied instead, so a backup exists after the first save.
        If Not cp_flag Then
            '(計算チャネルなどを追加して保存したことが）一度もないのであれば'

            Try
                bak_fn = IO.Path.Combine(Hrp2FileName.ToLower.Replace(".hrp2", ""), IO.Path.GetFileName(Hrp2FileName))

                IO.File.Copy(Hrp2FileName, bak_fn, True)
            Catch ex As Exception

            End Try
        End If

        Return True
    End Function

    ''' <summary>
    ''' Writes a module's setting file in the layout ReadMemberInfo and UpdateCHComment read: a
    ''' 78-byte header ending in the channel count, then one 88-byte block per member. Type and
    ''' serial come from the first member, so the module needs at least one. The file is overwritten
    ''' each time.
    ''' </summary>
    Private Shared Function WriteSettingFile(ByVal RecFolder As String, ByVal RecModule As ClassRecModule2) As Boolean
        Dim IniFileName As String = GetIniFileName(RecFolder, RecModule)

        Try
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IniFileName))

        Catch ex As Exception
            Return False
        End Try

        Dim bf As IO.BinaryWriter = Nothing

        Try
            bf = New IO.BinaryWriter(New IO.FileStream(IniFileName, IO.FileMode.Create))

            ' Header: Short &H64, 12-byte type string, 12-byte serial, 42-byte comment, oldest and
            ' newest times as second counts, then the channel count, which ends at offset 78.
            bf.Write(CShort(&H64S))
            WriteStringN(bf, RecModule.MemberList(0).ModuleTypeString, &HCS)
            WriteStringN(bf, RecModule.MemberList(0).SerialNo, &HCS)
            WriteStringN(bf, RecModule.Comment, &H2AS)
            bf.Write(ToIntegerTime(RecModule.FileOldestDate))
            bf.Write(ToIntegerTime(RecModule.FileNewestDate))
            bf.Write(CUShort(RecModule.RecMemberCount))

            ' Each block: channel number and five Shorts (12 bytes), a 22-byte unit (34), two
            ' Singles (42), one Short (44), the attribute code (46) and a 42-byte comment (88).
            For Each member As ClassRecMember In RecModule.MemberList
                bf.Write(CUShort(member.ID_Lower))  'チャネル番号'
                bf.Write(CShort(4))                 'MemberAttribute'
                bf.Write(CShort(1))
                bf.Write(CShort(-1))                'fDispZero?'
                bf.Write(CShort(member.DgtNum))     '桁数?'
                bf.Write(CShort(member.DgtExpValue))                  '指数'
                WriteStringN(bf, member.UnitWithoutExp, &H16S)
                ' Both scale Singles are written as NaN; ReadMemberInfo reads past them without
                ' using them.
                bf.Write(Single.NaN)                'ユニット値'
                bf.Write(Single.NaN)                'Aの値'
                bf.Write(CShort(0))                 'fExpStatus'

                WriteAttr(bf, member.Attribute)
                WriteStringN(bf, member.Comment, &H2AS)
            Next

        Catch ex As Exception
            Return False
        Finally
            If Not bf Is Nothing Then bf.Close()
        End Try

        Return True
    End Function

    Private Shared Sub WriteAttr(ByVal bw As IO.BinaryWriter, ByVal Attr As ModuleLib.RecMemberAttribute)
        Dim a As Short = 0
        Select Case Attr
            Case ModuleLib.RecMemberAttribute.Max
                a = 1
            Case ModuleLib.RecMemberAttribute.Min
                a = 2
            Case ModuleLib.RecMemberAttribute.Ave
                a = 3
            Case ModuleLib.RecMemberAttribute.Integ
                a = 4
            Case ModuleLib.RecMemberAttribute.Logic
                a = 5
        End Select
        bw.Write(a)
    End Sub

    ''' <summary>
    ''' Writes exactly Length bytes in the app encoding. Strings up to Length-1 bytes are
    ''' zero-padded, so at least one zero byte follows; longer strings are cut to Length-1 bytes
    ''' plus one zero. With Length 42, a 10-byte comment gets 32 zero bytes, and a 50-byte one keeps
    ''' 41 bytes then a zero.
    ''' </summary>
    Private Shared Sub WriteStringN(ByVal bw As IO.BinaryWriter, ByVal s As String, ByVal Length As Integer)
        Dim bytes() As Byte = ModuleString.GetEncodingThisApp.GetBytes(s)

        If bytes.Length <= Length - 1 Then
            bw.Write(bytes)
            Length -= bytes.Length
            If Length > 0 Then
                Dim sub_bytes(Length - 1) As Byte
                bw.Write(sub_bytes)
            End If
        Else
            ' The cut is made on bytes, not characters, which is what ReadStringN's zero-byte
            ' search expects.
            bw.Write(bytes, 0, Length - 1)
            bw.Write(CByte(0))
        End If
    End Sub

    ''' <summary>
    ''' Writes one day file per day in the module's range by reading its members through the source
    ''' reader one day at a time. Days on which the first member has no data are skipped, and the
    ''' loop stops at the first failed write. The reader's read mode is switched for the export and
    ''' set back afterwards.
    ''' </summary>
    Private Shared Function WriteRecFile(ByVal RecFolder As String, ByVal RecModule As ClassRecModule2) As Boolean
        Dim dr As IDataReader = RecModule.MemberList(0).GetReader
        Dim ReaderMode As ClassReaderModeBackup = _
                ChangeReaderModeForSave(dr)
        Dim sccs As Boolean = True

        ' Starting at midnight makes the first partial day count; a day is included while its
        ' midnight is not after FileNewestDate.
        Dim ReadFileDate As DateTime = RecModule.FileOldestDate.Date

        Do While ReadFileDate <= RecModule.FileNewestDate
            dr.ClearData()

            For Each RecMember As ClassRecMember In RecModule.MemberList
                RecMember.CreateMeasData()
            Next

            For Each RecMember As ClassRecMember In RecModule.MemberList
                RecMember.ReadData(ReadFileDate)
            Next

            ' Only the first member is checked; its timestamps and interval also drive
            ' Write1DayRecFile, so a day with no data for it is skipped even if other members have
            ' values.
            If RecModule.MemberList(0).MeasData.DataCount = 0 Then
                ReadFileDate = ReadFileDate.AddDays(1)
                Continue Do
            End If

            sccs = Write1DayRecFile(RecFolder, RecModule, ReadFileDate)

            If Not sccs Then Exit Do

            ReadFileDate = ReadFileDate.AddDays(1)
        Loop

        ChangeReaderModeForNormal(dr, ReaderMode)

        Return sccs
    End Function

    ''' <summary>
    ''' Writes one day file: a 24-byte header, then rows from the first member's first to last
    ''' timestamp at its interval, with one Single per member per row. Start and stop are whole
    ''' seconds from BaseDate.
    ''' </summary>
    Private Shared Function Write1DayRecFile(ByVal RecFolder As String, ByVal RecModule As ClassRecModule2, _
                                             ByVal WriteDate As DateTime) As Boolean
        Dim RecFileName As String = GetRecFileName(RecFolder, RecModule, WriteDate)

        Try
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(RecFileName))

        Catch ex As Exception
            Return False
        End Try

        Dim starttime As Integer
        Dim stoptime As Integer
        Dim internal As Integer

        ' The first member's data sets the time grid for all members; values of other members are
        ' looked up at those timestamps.
        With RecModule.MemberList(0).MeasData
            starttime = ToIntegerTime(.CHMeasData(0).MeasDate)
            stoptime = ToIntegerTime(.CHMeasData(.CHMeasData.Count - 1).MeasDate)
            internal = .Interval
        End With

        Dim bw As IO.BinaryWriter = Nothing

        Try
            bw = New IO.BinaryWriter(New IO.FileStream(RecFileName, IO.FileMode.Create))
            bw.Write(CShort(&H64S)) 'VersionNo'
            bw.Write(CShort(&H18S)) 'データブロックのオフセット'
            bw.Write(starttime)
            bw.Write(stoptime)
            bw.Write(internal)      'Interval'
            ' Row count is inclusive: start 0, stop 3600 and interval 60 give 61 rows. An interval
            ' of 0 makes this division throw, which the Catch turns into False.
            bw.Write(1 + (stoptime - starttime) \ internal)

            ' The channel and method fields are fixed; ReadData skips them and takes the row width
            ' from the module's member count.
            bw.Write(CShort(4))     'チャーネル数（仮固定）'
            bw.Write(CShort(1))     '測定方式（仮固定）'

            Dim ct As DateTime = ToDate(starttime)
            Dim et As DateTime = ToDate(stoptime)

            Dim i_tic = internal * TimeSpan.TicksPerSecond

            ' The loop runs from start to stop in interval steps, so it writes as many rows as the
            ' count in the header.
            Do While ct <= et
                For Each rm As ClassRecMember In RecModule.MemberList
                    ' Each member's value at this timestamp is taken through MeasData.Item and
                    ' stored in the form ModuleData.ToSavedValue returns.
                    bw.Write(ModuleData.ToSavedValue(rm.MeasData.Item(ct)))
                Next

                ct = ct.AddTicks(i_tic)
            Loop

        Catch ex As Exception
            Return False
        Finally
            If Not bw Is Nothing Then bw.Close()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' The two reader settings that ChangeReaderModeForSave changes, kept so they can be restored.
    ''' </summary>
    Private Class ClassReaderModeBackup
        Public ReadMode As IDataReader.idrReadMode
        Public ReadForDisplay As Boolean
    End Class

    ''' <summary>
    ''' Sets The0HourIsToday and turns off ReadForDisplay for export reads, and returns the previous
    ''' settings; callers pass the result to ChangeReaderModeForNormal when done.
    ''' </summary>
    Private Shared Function ChangeReaderModeForSave(ByVal dr As IDataReader) As ClassReaderModeBackup
        Dim m As New ClassReaderModeBackup
        m.ReadMode = dr.ReadMode
        m.ReadForDisplay = dr.ReadForDisplay

        dr.ReadMode = IDataReader.idrReadMode.The0HourIsToday
        dr.ReadForDisplay = False

        Return m
    End Function

    Private Shared Sub ChangeReaderModeForNormal(ByVal dr As IDataReader, ByVal m As ClassReaderModeBackup)
        dr.ReadMode = m.ReadMode
        dr.ReadForDisplay = m.ReadForDisplay
    End Sub

#End Region

#Region "UpdateComment"

    ''' <summary>
    ''' Uses the member's upper, middle and lower IDs as com ID, module ID and channel number.
    ''' </summary>
    Public Function UpdateCHComment(ByVal new_comment As String, ByVal change_all As Boolean, ByVal rec_member As ClassRecMember) As Boolean
        With rec_member
            Return UpdateCHComment(new_comment, .ID_Upper, .ID_Middle, .ID_Lower, change_all)
        End With
    End Function


    ''' <summary>
    ''' Rewrites the 42-byte comment field of selected channel blocks in a setting file in place.
    ''' Channels are matched by the number stored in each block, not by position. Returns False if
    ''' the file is missing or an I/O step throws; an invalid channel count or a too-short file
    ''' returns True without writing.
    ''' </summary>
    Public Function UpdateCHComment(ByVal new_comment As String, ByVal com_id As Integer, ByVal module_id As Integer, ByVal item_num As Integer, ByVal change_all As Boolean) As Boolean
        '一度にたくさん'
        Dim fn As String = GetIniFileName(DataFolder, com_id, module_id)
        If Not IO.File.Exists(fn) Then Return False

        Dim ChSetStartNum As Integer
        Dim ChSetSize As Integer
        Dim ChCommentPosition As Integer
        Dim ChCommentSize As Integer

        ' These offsets match WriteSettingFile: blocks start at 78, each is 88 bytes, and the
        ' comment sits 46 bytes in. Channel 2's comment therefore starts at 78+88+46 = 212.
        ChSetStartNum = &H4E
        ChSetSize = &H58
        ChCommentPosition = &H2E
        ChCommentSize = &H2A

        Dim writer As IO.BinaryWriter = Nothing
        Dim reader As IO.BinaryReader = Nothing

        Try
            ' The reader is opened with FileShare.Write so the writer below can open the same file
            ' while the reader stays open.
            reader = New IO.BinaryReader(New IO.FileStream(fn, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Write))

            Dim l As Long = reader.BaseStream.Length

            reader.BaseStream.Position = ChSetStartNum - 2 'Ch数が入っている位置'
            Dim ChNum As Short = reader.ReadInt16

            ' A file too short for the announced blocks is left alone: 4 channels need at least
            ' 78+88*4 = 430 bytes.
            If ChNum < 1 OrElse l < ChSetStartNum + ChSetSize * ChNum Then Return True

            'change_all=false'
            '→item_num'
            'change_all=true'
            '１or2→1or2 item_numのチャネルだけ'
            '→1→1 1チャネルだけ'
            '        →3,4 3，4だけ'
            '3or4→3or4 item_numのチャネルだけ'
            '        →1→3 3チャネルだけ'
            '        →2→4 4チャネルだけ'

            Dim aCH As New List(Of Integer)
            ' With change_all and more than two channels, the whole group is updated: channel
            ' numbers 1–4 when item_num is below 5, otherwise 5–8. Otherwise only item_num itself
            ' is updated.
            If change_all AndAlso ChNum > 2 Then
                If item_num < 5 Then
                    aCH.Add(1)
                    aCH.Add(2)
                    aCH.Add(3)
                    aCH.Add(4)
                Else
                    aCH.Add(5)
                    aCH.Add(6)
                    aCH.Add(7)
                    aCH.Add(8)
                End If
            Else
                aCH.Add(item_num)
            End If

            ' A separate write stream is positioned explicitly for each block, so it does not
            ' disturb the reader's position.
            writer = New IO.BinaryWriter(New IO.FileStream(fn, IO.FileMode.Open, IO.FileAccess.Write, IO.FileShare.Read))

            For i As Integer = 1 To ChNum
                reader.BaseStream.Position = ChSetStartNum + ChSetSize * (i - 1)
                Dim ChNumber As Short = reader.ReadInt16

                Dim WriteFlag As Boolean = False
                For Each Ch As Integer In aCH
                    If ChNumber = Ch Then WriteFlag = True
                Next

                If WriteFlag Then
                    writer.BaseStream.Position = ChSetStartNum + ChSetSize * (i - 1) + ChCommentPosition

                    WriteStringN(writer, new_comment, &H2AS)
                End If
            Next

        Catch ex As Exception
            Return False

        Finally
            If Not writer Is Nothing Then writer.Close()
            If Not reader Is Nothing Then reader.Close()

        End Try

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Raised once per day while a calculated member is being generated.
    ''' </summary>
    Public Event EventReadingFile(ByVal sender As ClassDataReaderHrp2, ByVal ReadDate As DateTime)

#Region "CreateCalcMember"

#Region "CreateScaling"
    ''' <summary>
    ''' Set only for the duration of CreateScalingMember, because CalcScaling is passed as a
    ''' one-argument delegate and reads the coefficients from here.
    ''' </summary>
    Private ScaleSetting As ClassScaleSetting

    ''' <summary>
    ''' 回転数（pulse）からトルク（N・m）への変換は、ここでは考慮外である'
    ''' </summary>
    ''' <param name="BaseMember"></param>
    ''' <param name="FromDate"></param>
    ''' <param name="ToDate"></param>
    ''' <param name="Setting"></param>
    ''' <param name="aScaleSetting"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateScalingMember(ByVal BaseMember As ClassRecMember, ByVal FromDate As DateTime, ByVal ToDate As DateTime, _
                                  ByVal Setting As ClassCalcMemberSetting, ByVal aScaleSetting As ClassScaleSetting) As ClassRecMember

        ' The field is set before the calculation and cleared after it.
        ScaleSetting = aScaleSetting
        Dim t As ClassRecMember = CalcWith1Member(BaseMember, FromDate, ToDate, Setting, My.Resources.Res_AllCommon.Res_ScalingData, AddressOf CalcScaling)
        ScaleSetting = Nothing

        Return t

    End Function

    ''' <summary>
    ''' Computes v*A + B*Exp: with A 2, B 1 and Exp 10, the value 3 becomes 16.
    ''' </summary>
    Private Function CalcScaling(ByVal v As Single) As Single
        With ScaleSetting
            Return CSng(v * .A + .B * .Exp)
        End With
    End Function

#End Region

#Region "CreateInteg"
    ''' <summary>
    ''' Running total shared by all CalcInteg calls of one CreateIntegMember run.
    ''' </summary>
    Private IntegValue As Double

    Public Function CreateIntegMember(ByVal BaseMember As ClassRecMember, ByVal FromDate As DateTime, _
                                      ByVal ToDate As DateTime, ByVal Setting As ClassCalcMemberSetting) As ClassRecMember

        ' Reset once per run, not per day, so the total carries across day boundaries.
        IntegValue = 0
        Return CalcWith1Member(BaseMember, FromDate, ToDate, Setting, My.Resources.Res_AllCommon.Res_IntegData, AddressOf CalcInteg)

    End Function

    ''' <summary>
    ''' Returns the sum so far: inputs 1, 2 and 3 give 1, 3 and 6.
    ''' </summary>
    Private Function CalcInteg(ByVal v As Single) As Single
        IntegValue += v
        Return CSng(IntegValue)
    End Function

#End Region

#Region "CreatePower"
    ''' <summary>
    ''' Voltage, power factor and wiring for the current CreatePowerMember call, read by the Calc
    ''' delegates.
    ''' </summary>
    Private PowerSetting As ClassPowerCalcSetting

    ''' <summary>
    ''' √3/2, about 0.866, applied to the sum in the three-phase three-wire formula.
    ''' </summary>
    Private Shared SQRT3div2 As Single = CSng(Math.Sqrt(3) / 2) 'Math.Sqrt(3 / 4)

    Public Function CreatePowerMember(ByVal BaseMember1 As ClassRecMember, ByVal BaseMember2 As ClassRecMember, ByVal FromDate As DateTime, _
                                      ByVal ToDate As DateTime, ByVal Setting As ClassCalcMemberSetting, ByVal aPowerSetting As ClassPowerCalcSetting) As ClassRecMember

        PowerSetting = aPowerSetting

        Dim m As ClassRecMember

        ' Wiring 0 uses only BaseMember1; 1 and 2 combine both members; any other value returns
        ' Nothing before a file is written.
        Select Case PowerSetting.Wiring
            Case 0
                m = CalcWith1Member(BaseMember1, FromDate, ToDate, Setting, My.Resources.Res_AllCommon.Res_PowerData, AddressOf Calc1P2W)
            Case 1
                m = CalcWith2Member(BaseMember1, BaseMember2, FromDate, ToDate, Setting, My.Resources.Res_AllCommon.Res_PowerData, AddressOf Calc1P3W)
            Case 2
                m = CalcWith2Member(BaseMember1, BaseMember2, FromDate, ToDate, Setting, My.Resources.Res_AllCommon.Res_PowerData, AddressOf Calc3P3W)
            Case Else
                m = Nothing
        End Select

        PowerSetting = Nothing

        Return m
    End Function

    ''' <summary>
    ''' Single-phase two-wire: current × Volt1 × Pf; 10 × 100 × 1 gives 1000.
    ''' </summary>
    Private Function Calc1P2W(ByVal i1 As Single) As Single
        With PowerSetting
            Return CSng(i1 * .Volt1 * .Pf)
        End With
    End Function


    ''' <summary>
    ''' Pf × (i1·Volt1 + i2·Volt2); with Pf 1, both voltages 100 and both currents 10 this gives
    ''' 2000.
    ''' </summary>
    Private Function Calc1P3W(ByVal i1 As Single, ByVal i2 As Single) As Single
        With PowerSetting
            Return CSng(.Pf * (i1 * .Volt1 + i2 * .Volt2))
        End With
    End Function

    ''' <summary>
    ''' Same sum scaled by √3/2; the same inputs give about 1732.
    ''' </summary>
    Private Function Calc3P3W(ByVal i1 As Single, ByVal i2 As Single) As Single
        With PowerSetting
            Return CSng(.Pf * (i1 * .Volt1 + i2 * .Volt2) * SQRT3div2)
        End With
    End Function

#End Region

#Region "CreateDewPoint"
    ''' <summary>
    ''' Created for one CreateDewPointMember call and released afterwards.
    ''' </summary>
    Private DewPoint As ClassDewPointTemperature
    Public Function CreateDewPointMember(ByVal BaseMember1 As ClassRecMember, ByVal BaseMember2 As ClassRecMember, _
                                         ByVal FromDate As DateTime, ByVal ToDate As DateTime, ByVal Setting As ClassCalcMemberSetting) As ClassRecMember

        DewPoint = New ClassDewPointTemperature

        Dim m As ClassRecMember = _
            CalcWith2Member(BaseMember1, BaseMember2, FromDate, ToDate, Setting, My.Resources.Res_AllCommon.Res_DewPointData, AddressOf CalcDewPoint)

        DewPoint = Nothing

        Return m

    End Function

    ''' <summary>
    ''' Temperature is clamped to −100…100 and humidity to 0…100 before CalcTD, so out-of-range
    ''' readings give the value at the nearest limit.
    ''' </summary>
    Private Function CalcDewPoint(ByVal Temp As Single, ByVal Hum As Single) As Single

        If Temp < -100.0F Then
            Temp = -100.0F
        ElseIf 100.0F < Temp Then
            Temp = 100.0F
        End If

        If Hum < 0 Then
            Hum = 0
        ElseIf 100.0F < Hum Then
            Hum = 100.0F
        End If

        Return DewPoint.CalcTD(Temp, Hum)
    End Function
#End Region

#Region "CreateChCalc"
    Public Enum EnumChCalc
        Plus
        Minus
        Mul
        Div
    End Enum

    ''' <summary>
    ''' Operation used by CalcCh during the current CreateChCalcMember call.
    ''' </summary>
    Private Calc As EnumChCalc

    Public Function CreateChCalcMember(ByVal BaseMember1 As ClassRecMember, ByVal BaseMember2 As ClassRecMember, _
                                       ByVal FromDate As DateTime, ByVal ToDate As DateTime, ByVal Setting As ClassCalcMemberSetting _
                                       , ByVal aCalc As EnumChCalc) As ClassRecMember

        Calc = aCalc

        Return CalcWith2Member(BaseMember1, BaseMember2, FromDate, ToDate, Setting, My.Resources.Res_AllCommon.Res_ChCalcData, AddressOf CalcCh)
    End Function

    ''' <summary>
    ''' Single arithmetic: division by zero follows IEEE rules and gives an infinity, or NaN for
    ''' 0/0, instead of throwing.
    ''' </summary>
    Private Function CalcCh(ByVal v1 As Single, ByVal v2 As Single) As Single
        Select Case Calc
            Case EnumChCalc.Plus
                Return v1 + v2
            Case EnumChCalc.Minus
                Return v1 - v2
            Case EnumChCalc.Mul
                Return v1 * v2
            Case EnumChCalc.Div
                Return v1 / v2
            Case Else
                Return 0
        End Select
    End Function

#End Region

#Region "OverCorrect"
    ''' <summary>
    ''' Limits for the current CreateOverCorrectMember call, read by OverCorrect.
    ''' </summary>
    Private CorrectSetting As ClassOverCorrectSetting

    ''' <summary>
    ''' 補正されたメンバーを作成する。
    ''' </summary>
    ''' <param name="BaseMember"></param>
    ''' <param name="FromDate"></param>
    ''' <param name="ToDate"></param>
    ''' <param name="Setting">補正された測定メンバーおよび書き込むファイルの設定</param>
    ''' <param name="aCorrectSetting">補正の設定</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateOverCorrectMember(ByVal BaseMember As ClassRecMember, ByVal FromDate As DateTime, ByVal ToDate As DateTime, _
                                  ByVal Setting As ClassCalcMemberSetting, ByVal aCorrectSetting As ClassOverCorrectSetting) As ClassRecMember

        CorrectSetting = aCorrectSetting
        Dim t As ClassRecMember = CalcWith1Member(BaseMember, FromDate, ToDate, Setting, My.Resources.Res_AllCommon.Res_CorrectData, AddressOf OverCorrect)
        CorrectSetting = Nothing

        Return t

    End Function

    ''' <summary>
    ''' The low limit is checked first; each limit applies only when its flag is set, and a value
    ''' exactly on a limit is kept.
    ''' </summary>
    Private Function OverCorrect(ByVal v As Single) As Single
        With CorrectSetting
            If .fLoConv AndAlso v < .Lo Then
                Return .LoConv
            ElseIf .fHiConv AndAlso .Hi < v Then
                Return .HiConv
            Else
                Return v
            End If
        End With
    End Function

#End Region

#Region "Private"
    ''' <summary>
    ''' One input value in, one computed value out; instance methods in this shape read their
    ''' parameters from the fields above.
    ''' </summary>
    Private Delegate Function DelegateCalcWith1Member(ByVal v1 As Single) As Single

    ''' <summary>
    ''' Builds a calculated member from one source member: it registers a new module, fills unset
    ''' Setting fields from the source (modifying the caller's Setting), writes the project and
    ''' setting files, then for each day applies CalcFunc to each source value at its original
    ''' timestamp and writes a day file. Returns Nothing if a setting is missing or any write fails.
    ''' </summary>
    Private Function CalcWith1Member(ByVal BaseMember As ClassRecMember, ByVal FromDate As DateTime, ByVal ToDate As DateTime, _
                                  ByVal Setting As ClassCalcMemberSetting, ByVal CommentSub As String, ByVal CalcFunc As DelegateCalcWith1Member) As ClassRecMember

        ' A missing source or setting returns before any module is created or file written.
        If BaseMember Is Nothing OrElse Setting Is Nothing Then Return Nothing

        Dim NewMember As ClassRecMember = _
            CreateNewMember(BaseMember, BaseMember.ModelComment, FromDate, ToDate)

        ' Interval 0, a Nothing comment or unit, and DgtNum Integer.MinValue mean “not set” and
        ' take the source member's values; the comment gets the CommentSub suffix.
        With Setting
            If .Interval = 0 Then .Interval = BaseMember.Interval
            If .Comment Is Nothing Then .Comment = BaseMember.Comment & CommentSub
            If .UnitWithoutExp Is Nothing Then .UnitWithoutExp = BaseMember.UnitWithoutExp
            If .DgtNum = Integer.MinValue Then .DgtNum = BaseMember.DgtNum
        End With

        Dim Attribute As String = ModuleLib.ToRecMemberAttributeString(CInt(Setting.Attribute))

        NewMember.SetMemberInfo(Setting.Interval, BaseMember.ModelComment, Setting.Comment, Setting.UnitWithoutExp, Setting.DgtNum, _
                                Setting.DgtExpValue, Attribute, BaseMember.ModuleType, 0, Nothing)

        Dim ModuleList As New List(Of ClassRecModule)
        ModuleList.Add(CType(NewMember.Parent, ClassRecModule))


        ' The new module is merged into this reader's own project file, so it is loaded with the
        ' project next time.
        If Not WriteHrp2File(ReadFileFullName, ModuleList) Then Return Nothing
        If Not WriteSettingFile(DataFolder, CType(NewMember.Parent, ClassRecModule2)) Then Return Nothing


        Dim sccs As Boolean = True

        Dim MemberDr As IDataReader = BaseMember.GetReader

        Dim ReaderMode As ClassReaderModeBackup = _
            ChangeReaderModeForSave(MemberDr)

        ' The loop walks whole days from midnight of FromDate while the day is not after ToDate.
        Dim fmd As Date = FromDate.Date

        Do While fmd <= ToDate
            RaiseEvent EventReadingFile(Me, fmd)

            ' Clearing the source reader and recreating MeasData keeps each day's calculation to
            ' that day's values only.
            MemberDr.ClearData()
            BaseMember.CreateMeasData()
            NewMember.CreateMeasData()

            BaseMember.ReadData(fmd)
            If BaseMember.MeasData.DataCount = 0 Then
                fmd = fmd.AddDays(1)
                Continue Do
            End If

            ' Every source point, NaN included, goes through CalcFunc, so the result has the same
            ' timestamps as the source.
            For Each cd As ClassPlotData In BaseMember.MeasData.CHMeasData
                NewMember.MeasData.Add(New ClassPlotData(CalcFunc(cd.Value), cd.MeasDate))
            Next

            If NewMember.MeasData.DataCount > 0 Then
                sccs = Write1DayRecFile(DataFolder, CType(NewMember.Parent, ClassRecModule2), fmd)
                If Not sccs Then Exit Do
            End If

            fmd = fmd.AddDays(1)
        Loop

        ChangeReaderModeForNormal(MemberDr, ReaderMode)

        ' The member is returned only when every day file was written; on failure the project and
        ' setting entries stay in place.
        Return CType(IIf(sccs, NewMember, Nothing), ClassRecMember)

    End Function

    ''' <summary>
    ''' Two aligned input values in, one value out.
    ''' </summary>
    Private Delegate Function DelegateCalcWith2Member(ByVal v1 As Single, ByVal v2 As Single) As Single

    ''' <summary>
    ''' Like CalcWith1Member, but it samples two sources on a shared time grid starting at the first
    ''' member's first point of each day and stepping by Setting.Interval; points where either
    ''' source is NaN are skipped. A day is skipped when the first source has no data.
    ''' </summary>
    Private Function CalcWith2Member(ByVal BaseMember1 As ClassRecMember, ByVal BaseMember2 As ClassRecMember, ByVal FromDate As DateTime, _
                                  ByVal ToDate As DateTime, ByVal Setting As ClassCalcMemberSetting, ByVal CommentSub As String, ByVal CalcFunc As DelegateCalcWith2Member) As ClassRecMember

        If BaseMember1 Is Nothing OrElse BaseMember2 Is Nothing OrElse Setting Is Nothing Then Return Nothing

        Dim NewMember As ClassRecMember = _
            CreateNewMember(BaseMember1, BaseMember1.ModelComment, FromDate, ToDate)

        With Setting
            ' The default interval is the least common multiple, so both sources have samples at
            ' every step: intervals 10 and 15 give 30.
            If .Interval = 0 Then .Interval = LeastCommonMultiple(BaseMember1.Interval, BaseMember2.Interval)
            If .Comment Is Nothing Then .Comment = BaseMember1.Comment & CommentSub
            If .UnitWithoutExp Is Nothing Then .UnitWithoutExp = BaseMember1.UnitWithoutExp
            ' A digit count left unset becomes −1 here, not the source's digit count.
            If .DgtNum = Integer.MinValue Then .DgtNum = -1
        End With

        Dim Attribute As String = ModuleLib.ToRecMemberAttributeString(CInt(Setting.Attribute))

        NewMember.SetMemberInfo(Setting.Interval, BaseMember1.ModelComment, Setting.Comment, Setting.UnitWithoutExp, Setting.DgtNum, _
                                Setting.DgtExpValue, Attribute, BaseMember1.ModuleType, 0, Nothing)

        Dim ModuleList As New List(Of ClassRecModule)
        ModuleList.Add(CType(NewMember.Parent, ClassRecModule))


        If Not WriteHrp2File(ReadFileFullName, ModuleList) Then Return Nothing
        If Not WriteSettingFile(DataFolder, CType(NewMember.Parent, ClassRecModule2)) Then Return Nothing

        Dim sccs As Boolean = True

        Dim MemberDr As IDataReader = BaseMember1.GetReader

        Dim ReaderMode As ClassReaderModeBackup = _
            ChangeReaderModeForSave(MemberDr)

        Dim fmd As Date = FromDate.Date

        Do While fmd <= ToDate
            RaiseEvent EventReadingFile(Me, fmd)

            MemberDr.ClearData()
            BaseMember1.CreateMeasData()
            BaseMember2.CreateMeasData()
            NewMember.CreateMeasData()

            BaseMember1.ReadData(fmd)
            If BaseMember1.MeasData.DataCount = 0 Then
                fmd = fmd.AddDays(1)
                Continue Do
            End If

            ' The second source is read only after the first has data for the day.
            BaseMember2.ReadData(fmd)


            Dim ct As Date = BaseMember1.MeasData.CHMeasData(0).MeasDate
            Dim ftd As Integer = fmd.Day

            ' Only the day of the month is compared, so the walk ends when the step rolls past
            ' midnight.
            Do While ct.Day = ftd
                Dim MeasValue1 As Single = BaseMember1.GetMeasValue(ct)
                Dim MeasValue2 As Single = BaseMember2.GetMeasValue(ct)

                ' The new member has no point at a timestamp where either source is missing.
                If Not Single.IsNaN(MeasValue1) AndAlso Not Single.IsNaN(MeasValue2) Then
                    Dim v As Single = CalcFunc(MeasValue1, MeasValue2)

                    NewMember.MeasData.Add(New ClassPlotData(v, ct))
                End If

                ct = ct.AddSeconds(Setting.Interval)
            Loop

            If NewMember.MeasData.DataCount > 0 Then
                sccs = Write1DayRecFile(DataFolder, CType(NewMember.Parent, ClassRecModule2), fmd)
                If Not sccs Then Exit Do
            End If

            fmd = fmd.AddDays(1)

        Loop

        ChangeReaderModeForNormal(MemberDr, ReaderMode)

        Return CType(IIf(sccs, NewMember, Nothing), ClassRecMember)

    End Function

    ''' <summary>
    ''' Added to the com ID of calculated modules so their IDs cannot clash with recorded ones;
    ''' IsCalculatedMember relies on this boundary.
    ''' </summary>
    Private Const ID_OFFSET As Integer = 1000000000

    ''' <summary>
    ''' Creates the single-channel module that holds a calculated member: com ID is the source's
    ''' plus ID_OFFSET (unless already offset), module ID is the lowest unused under that com ID
    ''' among the source reader's members, and the module is inserted into ModuleList in sorted
    ''' order.
    ''' </summary>
    Private Function CreateNewMember(ByVal BaseMember As ClassRecMember, ByVal ModelComment As String, ByVal FromDate As DateTime, ByVal ToDate As DateTime) As ClassRecMember
        Dim r As IDataReader = BaseMember.GetReader
        Dim comID As Integer = BaseMember.ID_Upper
        If comID < ID_OFFSET Then comID += ID_OFFSET

        Dim ModuleID As Integer = 0

        Dim NewID As Boolean

        ' After each clash the module ID goes up by one and the scan starts again: with modules 0
        ' and 1 already used, the result is 2.
        Do
            NewID = True

            For Each m As ClassRecMember In r.GetAllMember
                If m.ID_Upper = comID AndAlso m.ID_Middle = ModuleID Then
                    NewID = False
                    ModuleID += 1
                    Exit For
                End If
            Next
        Loop While Not NewID


        Dim RecModule As New ClassDataReaderHrp2.ClassRecModule2
        RecModule.ComID = comID
        RecModule.ModuleID = ModuleID
        RecModule.MemberList = New List(Of ClassRecMember)
        RecModule.ModuleType = BaseMember.ModuleType
        RecModule.Comment = ModelComment
        RecModule.FileOldestDate = FromDate
        RecModule.FileNewestDate = ToDate
        RecModule.RecStartDate = RecModule.FileOldestDate
        RecModule.RecordID = 1

        ' Not turns the negative search result into the sorted insertion point.
        Dim idxRecModule As Integer = ModuleList.BinarySearch(RecModule)
        ModuleList.Insert(Not idxRecModule, RecModule)


        ' The new member belongs to the source member's reader and has channel number 1 in a
        ' one-member module.
        Dim NewMember As New ClassRecMember(r, RecModule, comID, ModuleID, 1)
        RecModule.MemberList.Add(NewMember)
        RecModule.RecMemberCount = 1

        Return NewMember
    End Function

    ''' <summary>
    ''' True for members whose com ID is at or above ID_OFFSET, which only CreateNewMember assigns
    ''' in this class.
    ''' </summary>
    Private Shared Function IsCalculatedMember(ByVal m As ClassRecMember) As Boolean
        Return m.ID_Upper >= ID_OFFSET
    End Function

#End Region

#End Region

End Class
