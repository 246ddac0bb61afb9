Imports Brilavel.SmartSite.MainObject
Imports SmartSiteUtility
Imports Xunit

Partial Public Class MainWindowTests

    ''' <summary>
    ''' The progress window for communication modules opens on a list that holds only a virtual COM port, which gets
    ''' no row.
    ''' </summary>
    <Fact>
    Public Sub CheckMessageWindowOpensOnOnlyAVirtualComPort()
        Dim Before As String = Main.NewList("V")
        Try
            Dim sm As ClassSystemManager = Main.System
            sm.InMapEditor = True
            sm.Close()
            Dim mm As ClassModuleManager = sm.GetModuleManager
            Dim vcom As ClassComModule = mm.AddModuleCom(SysDefine.MODULE_VCOM, mm.GetRouteTreeNode)
            sm.InMapEditor = False
            Using f As New SmartSiteUtility.FormCheckMsg(New ClassComModule() {vcom}, Nothing, True)
                f.Show()
                Assert.Equal(0, Main.Find(Of ListView)(f, "ListView1").Items.Count)
            End Using
        Finally
            Main.RestoreList(Before)
        End Try
    End Sub

End Class
