Imports System.IO
Imports Brilavel.SmartSite.MainObject
Imports Xunit
Imports Res = Brilavel.SmartSite.MainObject.My.Resources.Res_Class2321

''' <summary>The Lo and Hi judge files that 014's Class2321WvData makes from an area file.</summary>
Public Class Class2321WvDataMendTests

    <Fact>
    Public Sub LoAndHiJudgeFilesCarryTheirOwnComment()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "area" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim area As String = Path.Combine(dir, "area.txt")
        ' Five header lines (count, full-scale ratio, scaling A and B, sampling), then wave, Lo and Hi per line.
        File.WriteAllLines(area, {"# Area file", "-", "2,1600,1,0,0", "", "-", "0,-1,1", "0,-1,1"})

        Dim made As String() = Class2321WvData.MakeAreaFile(area)
        Assert.NotNull(made)
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding("shift_jis")
        Dim lo As String = sjis.GetString(File.ReadAllBytes(made(1)))
        Dim hi As String = sjis.GetString(File.ReadAllBytes(made(2)))
        Assert.EndsWith("_Lo.mem", made(1))
        Assert.Contains(Res.Res_AreaLoValComment, lo)
        Assert.DoesNotContain(Res.Res_AreaHiValComment, lo)
        Assert.Contains(Res.Res_AreaHiValComment, hi)
        Assert.DoesNotContain(Res.Res_AreaLoValComment, hi)
        Directory.Delete(dir, True)
    End Sub

End Class
