' Lets the user pick a 2300-family communication module, reads its CAN baud rate, CAN monitoring
' interval and, for module types 9 and 16, its Modbus byte order, and writes changed values back;
' it also sends ASCII commands and GetAttributeAll requests to the module or its measurement
' modules. Every operation follows one pattern: a UI handler checks input, copies parameters into
' fields, disables controls through ControlEnabled and hands a worker routine plus a completion
' routine to ClassThreadComm. The worker opens the connection, talks, closes it and leaves results
' in shared fields such as CommOK, CanBps, Bytes and Count, which the completion routine reads.
' Continuous modes repeat until the Stop button sets fStop.
Imports SmartSiteUtility.My.Resources
Imports Res_Common = Brilavel.SmartSite.MainObject.My.Resources.Res_Common

Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite.Lib.ModuleString
Imports Brilavel.SmartSite.Lib.ModuleFormTool

Imports System.Text

Friend Class DialogMaintenance

    ''' <summary>
    ''' Index order equals the CAN rate value on the wire: Completed_GetSetting uses the read byte
    ''' as an index, so 0 selects Radio500k, 1 Radio250k and 2 Radio125k, and SendCANBps sends the
    ''' checked index back.
    ''' </summary>
    Private RadioCAN() As RadioButton
    ''' <summary>
    ''' Index 0 is little endian and 1 is big endian, matching the 0/1 that SendModbusEndian stores
    ''' and Completed_GetSetting uses as an index.
    ''' </summary>
    Private RadioEndian() As RadioButton

    Private SystemManager As ClassSystemManager

    ''' <summary>
    ''' Parallel to ComboComModule items, so a combo index picks the module object at the same
    ''' position.
    ''' </summary>
    Private ComList As New List(Of Class235x)
    ''' <summary>
    ''' Holds the measurement modules in ComboModule order shifted by one, because ComboModule item
    ''' 0 is the communication module itself.
    ''' </summary>
    Private MeasList As New List(Of Class2300MeasModule)

    ''' <summary>
    ''' The fields below are written by worker routines on the thread that ThreadObj starts and read
    ''' afterwards by completion or display routines.
    ''' </summary>
    Private ThreadObj As New ClassThreadComm
    Private SelectedComModule As Class235x
    Private CanBps As Byte
    Private ModbusEndian As Byte
    Private CanMonInterval As Byte
    Private CommOK As Boolean
    Private ModuleID, ClassID, InstID As Byte

    ''' <summary>
    ''' Filled by GetAttributeAll_AllBytes; Count is the number of valid bytes in Bytes.
    ''' </summary>
    Private Bytes As Byte()
    Private Count As Integer
    Private AsciiCmd As String

    ''' <summary>
    ''' Target module IDs for ASCII commands; ID 0 addresses the communication module itself.
    ''' </summary>
    Private SendIDList As New List(Of Integer)
    ''' <summary>
    ''' Set by the Stop button while a continuous loop runs; the worker checks it after each pass,
    ''' so the current pass still completes.
    ''' </summary>
    Private fStop As Boolean
    Private fContinue As Boolean
    ''' <summary>
    ''' Pass number shown in LabelCount, starting at 1 for the first pass.
    ''' </summary>
    Private ContCount As Integer

#Region "Constructor"
    Public Sub New(ByVal Sys As ClassSystemManager, ByVal Selected As Class235x)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        AutoScaleModeSetting(Me) '実行パソコンの論理サイズ設定に応じた自動スケール機能の無効化
        InitializeComponent()
        DefaultFontSetting(Me) '基本フォント設定

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        InitResources()

        RadioCAN = New RadioButton() {Radio500k, Radio250k, Radio125k}
        RadioEndian = New RadioButton() {RadioLittleEndian, RadioBigEndian}

        SystemManager = Sys

        '通信モジュールリスト作成
        For Each com As ClassComModule In SystemManager.GetAllComModule
            ' Only 2300 communication modules are offered, and each is added to the combo and
            ' ComList together so their indexes stay aligned.
            If SysDefine.Is2300ComModule(com.ModuleType) Then
                ComboComModule.Items.Add(SysDefine.MakeViewText(com))
                ComList.Add(com)
            End If
        Next

        '監視周期コンボボックス作成
        For i As Integer = 1 To 3
            ' Items are the intervals 1 to 3, so an interval value is its combo index plus one.
            ComboMonInterval.Items.Add(i.ToString)
        Next

        '任意コマンドリストアップ
        Dim cmds() As String = {"*idn?", ":start", ":stop", _
                                ":candebug?", ":candebugclear", ":fact:debug?", ":fact:landebug?", _
                                ":frh @VER"}                 'コマンドリスト
        For i As Integer = 0 To cmds.GetUpperBound(0)
            ComboCommand.Items.Add(cmds(i))
        Next
        ComboCommand.SelectedIndex = 0

        '初期選択
        ComboComModule.SelectedIndex = ComList.IndexOf(Selected)
    End Sub

