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
End Class
