' Loads a binary channel file fully into memory, builds one entry per channel from fixed-size
' header records, then reads every channel's single-precision samples, which follow the headers
' back to back in channel order. CreateMember must run first, because it fills MemberList, and
' GetAllMember, ReadData and the date queries all look entries up there by comparing RecMember.
' ReadData turns a day range into sample indexes with a binary search over evenly spaced
' timestamps (FirstDate plus index times Interval seconds). It then passes that slice to the
' member's MeasData.
Option Explicit On
Option Strict On

Imports Brilavel.SmartSite.Lib

Public Class ClassDataReaderDataMini
    Inherits ClassDataReader

    ''' <summary>
    ''' Stays empty when the constructor gets a null or empty name, and CreateMember then returns 0
    ''' because File.Exists is false for an empty path.
    ''' </summary>
    Private FileName As String = String.Empty

    ''' <summary>
    ''' Holds one channel: Data keeps DataCount samples, where sample i is at FirstDate plus i times
    ''' the interval in seconds, and LastDate is the time of the final sample.
    ''' </summary>
    Private Class ClassDataMiniMember
        Public RecMember As ClassRecMember
        Public CHNoInFile As Integer
        Public DataCount As Integer
        Public FirstDate As Date
        Public LastDate As Date
        Public Data() As Single
        Public Sub New(ByVal aReader As IDataReader, ByVal aParent As Object, _
                            ByVal aID_Upper As Integer, ByVal aID_Middle As Integer, ByVal aID_Lower As Integer)

            RecMember = New ClassRecMember(aReader, aParent, aID_Upper, aID_Middle, aID_Lower)
        End Sub
    End Class

    Private MemberList As New List(Of ClassDataMiniMember)

    Friend Sub New(ByVal aFileName As String)
        If ModuleString.IsNullOrEmpty(aFileName) = False Then
            Me.FileName = aFileName
        End If
    End Sub

    ''' <summary>
    ''' Linear search by CompareTo; returns Nothing when no entry matches.
    ''' </summary>
    Private Function SearchDataMiniMember(ByVal rm As ClassRecMember) As ClassDataMiniMember
        For Each dm In Me.MemberList
            If dm.RecMember.CompareTo(rm) = 0 Then
                Return dm
            End If
        Next

        Return Nothing
    End Function
    ''' <summary>
    ''' Clears MemberList first so a second call does not duplicate channels; returns 0 for a
    ''' missing or unreadable file, otherwise the channel count read from the header.
    ''' </summary>
    Public Overrides Function CreateMember() As Integer
        Me.MemberList.Clear()

        If IO.File.Exists(Me.FileName) = False Then
            Return 0
        End If

        Dim st As New ClassSpeedTest("CreateMember " & Me.FileName)

        Dim byteList() As Byte = Nothing
        Try
            byteList = My.Computer.FileSystem.ReadAllBytes(Me.FileName)
        Catch ex As Exception
            Return 0
        End Try

        Dim br As New IO.BinaryReader(New IO.MemoryStream(byteList))

        ' The first 20 bytes are read and dropped, leaving the stream at offset 20.
        GetStringSJIS(br.ReadBytes(20))

        Dim Version As Integer = br.ReadInt16
        Dim ChCount As Integer = br.ReadInt16
        ' Channel records start at offset 24 (20 bytes plus two Int16 values) and are 142 bytes
        ' before version 200, 174 from then on; for example, channel 2 of a version-200 file
        ' starts at 24 + 348 = 372.
        Dim DataSize As Integer = CInt(IIf(Version < 200, 142, 174))

        For ch As Integer = 0 To ChCount - 1
            Dim idx As Integer = DataSize * ch
            br.BaseStream.Position = 24 + idx + 0

            Dim ChNo As Integer = br.ReadInt16
            Dim Count As Integer = br.ReadInt16
            ' Each field is found by seeking relative to the record start; here the reader jumps
            ' to record offset 12 and then reads a dropped Int16, air and Interval.
            br.BaseStream.Position = 24 + idx + 12

            br.ReadInt16()
            Dim air As Integer = br.ReadInt16
            Dim Interval As Integer = br.ReadInt16

            ' One byte is skipped, so the start time is the OLE date double at record offset 19.
            br.ReadByte()
            Dim StartDate As Date = Date.FromOADate(br.ReadDouble)
            ' Adding 100 ms and cutting to whole seconds moves 10:00:00.95 to 10:00:01, while
            ' 10:00:00.05 stays 10:00:00.
            StartDate = RoundUp(StartDate, 100)

            Dim ReadEndDate As Date = Date.FromOADate(br.ReadDouble)

            ' The stored end time is replaced by one computed from the count, for example Interval
            ' 60 and Count 1440 gives StartDate plus 86340 s.
            ReadEndDate = StartDate.AddSeconds(Interval * (Count - 1))

            ' This flag sits at record offset 35; text fields follow from offset 47.
            Dim IsModuleGroup As Boolean = (br.ReadInt16 = -1)
            br.BaseStream.Position = 24 + idx + 47

            Dim Moja As String = GetStringSJIS(br.ReadBytes(20))
            Dim Comment As String = GetStringSJIS(br.ReadBytes(50))
            ' When the flag is -1, the 10-byte field after the comment replaces Moja; otherwise it
            ' is skipped so ChName still starts at record offset 127.
            If IsModuleGroup = True Then
                Moja = GetStringSJIS(br.ReadBytes(10))
            Else
                br.ReadBytes(10)
            End If

            Dim ChName As String = GetStringSJIS(br.ReadBytes(15))
            Dim Filter As Integer = -1


            ' Filter is at record offset 142 only in version 200 or later; 0 is mapped to -1, the
            ' same as older files.
            If Version >= 200 Then
                Filter = br.ReadInt16()
                If Filter = 0 Then
                    Filter = -1
                End If
            End If

            Dim SaveType As String
            If Version >= 200 Then
                ' Record offset 172 holds the save type: 1 means "AVE", any other value means
                ' "INST".
                br.BaseStream.Position = 24 + idx + 172

                SaveType = CStr(IIf(br.ReadInt16 = 1, "AVE", "INST"))
            Else
                SaveType = "INST"
            End If

            ' With a single hyphen, the part after it is parsed ("A-3" gives 3); otherwise the
            ' whole name is parsed, and a failed parse such as "A-B-3" keeps 1.
            Dim air_int As Integer = 1
            Try
                Dim str2() As String = Split(ChName, "-")
                If str2.Length = 2 Then
                    air_int = CInt(str2(1))
                Else
                    air_int = CInt(str2(0))
                End If
            Catch ex As Exception
            End Try

            ' The channel's position in the file, counting from 1, becomes the lower identifier,
            ' so each channel gets its own identity even if air_int repeats.
            Dim dm As New ClassDataMiniMember(Me, Nothing, air_int, 1, ch + 1)
            Me.MemberList.Add(dm)

            dm.CHNoInFile = ChNo
            dm.DataCount = Count
            dm.FirstDate = StartDate
            dm.LastDate = ReadEndDate
            dm.RecMember.SetMemberInfo(Interval, ChName, Comment, Moja, 3 - air, 0, SaveType, _
                                                Filter, 0, Nothing)
        Next

        ' After the last header the stream is exactly at 24 + DataSize * ChCount, because the
        ' final read in a record ends at its DataSize offset; channel data then follows in list
        ' order, DataCount floats each.
        For Each dm In Me.MemberList
            ReDim dm.Data(dm.DataCount - 1)
            For p As Integer = 0 To dm.Data.GetUpperBound(0)
                Dim a As Single = br.ReadSingle
                ' Four sentinel values are matched exactly and replaced through
                ' ModuleData.ToSavedValue; both 9.99998E+30 and 9.99997E+30 map to the same value.
                Select Case a
                    Case 9.99999E+30F : a = ModuleData.ToSavedValue(1.001E+14F)
                    Case -9.99999E+30F : a = ModuleData.ToSavedValue(-1.001E+14F)
                    Case 9.99998E+30F : a = ModuleData.ToSavedValue(1.003E+14F)
                    Case 9.99997E+30F : a = ModuleData.ToSavedValue(1.003E+14F)
                End Select
                dm.Data(p) = (a)
            Next p

        Next

        st.Close(False, False)

        Return ChCount
    End Function

    ''' <summary>
    ''' Decodes with the application's encoding and trims trailing white space; a null array gives
    ''' an empty string.
    ''' </summary>
    Public Function GetStringSJIS(ByVal Bytes() As Byte) As String
        If Bytes Is Nothing Then
            Return String.Empty
        End If

        Return ModuleString.GetEncodingThisApp.GetString(Bytes).TrimEnd
    End Function

    ''' <summary>
    ''' Adds ms milliseconds (10000 ticks each), then truncates to a whole second.
    ''' </summary>
    Private Function RoundUp(ByVal d As Date, ByVal ms As Integer) As Date
        Dim ticks As Long
        ticks = d.Ticks + ms * 10000L
        Return New Date(ticks \ (10000000L) * (10000000L))
    End Function
    ''' <summary>
    ''' Member information is already set in CreateMember, so this override and RefreshDateInfo do
    ''' nothing.
    ''' </summary>
    Protected Overrides Sub ReadMemberInfo_(ByVal MemberList As List(Of ClassRecMember))

    End Sub

    Public Overrides Sub RefreshDateInfo()
    End Sub

    ''' <summary>
    ''' Returns a new list each call, but it holds the same RecMember objects that ReadData and the
    ''' date queries look up.
    ''' </summary>
    Public Overrides Function GetAllMember() As List(Of ClassRecMember)
        Dim memList As New List(Of ClassRecMember)

        For Each dm In Me.MemberList
            memList.Add(dm.RecMember)
        Next

        Return memList
    End Function

    ''' <summary>
    ''' Clears only each member's MeasData; the samples loaded into Data stay in memory for later
    ''' reads.
    ''' </summary>
    Public Overrides Sub ClearData()
        For Each dm In Me.MemberList
            dm.RecMember.ClearMeasData()
        Next
    End Sub
    ''' <summary>
    ''' A single date is read as the one-day range from that date to itself.
    ''' </summary>
    Public Overrides Sub ReadData(ByVal Member As ClassRecMember, ByVal ReadDate As Date)
        Dim memList As New List(Of ClassRecMember)
        memList.Add(Member)
        Me.ReadData(memList, ReadDate, ReadDate)
    End Sub

    Public Overrides Sub ReadData(ByVal Member As ClassRecMember, ByVal StartDate As Date, ByVal StopDate As Date)
        Dim memList As New List(Of ClassRecMember)
        memList.Add(Member)
        Me.ReadData(memList, StartDate, StopDate)
    End Sub

    ''' <summary>
    ''' Null entries are dropped and reversed dates are swapped; both dates are then cut to midnight
    ''' before the read mode widens them.
    ''' </summary>
    Public Overrides Sub ReadData(ByVal arg_ReadList As List(Of ClassRecMember), ByVal StartDate As Date, ByVal StopDate As Date)

        Me.LastReadError = False

        If arg_ReadList Is Nothing Then Exit Sub

        Dim ReadList As New List(Of ClassRecMember)
        For Each rm In arg_ReadList
            If rm Is Nothing = False Then
                ReadList.Add(rm)
            End If
        Next
        If ReadList.Count = 0 Then Exit Sub

        If StartDate > StopDate Then
            Dim tmp As Date = StartDate
            StartDate = StopDate
            StopDate = tmp
        End If
        '時分秒そろえ
        StartDate = New Date(StartDate.Year, StartDate.Month, StartDate.Day)
        StopDate = New Date(StopDate.Year, StopDate.Month, StopDate.Day)

        ' The0HourIsToday covers 00:00:00 of the start day to 23:59:59 of the stop day; the other
        ' mode covers 00:00:01 of the start day to 00:00:00 of the day after, so each midnight
        ' sample counts as the end of the previous day.
        If Me.ReadMode = IDataReader.idrReadMode.The0HourIsToday Then
            StopDate = StopDate.AddSeconds(86399)
        Else
            StartDate = StartDate.AddSeconds(1)
            StopDate = StopDate.AddDays(1)
        End If

        For Each rm In ReadList
            Dim dm = SearchDataMiniMember(rm)
            ' Uses the member's Interval, not the header value; StartIdx is the first sample at or
            ' after StartDate and StopIdx is the last at or before StopDate, each -1 when the
            ' range misses the data.
            Dim StartIdx As Integer = GetIndexSameOrMore(dm.Data.Length, dm.FirstDate, rm.Interval, StartDate)
            Dim StopIdx As Integer = GetIndexLessOrSame(dm.Data.Length, dm.FirstDate, rm.Interval, StopDate)


            If StartIdx < 0 OrElse StopIdx < 0 OrElse StopIdx < StartIdx Then Continue For

            ' Passes the whole array with both index bounds, plus the timestamp of the first
            ' selected sample.
            rm.MeasData.Add(dm.Data, StartIdx, StopIdx, dm.FirstDate.AddSeconds(StartIdx * rm.Interval), rm.Interval)

        Next
    End Sub

    'due:指定日付においていくつめのデータか調査する
    Private Shared Function GetIndex(ByVal DataCount As Integer, _
                                     ByVal FirstDate As Date, _
                                     ByVal Interval As Integer, _
                                     ByVal targetDate As Date) As Integer

        Return SearchIndex(DataCount, FirstDate, Interval, targetDate, 0)

    End Function


    Private Shared Function GetIndexSameOrMore(ByVal DataCount As Integer, _
                                               ByVal FirstDate As Date, _
                                               ByVal Interval As Integer, _
                                               ByVal targetDate As Date) As Integer

        Return SearchIndex(DataCount, FirstDate, Interval, targetDate, 1)

    End Function


    Private Shared Function GetIndexLessOrSame(ByVal DataCount As Integer, _
                                               ByVal FirstDate As Date, _
                                               ByVal Interval As Integer, _
                                      ByVal targetDate As Date) As Integer

        Return SearchIndex(DataCount, FirstDate, Interval, targetDate, -1)

    End Function

    ''' <summary>
    ''' Flags 0 asks for an exact match, 1 for the nearest index at or after the target, and -1 for
    ''' the nearest index at or before it.
    ''' </summary>
    Private Shared Function SearchIndex(ByVal DataCount As Integer, _
                                        ByVal FirstDate As Date, _
                                        ByVal Interval As Integer, _
                                        ByVal targetDate As Date, _
                                        ByVal Flags As Integer) As Integer

        ' An empty channel has no index, so any flag gives -1.
        If DataCount <= 0 Then Return -1

        Dim Idx_Low As Integer = 0
        Dim Idx_High As Integer = DataCount - 1

        Dim t As Long = targetDate.Ticks

        While True
            ' Halving stops once Low and High are adjacent; an exact hit at a midpoint returns at
            ' once.
            If Idx_High - Idx_Low <= 1 Then Exit While

            Dim Idx_Mid As Integer = (Idx_Low + Idx_High) \ 2


            Dim t_comp As Long = GetTicks(Idx_Mid, FirstDate, Interval)
            If t = t_comp Then
                Return Idx_Mid
            ElseIf t_comp > t Then
                Idx_High = Idx_Mid
            Else
                Idx_Low = Idx_Mid
            End If
        End While

        If t = GetTicks(Idx_Low, FirstDate, Interval) Then
            Return Idx_Low
        End If
        If t = GetTicks(Idx_High, FirstDate, Interval) Then
            Return Idx_High
        End If

        '一致指定ならExit
        Select Case Flags
            ' With FirstDate 00:00, Interval 60, 10 samples and a target of 00:02:30, the bracket
            ' ends at Low 2 and High 3, so -1 returns 2 and 1 returns 3; before the first sample,
            ' -1 returns -1 and 1 returns 0; after the last, -1 returns High and 1 returns -1.
            Case -1
                If t < GetTicks(Idx_Low, FirstDate, Interval) Then
                    Return -1
                ElseIf t > GetTicks(Idx_High, FirstDate, Interval) Then
                    Return Idx_High
                Else
                    Return Idx_Low
                End If
            Case 1

                If t < GetTicks(Idx_Low, FirstDate, Interval) Then
                    Return Idx_Low
                ElseIf t > GetTicks(Idx_High, FirstDate, Interval) Then
                    Return -1
                Else
                    Return Idx_High
                End If
        End Select

        ' Reached only for flag 0 with no exact match.
        Return -1
    End Function
    ''' <summary>
    ''' Timestamp of sample Index, found by adding Index times Interval seconds to the first
    ''' sample's time.
    ''' </summary>
    Private Shared Function GetTicks(ByVal Index As Integer, _
                                     ByVal FirstDataDate As Date, _
                                     ByVal Interval As Integer) As Long
        Return FirstDataDate.AddSeconds(Index * Interval).Ticks
    End Function

    ''' <summary>
    ''' Earliest FirstDate of all channels, cut to its date; no channels gives Nothing, which is the
    ''' default Date.
    ''' </summary>
    Public Overrides ReadOnly Property OldestDate() As Date
        Get
            If Me.MemberList Is Nothing OrElse Me.MemberList.Count = 0 Then Return Nothing

            Dim d As Date = Date.MaxValue
            For Each dm In Me.MemberList
                If dm.FirstDate < d Then d = dm.FirstDate
            Next
            Return d.Date
        End Get
    End Property

    ''' <summary>
    ''' Latest LastDate of all channels, cut to its date.
    ''' </summary>
    Public Overrides ReadOnly Property NewestDate() As Date
        Get
            If Me.MemberList Is Nothing OrElse Me.MemberList.Count = 0 Then Return Nothing

            Dim d As Date = Date.MinValue
            For Each dm In Me.MemberList
                If d < dm.LastDate Then d = dm.LastDate
            Next
            Return d.Date
        End Get
    End Property

    ''' <summary>
    ''' Smallest LastDate among the given members, cut to its date; each member is found through
    ''' SearchDataMiniMember.
    ''' </summary>
    Public Overrides Function GetSmallestNewDate(ByVal MemberList As List(Of ClassRecMember)) As Date
        If MemberList Is Nothing OrElse MemberList.Count = 0 Then Return Nothing

        Dim d As Date = Date.MaxValue
        For Each rm In MemberList
            Dim dm = Me.SearchDataMiniMember(rm)
            If dm.LastDate < d Then d = dm.LastDate
        Next
        Return d.Date
    End Function
    ''' <summary>
    ''' Largest LastDate among the given members, cut to its date.
    ''' </summary>
    Public Overrides Function GetBiggestNewDate(ByVal MemberList As List(Of ClassRecMember)) As Date
        If MemberList Is Nothing OrElse MemberList.Count = 0 Then Return Nothing

        Dim d As Date = Date.MinValue
        For Each rm In MemberList
            Dim dm = Me.SearchDataMiniMember(rm)
            If d < dm.LastDate Then d = dm.LastDate
        Next
        Return d.Date
    End Function

    ''' <summary>
    ''' Smallest FirstDate among the given members, cut to its date.
    ''' </summary>
    Public Overrides Function GetSmallestOldDate(ByVal MemberList As List(Of ClassRecMember)) As Date
        If MemberList Is Nothing OrElse MemberList.Count = 0 Then Return Nothing

        Dim d As Date = Date.MaxValue
        For Each rm In MemberList
            Dim dm = Me.SearchDataMiniMember(rm)
            If dm.FirstDate < d Then d = dm.FirstDate
        Next
        Return d.Date
    End Function


    ''' <summary>
    ''' The path given to the constructor, or empty if none was given.
    ''' </summary>
    Public Overrides ReadOnly Property ReadFileFullName() As String
        Get
            Return Me.FileName
        End Get
    End Property


End Class
