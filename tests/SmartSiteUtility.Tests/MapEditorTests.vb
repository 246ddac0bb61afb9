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

    ''' <summary>
    ''' Connect with a ticked instrument added by an address where nothing answers (no model or serial known): the
    ''' "not connected" list names it by its address and port.
    ''' </summary>
    <Fact>
    Public Sub MapEditorNamesAnInstrumentThatCannotBeReachedByItsAddressAndPort()
        Dim Detail As String = Nothing
        Dim Stage As Integer = 0
        Dim Until As Date = Now.AddSeconds(40)
        Dim Before As String = Main.NewList("U")
        Dim Editor As New Timer With {.Interval = 100}
        AddHandler Editor.Tick, Sub()
                                    Dim f As MapEditorFunctionFrm = Application.OpenForms.OfType(Of MapEditorFunctionFrm)().FirstOrDefault()
                                    If f Is Nothing Then Return
                                    Dim Click As Action(Of String) = Sub(t) f.BeginInvoke(New Action(AddressOf f.Controls.OfType(Of Button)().First(Function(b) b.Text = t).PerformClick))
                                    Dim Grid As DataGridView = f.Controls.OfType(Of DataGridView)().First()
                                    Dim Question As MessageDetailFrm = Application.OpenForms.OfType(Of MessageDetailFrm)().FirstOrDefault()
                                    If Stage = 0 Then
                                        f.Controls.OfType(Of TextBox)().First().Text = "127.0.0.2"
                                        f.Controls.OfType(Of TextBox)().Last().Text = "8932"
                                        Click("Add") : Stage = 1
                                    ElseIf Stage = 1 AndAlso Grid.Rows.Count > 0 AndAlso CStr(Grid.Rows(0).Cells("IP").Value) = "127.0.0.2" Then
                                        Grid.Rows(0).Cells(0).Value = True
                                        Click("Connect") : Stage = 2
                                    ElseIf Stage = 2 AndAlso Question IsNot Nothing Then
                                        Detail = Question.Controls.OfType(Of TextBox)().First().Text
                                        Question.BeginInvoke(New Action(AddressOf CType(Question.CancelButton, Button).PerformClick))
                                        Stage = 3
                                    ElseIf (Stage = 3 AndAlso Question Is Nothing) OrElse (Stage < 3 AndAlso Now > Until) Then
                                        Click("Delete") : Click("Close") : Stage = 4
                                    End If
                                End Sub
        Editor.Start()
        Main.Menu("MenuFileMap").PerformClick()
        Editor.Dispose()
        Try
            Assert.Contains("127.0.0.2:8932", Detail)
        Finally
            Main.RestoreList(Before)
        End Try
    End Sub
End Class