#End Region

#Region "GUI"
    ''' <summary>
    ''' b switches everything; Force = False keeps the setting groups disabled while the module
    ''' picker and Cancel come back, as after a failed settings read. The Modbus group is also tied
    ''' to module type 9 or 16.
    ''' </summary>
    Private Sub ControlEnabled(ByVal b As Boolean, Optional ByVal Force As Boolean = True)
        GroupCAN.Enabled = b AndAlso Force
        GroupModbus.Enabled = b AndAlso Force AndAlso (SelectedComModule.ModuleType = 9 OrElse SelectedComModule.ModuleType = 16)
        GroupCommand.Enabled = b AndAlso Force
        GroupPacket.Enabled = b AndAlso Force

        PanelComModule.Enabled = b
        Cancel_Button.Enabled = b

    End Sub
#End Region

#Region "GUI Events"
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ComboComModule_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboComModule.SelectedIndexChanged
        SelectComModule(ComList(ComboComModule.SelectedIndex))
    End Sub

    Private Sub Radio1Module_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio1Module.CheckedChanged, RadioAll.CheckedChanged
        ' The module combo is only meaningful when a single target is chosen; RadioAll targets
        ' every module.
        ComboModule.Enabled = Radio1Module.Checked
    End Sub

    Private Sub ButtonCan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCan.Click
        SendCANBps()
    End Sub

    Private Sub ButtonModbus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonModbus.Click
        SendModbusEndian()
    End Sub

    Private Sub ButtonSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSend.Click
        SendAsciiCommand(False)
    End Sub

    Private Sub ComboCommand_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboCommand.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            SendAsciiCommand(False)
            e.Handled = True
        End If
    End Sub

    Private Sub ButtonContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonContinue.Click
        SendAsciiCommand(True)
    End Sub

    Private Sub ButtonGetAttr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGetAttr.Click
        GetAttributeAll(False)
    End Sub

    Private Sub ButtonContinue2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonContinue2.Click
        GetAttributeAll(True)
    End Sub
#End Region

#Region "Select Comm Event"
    ''' <summary>
    ''' Resets the dialog for the new module, then reads its settings in the background;
    ''' ControlEnabled(False, True) keeps everything locked until Completed_GetSetting runs.
    ''' </summary>
    Private Sub SelectComModule(ByVal c As Class235x)

        SelectedComModule = c

        '状態解除
        For Each ctl As Control In Me.Controls
            ' Unchecking every radio in the group boxes means a stale rate or byte order from the
            ' previous module stays unchecked if the new read fails.
            If TypeOf ctl Is GroupBox Then
                ctl.Enabled = False
                For Each ctl2 As Control In ctl.Controls
                    If TypeOf ctl2 Is RadioButton Then
                        DirectCast(ctl2, RadioButton).Checked = False
                    End If
                Next
            End If
        Next

        ' Checking this re-runs Radio1Module_CheckedChanged, which enables ComboModule.
        Radio1Module.Checked = True

        With ComboModule
            .Items.Clear()
            MeasList.Clear()
            ' Item 0 is the communication module itself; its measurement modules follow in
            ' GetAllMeasModule order, each also appended to MeasList.
            .Items.Add(c.ComID.ToString("00") & DialogMaintenance_Res.Res_ComModule2)
            For Each mea As ClassMeasModule In c.GetAllMeasModule
                .Items.Add(mea.ModuleID.ToString("00") & " (" & mea.ModuleComment & ")")
                MeasList.Add(DirectCast(mea, Class2300MeasModule))
            Next
            .SelectedIndex = 0
        End With

        '失敗しようが、コントロールを有効にする
        ControlEnabled(False, True)

        ThreadObj.Start(AddressOf Comm_GetSetting, AddressOf Completed_GetSetting)
    End Sub

    ''' <summary>
    ''' Only the baud rate read decides CommOK; a failed interval or byte order read leaves the
    ''' previous field value in place.
    ''' </summary>
    Private Sub Comm_GetSetting()
        Dim SendData() As Byte = Nothing

        CommOK = True

        With SelectedComModule
            ' The connection is opened once per worker run and closed at the end, so every request
            ' in the run shares it.
            Dim com As Object = .OpenComm(Nothing)

            '2300_ANT
            If .GetAttributeSingle(com, SendData, 0, &H64, 1, &H6) = 1 Then
                CanBps = SendData(0)
            Else
                CommOK = False
            End If

            '2300_ANT
            If .GetAttributeSingle(com, SendData, 0, &H64, 1, &H8) = 1 Then CanMonInterval = SendData(0)

            '2351_CANIF
            If .ModuleType = 9 OrElse .ModuleType = 16 Then
                ' The byte order is read only for module types 9 and 16, the same types for which
                ' the Modbus group is enabled.
                If .GetAttributeSingle(com, SendData, 0, &H92, 1, &HE) = 1 Then
                    ModbusEndian = SendData(0)
                End If
            End If

            .CloseComm(com)
        End With
    End Sub

    Private Sub Completed_GetSetting()

        ' On failure the module picker and Cancel become usable again while the setting groups
        ' stay disabled.
        ControlEnabled(True, CommOK)

        If CommOK Then
            ' The read byte is used directly as an index; for example 1 checks Radio250k.
            RadioCAN(CanBps).Checked = True
            Try
                ' Interval 3 gives index 2 and interval 0 gives Max(-1, 0) = 0; a value above 3 is
                ' out of range for the three items, throws and falls back to index 0.
                ComboMonInterval.SelectedIndex = Math.Max(CanMonInterval - 1, 0)
            Catch ex As Exception
                ComboMonInterval.SelectedIndex = 0
            End Try
            If SelectedComModule.ModuleType = 9 OrElse SelectedComModule.ModuleType = 16 Then
                RadioEndian(ModbusEndian).Checked = True
            End If
            ComboCommand.Focus()
        Else
            MsgBox(DialogMaintenance_Res.Res_GetSettingError, MsgBoxStyle.Exclamation)
        End If

    End Sub
#End Region

#Region "Send CAN"
    Private Sub SendCANBps()

        ' Two Yes/No confirmations must both be answered Yes; DefaultButton2 makes No the default,
        ' so pressing Enter cancels.
        If MsgBox(DialogMaintenance_Res.Res_SendCANBpsConfirm1 & DialogMaintenance_Res.Res_SendCANBpsConfirm2 & DialogMaintenance_Res.Res_SendCANBpsConfirm3, MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
            If MsgBox(DialogMaintenance_Res.Res_SendCANBpsConfirm4, MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then

                ' The first checked radio sets the rate; if none is checked, CanBps keeps the
                ' value last read from the module.
                For i As Integer = 0 To RadioCAN.GetUpperBound(0)
                    If RadioCAN(i).Checked Then
                        CanBps = CByte(i)
                        Exit For
                    End If
                Next

                ' Combo index 0 becomes interval 1, index 2 becomes interval 3.
                CanMonInterval = CByte(ComboMonInterval.SelectedIndex + 1)

                'コントロール無効化
                ControlEnabled(False, True)

                ThreadObj.Start(AddressOf Comm_SendCAN, AddressOf Completed_SendCAN)

            End If
        End If
    End Sub

    ''' <summary>
    ''' The interval goes first to the communication module and every measurement module, with
    ''' results ignored. The baud rate then goes to the communication module and, if accepted, to
    ''' each measurement module, stopping at the first failure. A reboot is requested only when
    ''' every rate write succeeded.
    ''' </summary>
    Private Sub Comm_SendCAN()

        Dim SendData() As Byte = Nothing
        Dim Result As Integer

        CommOK = True

        With SelectedComModule

            Dim com As Object = .OpenComm(Nothing)

            '2300_ANT
            SendData = New Byte() {CanMonInterval}
            .SetAttributeSingle(com, SendData, 0, &H64, 1, &H8)

            '2300_MeasModule
            For i As Integer = 0 To MeasList.Count - 1
                ' SendData still holds the interval byte here; it is replaced by the rate byte
                ' only afterwards.
                .SetAttributeSingle(com, SendData, MeasList(i).ModuleID, &H64, 1, &H8)
            Next

            '2300_ANT
            SendData = New Byte() {CanBps}
            Result = .SetAttributeSingle(com, SendData, 0, &H64, 1, &H6)
            If Not Result = 1 Then
                CommOK = False
                MsgBox(DialogMaintenance_Res.Res_SendCANError1, MsgBoxStyle.Exclamation)
            Else

                For i As Integer = 0 To MeasList.Count - 1
                    ' The measurement modules receive the same rate byte the communication module
                    ' just accepted.
                    Result = .SetAttributeSingle(com, SendData, MeasList(i).ModuleID, &H64, 1, &H6)
                    If Not Result = 1 Then
                        CommOK = False
                        MsgBox(MeasList(i).FullName & DialogMaintenance_Res.Res_SendCANError2, MsgBoxStyle.Exclamation)
                        Exit For
                    End If
                Next

                If CommOK Then
                    ' Waits 3.5 seconds (3500 ms) before SendTo2300_Reboot is called on the same
                    ' connection.
                    System.Threading.Thread.Sleep(3500)
                    .SendTo2300_Reboot(com)
                End If
            End If

            .CloseComm(com)
        End With
    End Sub

    Private Sub Completed_SendCAN()
        ControlEnabled(True, True)
        ' Failures were already reported by the worker, so only success is reported here.
        If CommOK Then
            MsgBox(DialogMaintenance_Res.Res_SendCANOK)
        End If

    End Sub

#End Region

#Region "Send Modbus"
    Private Sub SendModbusEndian()

        If MsgBox(DialogMaintenance_Res.Res_SendConfirm, MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            ' Big endian is stored as 1 and little endian as 0.
            ModbusEndian = CByte(IIf(RadioBigEndian.Checked, 1, 0))

            ' The value is set on the module object before the worker calls
            ' SendTo2300_LanParameter; nothing here sets it back if the send fails.
            SelectedComModule.ModbusEndian = ModbusEndian

            'コントロール無効化
            ControlEnabled(False, True)

            ThreadObj.Start(AddressOf Comm_SendModbusEndian, AddressOf Completed_SendModbusEndian)

        End If
    End Sub

    Private Sub Comm_SendModbusEndian()

        CommOK = True

        With SelectedComModule
            Dim com As Object = .OpenComm(Nothing)

            ' Success means SendTo2300_LanParameter returned 1.
            CommOK = (.SendTo2300_LanParameter(com) = 1)

            .CloseComm(com)
        End With
    End Sub

    Private Sub Completed_SendModbusEndian()
        ControlEnabled(True, True)
        If CommOK Then
            ' The module configuration is saved to file only after the device accepted the new
            ' byte order.
            SelectedComModule.SaveFile()
            MsgBox(DialogMaintenance_Res.Res_SendModbusEndianOK)
        End If

    End Sub
#End Region

#Region "Get 2300 Packet"
    ''' <summary>
    ''' CByte rejects text that is not a number or lies outside 0 to 255, for example "300", and the
    ''' request is abandoned before any control is disabled.
    ''' </summary>
    Private Sub GetAttributeAll(ByVal fCont As Boolean)
        Me.fContinue = fCont

        Try
            ModuleID = CByte(TextModuleID.Text)
            ClassID = CByte(TextClassID.Text)
            InstID = CByte(TextInstID.Text)
        Catch ex As Exception
            MsgBox("ID Value Invalid.", MsgBoxStyle.Exclamation)
            Exit Sub
        End Try

        'コントロール無効化
        ControlEnabled(False, True)

        ButtonStop.Visible = fCont
        LabelCount.Visible = fCont
        Me.fContinue = fCont
        fStop = False

        ThreadObj.Start(AddressOf Comm_GetAttributeAll, AddressOf Completed_GetAttributeAll)

    End Sub

    ''' <summary>
    ''' Each pass fetches all bytes for the ID triple and hands them to DispData_GetAttributeAll
    ''' before deciding whether to loop again.
    ''' </summary>
    Private Sub Comm_GetAttributeAll()

        CommOK = True

        With SelectedComModule
            Dim com As Object = .OpenComm(Nothing)

            ContCount = 1
            Do
                Dim [resume] As Integer = .GetAttributeAll_AllBytes(com, Bytes, Count, _
                                                                  ModuleID, ClassID, InstID)
                CommOK = ([resume] = 1)

                ' The display call is handed to ExecMainThread; Bytes, Count, CommOK and ContCount
                ' are read there, and the next pass overwrites them.
                ExecMainThread(New Delegate_ArgumentIsNothing(AddressOf DispData_GetAttributeAll), True)

                ' Loops only in continuous mode and until Stop is pressed; a single request exits
                ' after one pass.
                If Not (Me.fContinue And Not fStop) Then
                    Exit Do
                Else
                    ContCount += 1
                End If

            Loop

            .CloseComm(com)
        End With
    End Sub

    ''' <summary>
    ''' The first two bytes go on their own line, then the remaining bytes follow 16 per line with
    ''' an extra space after every 8. With Count = 20, bytes 2 to 17 fill the second line, with the
    ''' gap before byte 10, and bytes 18 and 19 start the third.
    ''' </summary>
    Private Sub DispData_GetAttributeAll()

        If Not CommOK Then
            TextPacket.Text = "Error"
            Exit Sub
        End If

        Dim sb As New StringBuilder

        sb.Append(HexN(Bytes(0), 2))
        sb.Append(" ")
        sb.Append(HexN(Bytes(1), 2))

        For i As Integer = 2 To Count - 1
            If (i - 2) Mod 16 = 0 Then
                sb.AppendLine()
            ElseIf (i - 2) Mod 8 = 0 Then
                sb.Append(" ")
            End If
            sb.Append(HexN(Bytes(i), 2))
            sb.Append(" ")
        Next
        TextPacket.Text = sb.ToString
        TextPacket.Refresh()
        If fContinue Then
            LabelCount.Text = ContCount.ToString
        Else
            LabelCount.Text = ""
        End If

        LabelCount.Refresh()

    End Sub

    Private Sub Completed_GetAttributeAll()
        ControlEnabled(True, True)
        ButtonStop.Visible = False
        LabelCount.Visible = False

    End Sub

    Private Sub ButtonStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStop.Click
        fStop = True
    End Sub

