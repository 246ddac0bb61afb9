Imports Brilavel.SmartSite.Lib
Imports Xunit

Public Class ClassCompressMendTests
    <Fact>
    Public Sub AnEmptyFileListIsRefused()
        ' An empty list of file names must make LhaArchive return False.
        Assert.False(ClassCompress.LhaArchive(New List(Of String)))
    End Sub
End Class
