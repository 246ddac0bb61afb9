Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports BRILAVEL.GENNECT.Communication
Imports BRILAVEL.GENNECT.One.Common.IpcCommunication.Guids
Imports Brilavel.SmartSite.MainObject
Imports InstrumentStandIn
Imports SmartSiteUtility
Imports Xunit

Partial Public Class MainWindowTests

    ''' <summary>
    ''' Started by the host (GennectGuid, GennectRootDir): while an instrument of the list is monitored, an alarm of
    ''' its PC limit files the buffered values as a logging data set under the root folder and sends its header.
    ''' </summary>
    <Fact>
    Public Sub AnAlarmWhileMonitoringIsFiledAsALoggingDataSetAndItsHeaderSentToTheHost()
        Dim Host As New TcpListener(IPAddress.Loopback, 0)
        Host.Start()
        Dim Line As Task(Of String) = Task.Run(Function() New StreamReader(Host.AcceptTcpClient().GetStream()).ReadLine())
        Environment.SetEnvironmentVariable("GENNECT_IPC_PORT", CStr(CType(Host.LocalEndpoint, IPEndPoint).Port))
        Dim Root As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        ' What SysMain reads from "GennectGuid::4242 GennectRootDir::<Root>".
        GennectGlobalVariable.IpcGuidReceiver = New IpcGuidReceiver(4242, GennectGlobalVariable.ParentAppFriendlyName)
        GennectGlobalVariable.DataRootDir = Root
        Dim Server As New InstrumentServer("LR8450", "250101002", "CH1:Voltage:V:1.5", 0)
        Server.Start()
        Settings_BrilavelCommunicationLib.Default.ScanAddresses = "127.0.0.1"
        Settings_BrilavelCommunicationLib.Default.jsonPortDefine = "{""ports"":[{""model"":""LR8450"",""port"":" & Server.Port & "}]}"
        Dim Before As String = Main.NewList("G")

        ' The map editor adds the instrument (search, connect, tick its channel, close); the monitoring start and stop dialogs get OK.
        Dim Editor As Timer = Main.DriveMapEditor()
        Main.Menu("MenuFileMap").PerformClick()
        Dim Dialogs As Timer = Main.AnswerMonitorDialogs()
        Try
            Dim m As ClassMeasModule = Main.System.GetAllMeasModule()(0)
            m.SetPcAlarmHiLoValue(m.MeasMember(0), 1, 1)        ' /SIM swings the value around its limits
            Main.Menu("MenuMonitorStart").PerformClick()
            Main.Pump(Function() Line.IsCompleted)
            Main.Menu("MenuMonitorStart").PerformClick()
            Main.Pump(Function() Not Main.System.IsMonitoring())

            Assert.True(Line.IsCompleted, "no message reached the host")
            Dim Folder As String = Regex.Match(Line.Result, """folder"":""([^""]+)""").Groups(1).Value
            Assert.Contains("""message_type"":""common_header""", Line.Result)
            Assert.Contains("""receiver_process_id"":4242", Line.Result)
            Assert.Contains("""type"":""logging""", Line.Result)
            Assert.True(File.Exists(Path.Combine(Root, Folder, "logging.json")))
        Finally
            Dialogs.Dispose()
            Editor.Dispose()
            Server.Stop()
            Host.Stop()
            GennectGlobalVariable.IpcGuidReceiver = Nothing
            GennectGlobalVariable.DataRootDir = Nothing
            Environment.SetEnvironmentVariable("GENNECT_IPC_PORT", Nothing)
            Main.RestoreList(Before)
            If Directory.Exists(Root) Then Directory.Delete(Root, True)
        End Try
    End Sub
End Class
