Imports System.IO
Imports Brilavel.SmartSite.Data
Imports Brilavel.SmartSite.MainObject
Imports Xunit

''' <summary>A 2354 card folder read into a record by 014's Class2354bin, as 008's Form2354ReadCF starts it.</summary>
Public Class Read2354CFTests

    ''' <summary>Big-endian bytes of each value (Short, Integer or Single), as the 2354 writes them.</summary>
    Private Shared Function BE(ParamArray v() As Object) As Byte()
        Dim l As New List(Of Byte)
        For Each x As Object In v
            Dim b As Byte() = If(TypeOf x Is Short, BitConverter.GetBytes(CShort(x)), If(TypeOf x Is Single, BitConverter.GetBytes(CSng(x)), BitConverter.GetBytes(CInt(x))))
            Array.Reverse(b)
            l.AddRange(b)
        Next
        Return l.ToArray()
    End Function

    ''' <summary>A card folder with the settings of module 01_01 (a 2301 with two members) and a month folder.</summary>
    Private Shared Function NewCard() As String
        Dim card As String = Path.Combine(Path.GetTempPath(), "card" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(card, "SET"))
        Directory.CreateDirectory(Path.Combine(card, "Y2026_12"))
        File.WriteAllLines(Path.Combine(card, "SET", "master.ini"), {"2354,1,1,0,0", "1,1,0,2,BOILER,0,0"})
        File.WriteAllLines(Path.Combine(card, "SET", "01_01.ini"), {"M,1,2", "I,60", "N,2301", "C,BOILER", "-", "Voltage,V,ch1,,0,3", "Temp,C,ch2,,0,2"})
        Return card
    End Function

    ''' <summary>One day's file of module 01_01: two records a minute apart from the given start.</summary>
    Private Shared Sub WriteDay(card As String, name As String, start As Date)
        ' Header: version, start, members, interval, ComID, ModuleID, type, ClassID, ClassSize; then 64 flag and 12 dummy bytes.
        Dim bin As New List(Of Byte)(BE(1S, CInt(DateDiff(DateInterval.Second, #1/1/2000#, start)), 2S, 60S, 1S, 1S, 0S, 100S, 8S))
        bin.Add(3) : bin.AddRange(New Byte(74) {})
        bin.AddRange(BE(1.5F, 25.25F, 2.5F, 26.5F))
        File.WriteAllBytes(Path.Combine(card, "Y2026_12", name), bin.ToArray())
    End Sub

    ''' <summary>Runs the conversion job and waits for its completion; returns its result.</summary>
    Private Shared Function ReadCard(setting As ClassSystemSetting.Class2354DataRead, sm As ClassSystemManager) As Boolean
        Dim conv As New Class2354bin(setting, sm)
        Dim done As New Threading.ManualResetEvent(False), ok As Boolean
        AddHandler conv.JobCompleted, Sub(r, e)
                                          ok = r
                                          done.Set()
                                      End Sub
        Assert.True(conv.PreCheck("", New ClassHrpFile.ClassModuleInfo(-1) {}))
        conv.StartDataRead()
        Assert.True(done.WaitOne(30000))
        Return ok
    End Function

    <Fact>
    Public Sub CardFolderBecomesRecordWithItsValues()
        StartSim()
        Dim sm As New ClassSystemManager("T" & Guid.NewGuid().ToString("N").Substring(0, 8), False, Nothing)
        Dim card As String = NewCard()
        WriteDay(card, "D15_01_01.BIN", #12/15/2026 10:00:00 AM#)

        Dim hrp As String = Path.Combine(card, "rec.hrp")
        Dim ok As Boolean = ReadCard(New ClassSystemSetting.Class2354DataRead With {.RecFolder = card, .HrpFile = hrp}, sm)
        Assert.True(ok)

        Dim rows As String() = File.ReadAllLines(Path.Combine(card, "rec", "Y2026_12", "D15_01_01.csv"))
        Assert.Equal({"10:00:00,1.5,25.25", "10:01:00,2.5,26.5"}, rows.Skip(rows.Length - 2).ToArray())
        Dim info As ClassHrpFile.ClassModuleInfo = Assert.Single(New ClassHrpFile(hrp, ok).GetModuleInfoList())
        Assert.Equal(#12/15/2026#, info.StartDate)
        Directory.Delete(card, True)
        Directory.Delete(sm.GetConfigurationPath(False), True)
    End Sub

    <Fact>
    Public Sub PeriodStartingLateInADayStillConvertsTheLastDay()
        StartSim()
        Dim sm As New ClassSystemManager("T" & Guid.NewGuid().ToString("N").Substring(0, 8), False, Nothing)
        Dim card As String = NewCard()
        WriteDay(card, "D15_01_01.BIN", #12/15/2026 10:00:00 AM#)
        WriteDay(card, "D16_01_01.BIN", #12/16/2026 12:00:00 AM#)

        ' The period starts at noon of the first day and ends at noon of the last.
        Assert.True(ReadCard(New ClassSystemSetting.Class2354DataRead With {.RecFolder = card, .HrpFile = Path.Combine(card, "rec.hrp"),
                            .OptionEnabled = True, .StartDate = #12/15/2026 12:00:00 PM#, .StopDate = #12/16/2026 12:00:00 PM#}, sm))

        Dim rows As String() = File.ReadAllLines(Path.Combine(card, "rec", "Y2026_12", "D16_01_01.csv"))
        Assert.Equal({"00:00:00,1.5,25.25", "00:01:00,2.5,26.5"}, rows.Skip(rows.Length - 2).ToArray())
        Directory.Delete(card, True)
        Directory.Delete(sm.GetConfigurationPath(False), True)
    End Sub

End Class
