Imports System.IO
Imports Brilavel.SmartSite.Lib
Imports Xunit

Public Class ModuleSystemMendTests
    Private ReadOnly Home As String = Path.Combine(Path.GetTempPath(), "LibMendTests_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Home)
        SetHomePath(Home)
    End Sub

    ''' <summary>
    ''' Creates any missing parent folders first, because the backup folders do not exist yet in a
    ''' new home folder.
    ''' </summary>
    Private Shared Sub Put(ByVal FileName As String, ByVal Text As String)
        Directory.CreateDirectory(Path.GetDirectoryName(FileName))
        IO.File.WriteAllText(FileName, Text)
    End Sub

    <Fact>
    Public Sub TheOriginalBadFileIsKeptWhenEveryFallbackIsBadToo()
        Dim file As String = HomePathYen & "RecordSettings\Sample.xml"
        Put(file, "<original")
        ' Three fallback copies are written beside the settings file, all of them broken as well.
        Put(HomePathYen & "backup\same\recordsettings\sample.xml", "<same")
        Put(HomePathYen & "backup\prev\recordsettings\sample.xml", "<prev")
        Put(HomePathYen & "InitialRecSettings\Sample.xml", "<initial")

        Dim index As Integer = -1
        Assert.Null(ObjectDeserialize(file, GetType(SampleSetting), index))
        ' With every source broken, the result is expected to be Nothing and index to be 4.
        Assert.Equal(4, index)

        ' The first broken file is expected to be set aside unchanged, as the only file anywhere
        ' under ErrorSettings\org.
        Dim org As String = Assert.Single(Directory.GetFiles(Path.Combine(Home, "ErrorSettings", "org"), "*", SearchOption.AllDirectories))
        Assert.Equal("<original", IO.File.ReadAllText(org))
    End Sub
End Class
