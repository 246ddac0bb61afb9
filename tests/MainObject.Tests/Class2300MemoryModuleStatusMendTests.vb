Imports Brilavel.SmartSite.MainObject
Imports Xunit

Public Class Class2300MemoryModuleStatusMendTests

    <Fact>
    Public Sub DebugDataGivesCardCapacity()
        Dim status As New Module2354.Class2300MemoryModuleStatus
        ' SetDebugData fills the card figures, so the unit then reports 200 MB available out of
        ' 256 MB total.
        status.SetDebugData()
        Assert.Equal(200UL, status.CFAvailable_MB)
        Assert.Equal(256UL, status.CFTotal_MB)
    End Sub

End Class