#End Region

#Region "Send Command"
    Private Sub SendAsciiCommand(ByVal fCont As Boolean)
        AsciiCmd = ComboCommand.Text

        ' An empty command sends nothing and leaves the controls as they are.
        If AsciiCmd = "" Then Exit Sub

        ' Typed commands are remembered in the combo list for this dialog session.
        If ComboCommand.Items.IndexOf(AsciiCmd) < 0 Then
            ComboCommand.Items.Add(AsciiCmd)
        End If

        SendIDList.Clear()

        ' All targets means the communication module (ID 0) followed by every measurement module,
        ' in MeasList order.
        If RadioAll.Checked Then
            SendIDList.Add(0)
            For i As Integer = 0 To MeasList.Count - 1
                SendIDList.Add(MeasList(i).ModuleID)
            Next
        Else
            ' Combo item 0 is the communication module; any other item maps to MeasList at index
            ' minus one.
            If ComboModule.SelectedIndex = 0 Then
                SendIDList.Add(0)
            Else
                SendIDList.Add(MeasList(ComboModule.SelectedIndex - 1).ModuleID)
            End If
        End If

        'コントロール無効化
        ControlEnabled(False, True)

        ButtonStop.Visible = fCont
        LabelCount.Visible = fCont
        Me.fContinue = fCont
        fStop = False

        ThreadObj.Start(AddressOf Comm_SendAscii, AddressOf Completed_SendAscii)

    End Sub

    ''' <summary>
    ''' Each pass sends the command to every ID in SendIDList over one open connection and passes
    ''' each reply to DispData.
    ''' </summary>
    Private Sub Comm_SendAscii()

        With SelectedComModule
            Dim com As Object = .OpenComm(Nothing)

            ContCount = 1

            Do

                Dim [resume] As Integer
                Dim Data As String = Nothing

                For i As Integer = 0 To SendIDList.Count - 1
                    [resume] = .GetAsciiCommand(com, AsciiCmd, Data, SendIDList(i), 5000, 0, True)
                    ' A return of 2 is reported as a timeout and any other value besides 1 as an
                    ' error, so the output line replaces the reply text.
                    If [resume] = 2 Then
                        Data = "Timeout!"
                    ElseIf Not [resume] = 1 Then
                        Data = "Error!"
                    End If
                    ' The i = 0 flag makes DispData replace the result box at the start of each
                    ' pass instead of appending.
                    ExecMainThread(New Delegate_ArgumentsAreStringBooleanInteger(AddressOf DispData), Data, i = 0, SendIDList(i), True)
                Next

                If Not (Me.fContinue And Not fStop) Then
                    Exit Do
                Else
                    ContCount += 1
                End If

            Loop

            .CloseComm(com)
        End With

    End Sub

    Private Sub DispData(ByVal s As String, ByVal fFirst As Boolean, ByVal ID As Integer)
        If fFirst Then
            ' The custom format pads the ID and adds a colon, so ID 3 with reply OK displays as
            ' "03: OK".
            TextResult.Text = ID.ToString("00: ") & s
        Else
            With TextResult
                .Text &= vbCrLf & ID.ToString("00: ") & s
            End With
        End If

        TextResult.Refresh()
        If fContinue Then
            LabelCount.Text = ContCount.ToString
        Else
            LabelCount.Text = ""
        End If

        LabelCount.Refresh()

    End Sub

    Private Sub Completed_SendAscii()
        ControlEnabled(True, True)

        ButtonStop.Visible = False
        LabelCount.Visible = False

        ComboCommand.Focus()
    End Sub


