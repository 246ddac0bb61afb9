Imports BRILAVEL.GENNECT.Communication
Imports Brilavel.SmartSite.MainObject
Imports InstrumentStandIn
Imports MonitoringLibrary.XViews
Imports Xunit

Partial Public Class MainWindowTests

    ''' <summary>
    ''' File > Map with an instrument on this machine: search, connect, tick its channels, close and save.
    ''' The instrument is then a module of the list as read back from its files (the list reopens after the editor).
    ''' </summary>
    <Fact>
    Public Sub MapEditorAddsTheInstrumentFoundOnThisMachine()
        Dim Server As New InstrumentServer("LR8450", "250101001", "CH1:Voltage:V:1.5,CH2:Temperature:degC:25", 0)
        Server.Start()
        Settings_BrilavelCommunicationLib.Default.ScanAddresses = "127.0.0.1"
        Settings_BrilavelCommunicationLib.Default.jsonPortDefine = "{""ports"":[{""model"":""LR8450"",""port"":" & Server.Port & "}]}"
        Dim Before As String = Main.NewList("M")
        Dim Editor As Timer = Main.DriveMapEditor()
        Main.Menu("MenuFileMap").PerformClick()
        Editor.Dispose()
        Server.Stop()
        Try
            Assert.Contains(Main.System.GetAllMeasModule(), Function(m) ModuleHelper.GetModelName(m) = "LR8450" AndAlso ModuleHelper.GetSerialName(m) = "250101001")
        Finally
            Main.RestoreList(Before)
        End Try
    End Sub

    ''' <summary>
    ''' Two instruments added in two map editor passes (the second one tops the editor's list) keep their own model
    ''' and serial when the list is read back from its files: the start names the modules in ComID order.
    ''' </summary>
    <Fact>
    Public Sub TwoInstrumentsAddedInTwoEditorPassesAreNamedRightAfterTheListIsReloaded()
        Dim First As New InstrumentServer("LR8450", "250101001", "CH1:Voltage:V:1.5", 0)
        Dim Second As New InstrumentServer("LR8410", "240202002", "CH1:Voltage:V:2.5", 0)
        First.Start()
        Second.Start()
        Settings_BrilavelCommunicationLib.Default.ScanAddresses = "127.0.0.1"
        Dim Ports As String = "{""ports"":[{""model"":""LR8450"",""port"":" & First.Port & "}"
        Dim Before As String = Main.NewList("R")
        Try
            For Each Pass As Integer In {1, 2}
                Settings_BrilavelCommunicationLib.Default.jsonPortDefine = Ports & If(Pass = 2, ",{""model"":""LR8410"",""port"":" & Second.Port & "}", "") & "]}"
                Dim Editor As Timer = Main.DriveMapEditor(Pass)
                Main.Menu("MenuFileMap").PerformClick()
                Editor.Dispose()
            Next
            Dim Saved As ClassSystemManager = Main.System
            Main.Form.ChangeModuleList(Saved.GetConfigurationName())
            Main.Pump(Function() Main.System IsNot Nothing AndAlso Main.System IsNot Saved)
            Assert.Equal({"LR8450#250101001", "LR8410#240202002"}, Main.System.GetAllMeasModule().OrderBy(Function(m) m.ComID).Select(Function(m) ModuleHelper.GetModelName(m) & "#" & ModuleHelper.GetSerialName(m)))
        Finally
            First.Stop()
            Second.Stop()
            Main.RestoreList(Before)
        End Try
    End Sub
End Class
