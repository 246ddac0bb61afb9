Imports System.IO
Imports Brilavel.SmartSite.Data
Imports Xunit

''' <summary>
''' xUnit creates a new instance for each test, so each test gets its own empty temporary folder,
''' which Dispose removes with everything in it.
''' </summary>
Public Class DataReaderTests
    Implements IDisposable
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "DataTests_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Day As New Date(2024, 5, 6)

    Public Sub New()
        Directory.CreateDirectory(Dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Dir, True)
    End Sub

    Private Function Write(ByVal RelPath As String, ByVal ParamArray Lines() As String) As String
        Dim f As String = Path.Combine(Dir, RelPath)
        Directory.CreateDirectory(Path.GetDirectoryName(f))
        ' Lines are joined with CRLF and a final CRLF is added, so the last line ends like the
        ' others.
        File.WriteAllText(f, String.Join(vbCrLf, Lines) & vbCrLf)
        Return f
    End Function

    ''' <summary>Opens a record through the program's factory and reads one day of every member.</summary>
    Private Function ReadDay(ByVal RecName As String, ByVal ExpectedMembers As Integer) As List(Of ClassRecMember)
        ' This drives the reader through the sequence the tests rely on: count members, set the
        ' read mode, fetch and describe the members, give each a data store, then read a single
        ' day with from equal to to.
        Dim dr As IDataReader = ModuleDataReader.CreateDataReader(RecName)
        Assert.Equal(ExpectedMembers, dr.CreateMember())
        dr.ReadMode = IDataReader.idrReadMode.The0HourIsToday
        Dim Members As List(Of ClassRecMember) = dr.GetAllMember()
        dr.ReadMemberInfo(Members)
        Members.ForEach(Sub(m) m.CreateMeasData())
        dr.ReadData(Members, Day, Day)
        Return Members
    End Function

    <Fact>
    Public Sub HrpRecordIsReadThroughHiViewer()
        ' The hrp line carries the ComID 1, ModuleID 2, ModuleType 10 and two members that
        ' HrpFileKeepsACommentWithAComma writes, and the data CSV is named D<day>_01_02 to match.
        Dim hrp As String = Write("Site.hrp", "SmartSite,1,1", "1,2,10,2,""ModA"",#2024-05-06 00:00:00")
        Write("Site/Y2024_05/D06_01_02.csv",
              "BRILAVEL 2300s File Format Version,4", "Date,2024-05-06", "Interval,60", "Kind,2300", "Comment,ModA", "",
              "Attribute,Inst,Inst", "Unit,V,A", "Time,Volt,Amp",
              "10:00:00,1.5,-2", "10:01:00,2.5,", "10:02:00,3.25,4E+01")
        Dim m As List(Of ClassRecMember) = ReadDay(hrp, 2)

        Assert.Equal("A", m(1).UnitWithoutExp)
        ' The Time column gives each sample its time on the file's day; 4E+01 in the third row is
        ' read as 40.
        Assert.Equal({1.5F, 2.5F, 3.25F}, m(0).MeasData.CHMeasData.Select(Function(p) p.Value))
        Assert.Equal({Day.AddHours(10), Day.AddHours(10).AddMinutes(1), Day.AddHours(10).AddMinutes(2)},
                     m(0).MeasData.CHMeasData.Select(Function(p) p.MeasDate))
        ' The empty field is no data.
        Assert.Equal({-2.0F, 40.0F}, m(1).MeasData.CHMeasData.Select(Function(p) p.Value))
        ' Asking the indexer for the 10:01 slot of the member whose field was empty gives NaN, not
        ' zero.
        Assert.True(Single.IsNaN(m(1).MeasData(Day.AddHours(10).AddMinutes(1))))
    End Sub

    <Fact>
    Public Sub Csv3169RecordIsRead()
        ' Blank lines pad the header before the INTERVAL and column rows, and the expected
        ' Interval of 60 shows that 1min is read as seconds. Only the two value columns after
        ' STATUS become members.
        Dim csv As String = Write("Rec.csv",
              "BRILAVEL 3169-20", "SERIAL,123", "CIRCUIT,1", "", "", "", "", "INTERVAL,1min", "", "", "", "", "",
              "DATE,TIME,ELAPSED,STATUS,U1_INST[V],I1_AVE[A]",
              "2024/05/06,10:00:00,0,0,100.5,2.25",
              "2024/05/06,10:01:00,60,0,101,2.5")
        Dim m As List(Of ClassRecMember) = ReadDay(csv, 2)

        Assert.Equal(60, m(0).Interval)
        Assert.Equal({100.5F, 101.0F}, m(0).MeasData.CHMeasData.Select(Function(p) p.Value))
        Assert.Equal({2.25F, 2.5F}, m(1).MeasData.CHMeasData.Select(Function(p) p.Value))
        Assert.Equal(Day.AddHours(10).AddMinutes(1), m(1).MeasData.LastDate)
    End Sub

    ''' <summary>
    ''' BitConverter gives host byte order, so reversing yields big-endian bytes on a little-endian
    ''' host. The array is reversed in place, so each caller passes a fresh one from GetBytes.
    ''' </summary>
    Private Shared Sub BE(ByVal bw As BinaryWriter, ByVal b() As Byte)
        Array.Reverse(b)
        bw.Write(b)
    End Sub

    <Fact>
    Public Sub Bin2354RecordIsConvertedAndRead()
        ' master.ini declares ComID 1 and ModuleID 3 with two members, and the module's own file
        ' is named 01_03 after that pair. The third field of each member line becomes the member
        ' comment.
        Write("CF/SET/master.ini", "2354,1,0,0,0", "1,3,10,2,ModB,0,0")
        Write("CF/SET/01_03.ini", "[Module config.]", "Interval,60", "x,0", "Comment,ModB", "[Member config.]",
              "Inst,V,Volt,0,0,1", "Inst,A,Amp,0,0,2")
        Dim f As String = Path.Combine(Dir, "CF/Y2024_05/D06_01_03.bin")
        Directory.CreateDirectory(Path.GetDirectoryName(f))
        Using bw As New BinaryWriter(File.Create(f))
            BE(bw, BitConverter.GetBytes(CShort(1)))                                        ' version
            ' The start time is the whole seconds since the base date built on this line, stored
            ' as a 32-bit Integer.
            BE(bw, BitConverter.GetBytes(CInt((Day.AddHours(10) - New Date(2000, 1, 1)).TotalSeconds)))
            ' The header is 2 + 4 + 7 × 2 = 20 bytes, so the enabled bitmap starts at offset 20. A
            ' size of 8 is two members of 4-byte Single.
            For Each v As Short In {2, 60, 1, 3, 10, 103, 8}                                 ' members, interval, ComID, ModuleID, type, class, size
                BE(bw, BitConverter.GetBytes(v))
            Next
            bw.Write(New Byte(75) {})                                                        ' enabled bitmap (64) and 12 spare
            ' Byte value 3 sets bits 0 and 1, and the writer then seeks back to the end before
            ' appending data.
            bw.Seek(20, SeekOrigin.Begin) : bw.Write(CByte(3)) : bw.Seek(0, SeekOrigin.End)  ' slots 0 and 1 enabled
            ' Six values at two per record make three records one interval apart: 10:00, 10:01
            ' (all NaN) and 10:02, each in member order.
            For Each v As Single In {1.5F, -3.0F, Single.NaN, Single.NaN, 2.0F, 7.5F}
                BE(bw, BitConverter.GetBytes(v))
            Next
        End Using
        Dim m As List(Of ClassRecMember) = ReadDay(Path.Combine(Dir, "CF"), 2)

        Assert.Equal("Amp", m(1).Comment)
        ' The all-NaN record is skipped but its time slot still passes.
        Assert.Equal({Day.AddHours(10), Day.AddHours(10).AddMinutes(2)}, m(0).MeasData.CHMeasData.Select(Function(p) p.MeasDate))
        Assert.Equal({-3.0F, 7.5F}, m(1).MeasData.CHMeasData.Select(Function(p) p.Value))
    End Sub

    <Fact>
    Public Sub MeasChDataCalculatesOverRange()
        Dim d As New ClassMeasCHData(Nothing, False, -1)
        For Each v As Integer In {3, 1, 5}
            d.Add(New ClassPlotData(v, Day.AddMinutes(v)))                                   ' out of order: kept sorted
        Next
        d.Add(New ClassPlotData(100, Day.AddMinutes(9)))
        ' The range is passed end first, yet the points at minutes 1, 3 and 5 still count, giving
        ' an average of (1 + 3 + 5) / 3 = 3, while the 100 at minute 9 falls outside.
        Dim r As ClassMeasCHData.StructCalcData = d.GetCalcData(Day.AddMinutes(5), Day.AddMinutes(1))

        Assert.Equal(3, r.DataCount)
        Assert.Equal(1.0F, r.Min)
        Assert.Equal(5.0F, r.Max)
        Assert.Equal(3.0F, r.Ave)
        Assert.Equal(Day.AddMinutes(5), r.MaxDate)
        Assert.Equal(0, d.GetCalcData(Day.AddMinutes(6), Day.AddMinutes(8)).DataCount)
        ' The sorted minutes are 1, 3, 5 and 9: the first at or after 4 is index 2 (minute 5), and
        ' the last at or before 4 is index 1 (minute 3).
        Assert.Equal(2, d.GetIndexSameOrMore(Day.AddMinutes(4)))
        Assert.Equal(1, d.GetIndexLessOrSame(Day.AddMinutes(4)))
    End Sub

    ''' <summary>
    ''' This works like ReadDay but stops before setting a read mode or reading data, so tests keep
    ''' the reader's default mode and choose what to read.
    ''' </summary>
    Private Function Open(ByVal RecName As String, ByVal ExpectedMembers As Integer) As IDataReader
        Dim dr As IDataReader = ModuleDataReader.CreateDataReader(RecName)
        Assert.Equal(ExpectedMembers, dr.CreateMember())
        Dim Members As List(Of ClassRecMember) = dr.GetAllMember()
        dr.ReadMemberInfo(Members)
        Members.ForEach(Sub(m) m.CreateMeasData())
        Return dr
    End Function

    Private Function Write2300Record(ByVal Comment As String) As String
        Write("Site/Y2024_05/D06_01_02.csv",
              "BRILAVEL 2300s File Format Version,4", "Date,2024-05-06", "Interval,60", "Kind,2300", "Comment,ModA", "",
              "Attribute,Inst,Inst", "Unit,V,A", "Time,Volt,Amp",
              "10:00:00,1.5,-2", "10:01:00,2.5,1")
        ' The comment is wrapped in quotes so that a comma inside it stays part of one field.
        Return Write("Site.hrp", "SmartSite,1,1", "1,2,10,2,""" & Comment & """,#2024-05-06 00:00:00")
    End Function

    <Fact>
    Public Sub A2300ModuleCommentWithACommaKeepsTheStartDate()
        Dim dr As IDataReader = Open(Write2300Record("Line 1, north"), 2)
        ' Had the comma split the comment, the start date field would shift; instead the member's
        ' RecStartDate still equals the test day.
        Assert.Equal(Day, dr.GetAllMember()(0).RecStartDate)
    End Sub

    <Fact>
    Public Sub HrpFileKeepsACommentWithAComma()
        Dim hrp As String = Path.Combine(Dir, "Rec.hrp")
        Dim Info As New ClassHrpFile.ClassModuleInfo With {.ComID = 1, .ModuleID = 2, .ModuleType = 10, .RecMemberCount = 2,
                                                           .Comment = "Line 1, north", .StartDate = Day, .IsMeasRecord = True}
        Assert.True(ClassHrpFile.WriteHrpFile(New List(Of ClassHrpFile.ClassModuleInfo) From {Info}, hrp))

        Dim ok As Boolean
        Dim back As ClassHrpFile.ClassModuleInfo = Assert.Single(New ClassHrpFile(hrp, ok).GetModuleInfoList())
        Assert.True(ok)
        Assert.Equal("Line 1, north", back.Comment)
        Assert.Equal(Day, back.StartDate)
    End Sub

    <Fact>
    Public Sub A2300AlarmAfterAPartlyWrittenLineIsStillListed()
        Dim dr As IDataReader = Open(Write2300Record("ModA"), 2)
        ' The 10:30 line stops after the module comment. The expected list holds only 10:00 and
        ' 11:00, so the short line is dropped and reading continues past it.
        Write("Site/Y2024_05/Alarm/A06_01_02.csv", "Alarm,1",
              "10:00:00,1,ModA,Volt,,120,100,,V,info,1,1",
              "10:30:00,1,ModA",
              "11:00:00,1,ModA,Volt,,130,100,,V,info,1,1")
        Dim Members As List(Of ClassRecMember) = dr.GetAllMember()
        dr.ReadData(Members, Day, Day)

        Assert.Equal({Day.AddHours(10), Day.AddHours(11)}, dr.GetAlarmList(Members).Select(Function(a) a.AlarmItem.AlarmDate))
    End Sub

    Private Sub WriteBin(ByVal FileDay As Date, ByVal Start As Date, ByVal ParamArray Values() As Single)
        ' The file name pattern is the month folder Y<year>_<month> and then
        ' D<day>_<ComID>_<ModuleID>.bin, here with ComID 1 and ModuleID 3 to match master.ini.
        Dim f As String = Path.Combine(Dir, String.Format("CF/Y{0:yyyy}_{0:MM}/D{0:dd}_01_03.bin", FileDay))
        Directory.CreateDirectory(Path.GetDirectoryName(f))
        Using bw As New BinaryWriter(File.Create(f))
            BE(bw, BitConverter.GetBytes(CShort(1)))                                        ' version
            BE(bw, BitConverter.GetBytes(CInt((Start - New Date(2000, 1, 1)).TotalSeconds)))
            ' With one member, each record is a single 4-byte Single, so the size is 4.
            For Each v As Short In {1, 60, 1, 3, 10, 103, 4}                                 ' members, interval, ComID, ModuleID, type, class, size
                BE(bw, BitConverter.GetBytes(v))
            Next
            bw.Write(New Byte(75) {})                                                        ' enabled bitmap (64) and 12 spare
            bw.Seek(20, SeekOrigin.Begin) : bw.Write(CByte(1)) : bw.Seek(0, SeekOrigin.End)  ' slot 0 enabled
            For Each v As Single In Values
                BE(bw, BitConverter.GetBytes(v))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Bin2354NextDayIsReadAfterTheDayBefore()
        Write("CF/SET/master.ini", "2354,1,0,0,0", "1,3,10,1,ModB,0,0")
        Write("CF/SET/01_03.ini", "[Module config.]", "Interval,60", "x,0", "Comment,ModB", "[Member config.]",
              "Inst,V,Volt,0,0,1")
        ' The first file starts at 10:00 with two samples; the second starts at the next day's
        ' 00:00 with three, so its 3.0 is the midnight sample.
        WriteBin(Day, Day.AddHours(10), 1.0F, 2.0F)
        WriteBin(Day.AddDays(1), Day.AddDays(1), 3.0F, 4.0F, 5.0F)
        Dim dr As IDataReader = Open(Path.Combine(Dir, "CF"), 1)
        Dim m As ClassRecMember = dr.GetAllMember()(0)

        ' The default mode counts the next day's 00:00 sample to this day.
        m.ReadData(Day)
        m.ReadData(Day.AddDays(1))

        ' The value 3.0 appears once, so reading the next day after the day before does not add
        ' the midnight sample a second time.
        Assert.Equal({1.0F, 2.0F, 3.0F, 4.0F, 5.0F}, m.MeasData.CHMeasData.Select(Function(p) p.Value))
    End Sub
End Class