#End Region

#Region "Resources"
    Private Sub InitResources()
        Cancel_Button.Text = DialogMaintenance_Res.Res_Cancel1
        GroupCAN.Text = DialogMaintenance_Res.Res_CANCom
        ButtonCan.Text = Res_Common.Res_Send
        Label1.Text = DialogMaintenance_Res.Res_ComModule
        GroupModbus.Text = DialogMaintenance_Res.Res_ModbusRegister
        ButtonModbus.Text = Res_Common.Res_Send
        Label3.Text = DialogMaintenance_Res.Res_BroadWin
        RadioBigEndian.Text = DialogMaintenance_Res.Res_BigEndian
        Label2.Text = DialogMaintenance_Res.Res_DeviceXplorer
        RadioLittleEndian.Text = DialogMaintenance_Res.Res_LittleEndian

        GroupCommand.Text = DialogMaintenance_Res.Res_Command
        Radio1Module.Text = DialogMaintenance_Res.Res_1Module
        RadioAll.Text = DialogMaintenance_Res.Res_All
        ButtonContinue.Text = DialogMaintenance_Res.Res_Continue
        ButtonContinue2.Text = DialogMaintenance_Res.Res_Continue
        ButtonSend.Text = Res_Common.Res_Send
        ButtonGetAttr.Text = Res_Common.Res_Send
        ButtonStop.Text = DialogMaintenance_Res.Res_Stop
        Text = DialogMaintenance_Res.Res_Title

        Label7.Text = DialogMaintenance_Res.Res_MoniCycle
        Label8.Text = DialogMaintenance_Res.Res_VerComment
    End Sub
#End Region

#Region "ThreadObj"
    ''' <summary>
    ''' Runs one worker delegate on a new thread and then hands the completion delegate to
    ''' ExecMainThread. The delegates are kept in fields, so a second Start before the first thread
    ''' reads them would replace them; callers disable the controls that start operations before
    ''' calling Start.
    ''' </summary>
    Private Class ClassThreadComm

        Public Event FuncCompleted(ByVal sender As ClassThreadComm)

        Private Func As Delegate_ArgumentIsNothing
        Private EndFunc As Delegate_ArgumentIsNothing

        Public Sub Start(ByVal a_Func As Delegate_ArgumentIsNothing, ByVal a_EndFunc As Delegate_ArgumentIsNothing)

            Func = a_Func
            EndFunc = a_EndFunc

            Dim th As New System.Threading.Thread(AddressOf ThreadFunc)
            th.Start()
        End Sub

        Private Sub ThreadFunc()

            '通信関数
            Func.Invoke()

            ' The completion routine is optional; when it is Nothing, nothing runs after the
            ' worker.
            If Not EndFunc Is Nothing Then
                '終了関数
                ExecMainThread(EndFunc, True)
            End If

        End Sub

    End Class
#End Region

End Class
