Imports System.IO
Imports System.Text
Imports Brilavel.SmartSite.Lib
Imports Xunit

' ModuleSystem keeps HomePath and the log buffer in shared state, so these tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Holds plain public fields so that ObjectSerialize can write both values and ObjectDeserialize
''' can read them back. The settings tests in this file and in ModuleSystemMendTests use it.
''' </summary>
Public Class SampleSetting
    Public Name As String
    Public Value As Integer
End Class

Public Class ModuleSystemTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, and the Guid gives each instance its own folder
    ''' under the temp path, so files from one test never reach another.
    ''' </summary>
    Private ReadOnly Home As String = Path.Combine(Path.GetTempPath(), "LibTests_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Home)
        ' HomePath is shared state, so each test points it at its own folder before it runs.
        SetHomePath(Home)
    End Sub

    <Fact>
    Public Sub SettingsRoundTripAndABrokenFileComesBackFromTheSameBackup()
        Dim file As String = HomePathYen & "RecordSettings\Sample.xml"
        Assert.True(ObjectSerialize(file, New SampleSetting With {.Name = "A", .Value = 5}))
        Dim index As Integer = -1
        ' index reports which source the object came from; 0 is expected when the file itself can
        ' be read.
        Assert.Equal(5, DirectCast(ObjectDeserialize(file, GetType(SampleSetting), index), SampleSetting).Value)
        Assert.Equal(0, index)

        ' After the file is broken, the read must fall back to a copy made by the successful save
        ' above. The test expects that copy to be reported as index 1 and to still hold the Name
        ' "A".
        IO.File.WriteAllText(file, "<broken")
        Dim restored = DirectCast(ObjectDeserialize(file, GetType(SampleSetting), index), SampleSetting)
        Assert.Equal("A", restored.Name)
        Assert.Equal(1, index)
    End Sub

    <Fact>
    Public Sub OutLogWritesACsvLineInShiftJis()
        ClassLog.OutLog("記録開始", 0)
        ' OutLog is expected to create exactly one V_Log*.csv file in the log folder under the
        ' home folder.
        Dim files = Directory.GetFiles(Path.Combine(Home, "log"), "V_Log*.csv")
        Dim lines = IO.File.ReadAllLines(Assert.Single(files), Encoding.GetEncoding("shift-jis"))
        ' The expected line is a time stamp, then the second argument, then the text, separated by
        ' a comma and a space. Last is used because the file may hold more than one line.
        Assert.Matches("^\d\d:\d\d:\d\d, 0, 記録開始$", lines.Last())
    End Sub

    <Fact>
    Public Sub IniValuesAreWrittenAndReadBack()
        Dim ini As String = Path.Combine(Home, "SSUtil.ini")
        WriteIniFile(ini, "Comm", "Port", "50002")
        WriteIniFile(ini, "Comm", "Retry", "3")
        ' Writing Port a second time must replace its value, not add a second key.
        WriteIniFile(ini, "Comm", "Port", "50001")
        ' Section and key names are matched without regard to case, so "comm" and "PORT" find
        ' "Comm" and "Port".
        Assert.Equal("50001", ReadIniFile(ini, "comm", "PORT", ""))
        Assert.Equal("3", ReadIniFile(ini, "Comm", "Retry", ""))
        Assert.Equal("none", ReadIniFile(ini, "Comm", "Missing", "none"))
    End Sub

    <Fact>
    Public Sub TwipsBecomePixelsAtTheScreenDpi()
        ' A twip is 1/1440 inch, so at 96 pixels per inch 1440 twips give 96 pixels and 720 twips
        ' give 48. The test assumes the screen runs at 96 DPI.
        Assert.Equal(96, TwipsToPixelsX(Nothing, 1440))
        Assert.Equal(48, TwipsToPixelsY(Nothing, 720))
    End Sub
End Class

Public Class ValueTests
    <Fact>
    Public Sub ToYMDDropsTheTimeOfDay()
        ' The leap day keeps its date, and the time of day down to the milliseconds is cut off.
        Assert.Equal(New Date(2024, 2, 29), ToYMD(New Date(2024, 2, 29, 23, 59, 59, 999)))
    End Sub

    <Fact>
    Public Sub DewPointOfTwentyDegreesAtHalfHumidity()
        ' The expected dew point for 20 degrees at 50 percent humidity, compared after rounding to
        ' one decimal.
        Assert.Equal(9.3, Math.Round(New ClassDewPointTemperature().CalcTD(20, 50), 1))
    End Sub

    <Fact>
    Public Sub LeastCommonMultipleOfTwelveAndEighteen()
        ' 12 = 2*2*3 and 18 = 2*3*3, so the least common multiple is 2*2*3*3 = 36.
        Assert.Equal(36, LeastCommonMultiple(12, 18))
    End Sub

    <Fact>
    Public Sub BigEndianRoundTrip()
        Dim ms As New MemoryStream()
        Dim bw As New BinaryWriterBE(ms)
        ' A big-endian write puts the high byte first, so &H1234 becomes &H12 then &H34, and the
        ' single byte 7 follows unchanged.
        bw.Write(CShort(&H1234))
        bw.Write(CByte(7))
        bw.Flush()
        Assert.Equal(New Byte() {&H12, &H34, 7}, ms.ToArray())

        ' The bytes 0,0,1,0 read as a big-endian Int32 give 256, and &H3F,&H80,0,0 is IEEE 754
        ' single-precision 1.0.
        Dim br As New BinaryReaderBE(New MemoryStream(New Byte() {&H12, &H34, 0, 0, 1, 0, &H3F, &H80, 0, 0}))
        Assert.Equal(CShort(&H1234), br.ReadInt16())
        Assert.Equal(256, br.ReadInt32())
        Assert.Equal(1.0F, br.ReadSingle())
    End Sub

    <Fact>
    Public Sub IpAddressAndFileNameChecks()
        Assert.True(CheckIpAddressString("192.168.0.10"))
        ' 256 lies outside the 0-255 range of an octet, and three parts are too few, so both
        ' strings are refused.
        Assert.False(CheckIpAddressString("192.168.0.256"))
        Assert.False(CheckIpAddressString("10.0.0"))

        Dim msg As String = Nothing
        Assert.True(CheckFileNameString("Data_01.csv", False, msg))
        ' A name with nothing before its extension is refused, and so is a name containing a
        ' slash. After a refusal, msg is expected to hold the reason.
        Assert.False(CheckFileNameString(".csv", False, msg))
        Assert.False(CheckFileNameString("a/b.csv", False, msg))
        Assert.NotEmpty(msg)
    End Sub
End Class
