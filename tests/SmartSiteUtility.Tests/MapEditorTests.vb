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
        Dim Before As String = Main.System.GetConfigurationName()
        Dim Name As String = "M" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Main.Answers.Enqueue(Name)
        Main.Menu("MenuFileNew").PerformClick()
        Main.Pump(Function() Main.System.GetConfigurationName() = Name)

        ' Drives the modal editor; the fixture answers its "save?" with Yes.
        Dim Stage As Integer = 0
        Dim Until As Date = Now.AddSeconds(40)
        Dim Editor As New Timer With {.Interval = 100}
        AddHandler Editor.Tick, Sub()
                                    Dim f As MapEditorFunctionFrm = Application.OpenForms.OfType(Of MapEditorFunctionFrm)().FirstOrDefault()
                                    If f Is Nothing Then Return
                                    Dim Click As Action(Of String) = Sub(t) f.BeginInvoke(New Action(AddressOf f.Controls.OfType(Of Button)().First(Function(b) b.Text = t).PerformClick))
                                    Dim Channels As CheckedListBox = f.Controls.OfType(Of CheckedListBox)().First()
                                    If Stage = 0 Then
                                        Click("Search") : Stage = 1
                                    ElseIf Stage = 1 AndAlso f.Controls.OfType(Of DataGridView)().First().Rows.Count > 0 Then
                                        Click("Connect") : Stage = 2
                                    ElseIf (Stage = 2 AndAlso Channels.Items.Count > 0 AndAlso Channels.Enabled) OrElse (Stage < 3 AndAlso Now > Until) Then
                                        For i As Integer = 0 To Channels.Items.Count - 1
                                            Channels.SetItemChecked(i, True)
                                        Next
                                        Click("Close") : Stage = 3
                                    End If
                                End Sub
        Editor.Start()
        Main.Menu("MenuFileMap").PerformClick()
        Editor.Dispose()
        Server.Stop()
        Try
            Assert.Contains(Main.System.GetAllMeasModule(), Function(m) ModuleHelper.GetModelName(m) = "LR8450" AndAlso ModuleHelper.GetSerialName(m) = "250101001")
        Finally
            Dim Dir As String = Main.System.GetConfigurationPath(False)
            Main.Form.ChangeModuleList(Before)
            Main.Pump(Function() Main.System IsNot Nothing AndAlso Main.System.GetConfigurationName() = Before)
            IO.Directory.Delete(Dir, True)
        End Try
    End Sub
End Class
