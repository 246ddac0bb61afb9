' Four layout parts build on ClassFormControl. Each one creates a WinForms control, adds it to the
' parent, calls Init, and puts its own settings item at index 0 of the context menu. Each restores
' its settings from ControlSave in the constructor and writes them back in ToControlSaveEach. The
' com window polls a module with an ASCII command on a timer while monitoring runs, and spreads
' the reply over grid rows. The com button sends registered commands to a list of modules one
' after another, and the command button starts an external file. The alarm label shows the high or
' low alarm value of its measurement member.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite.Lib.ModuleDataMem
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.SysDefine
Imports Brilavel.SmartSite.LibLayout.My.Resources.Res_ClassLayout

''' <summary>
''' Grid part whose first column holds user-editable names and whose read-only second column
''' receives the polled values. Obj is either a Class235x itself or a Class2300MeasModule whose
''' Parent supplies the Class235x used for communication.
''' </summary>
Public Class Class2300ComWindow
    Inherits ClassFormControl


    Private GridView As New DataGridView
    Private Tool As New ToolTip


    ''' <summary>
    ''' Timer runs stopped until monitoring starts. CommCycle, which defaults to 5, is passed to
    ''' Timer.Change as the cyclic period.
    ''' </summary>
    Private Timer As ClassConstTimer2
    Private Obj As IModule
    Private SendCommand As String
    Private CommCycle As Integer = 5

    ''' <summary>
    ''' ComModule and SysManager2 are captured in TimeArrived for one exchange and read again in
    ''' CommCompleted, which clears ComModule when the exchange ends.
    ''' </summary>
    Private ComModule As Class235x
    Private SysManager2 As ClassSystemManager

    ''' <summary>
    ''' Holds 1 from just before OpenComm until CommCompleted finishes, and 0 otherwise. Timer ticks
    ''' that arrive during an exchange therefore do nothing. It is accessed only through
    ''' VolatileRead and VolatileWrite because the completion callback may run on another thread.
    ''' </summary>
    Private fDoing As Integer


    Public Sub New(ByVal CreateData As String, ByVal SaveData As ControlSave, ByVal Pos As Point, ByVal Parent As Control, ByVal LayoutManager As ClassLayoutManager)
        MyBase.New(LayoutManager)

        With GridView
            .Size = New Size(206, 72)
            .Location = Pos
            .Columns.Add("ColumnAny", Res_Name)
            .Columns.Add("ColumnData", Res_Data)
            .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(1).ReadOnly = True
            .ScrollBars = ScrollBars.Vertical
            .RowHeadersVisible = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .ShowCellToolTips = False
            .BackgroundColor = Parent.BackColor

            .RowsDefaultCellStyle.SelectionForeColor = SystemColors.ControlText
            .RowsDefaultCellStyle.SelectionBackColor = SystemColors.Window

            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
        End With
        Parent.Controls.Add(GridView)

        ' DisableAutoSize pairs with the three DispMenu calls below, which hide the color and
        ' auto-size menu entries that this part does not use.
        Init(GridView, EnumLayoutPartsType.ComWindow, CreateData, SaveData, EnumAttribute.DisableAutoSize)
        Context.MenuItems.Add(0, New MenuItem(Res_ComWin, AddressOf Setting_Click))

        DispMenuForeColor(False)
        DispMenuBackColor(False)
        DispMenuAutoSize(False)

        ' A non-negative ObjID restores a communication module by ID, and a negative one restores
        ' a measurement module from mmsl. Either way, an object of an unexpected type leaves Obj
        ' as Nothing, so polling stays idle.
        If (SaveData IsNot Nothing) AndAlso (SaveData.ComWindow IsNot Nothing) Then
            With SaveData.ComWindow
                If .ObjID >= 0 Then
                    Obj = SysManager.GetComModule(.ObjID)
                    If TypeOf Obj Is Class235x = False Then Obj = Nothing
                Else
                    Obj = SysManager.GetMeasModule(.mmsl)
                    If TypeOf Obj Is Class2300MeasModule = False Then Obj = Nothing
                End If

                SendCommand = .AsciiCommand
                CommCycle = .CommCycle

                ' Each saved comment becomes one row's name cell. The width loop indexes Columns
                ' by the saved array, so that array may hold at most the two column widths.
                For i As Integer = 0 To .Comments.Count - 1
                    GridView.Rows.Add(.Comments.Item(i))
                Next
                For i As Integer = 0 To .ColumnWidth.GetUpperBound(0)
                    GridView.Columns(i).Width = .ColumnWidth(i)
                Next
                GridView.ColumnHeadersVisible = .ColumnHeaderVisible
            End With
        End If
        With GridView
            ' With no saved rows, one placeholder row is added, column 0 is fitted to it, and the
            ' grid is sized to both columns plus 4 pixels of border.
            If .Rows.Count = 0 Then
                .Rows.Add(Res_Note1)
                .AutoResizeColumn(0, DataGridViewAutoSizeColumnMode.AllCells)
                .Width = .Columns(0).Width + .Columns(1).Width + 4
            End If
        End With

        SetToolTip()


        Timer = New ClassConstTimer2(ClassConstTimer2.EnumMode.MODE_STOP, 1, Nothing)
        AddHandler Timer.TimeArrived, AddressOf TimeArrived
        AddHandler SysManager.MonitorStarted, AddressOf MonitorStarted
        AddHandler SysManager.MonitorStopped, AddressOf MonitorStopped

        ' A part created while monitoring is already running would otherwise miss the
        ' MonitorStarted event, so it is started directly.
        If SysManager.IsMonitoring Then MonitorStarted(SysManager)
    End Sub

    ''' <summary>
    ''' Mirrors the constructor. A ClassComModule is saved by ID. Anything else is saved with ObjID
    ''' -1 and an mmsl built from Obj as a ClassMeasModule, which the constructor resolves through
    ''' GetMeasModule.
    ''' </summary>
    Protected Overrides Sub ToControlSaveEach(ByVal c As ControlSave)
        c.ComWindow = New ComWindowItem
        With c.ComWindow
            .AsciiCommand = SendCommand
            .CommCycle = CommCycle
            If TypeOf Obj Is ClassComModule Then
                .ObjID = Obj.ID
            Else
                .ObjID = -1
                .mmsl = SysDefine.MakeMeasMemberSaveLoad(CType(Obj, ClassMeasModule))
            End If

            For i As Integer = 0 To GridView.Rows.Count - 1
                .Comments.Add(CType(GridView.Rows(i).Cells(0).Value, String))
            Next
            ReDim .ColumnWidth(GridView.Columns.Count - 1)
            For i As Integer = 0 To .ColumnWidth.GetUpperBound(0)
                .ColumnWidth(i) = GridView.Columns(i).Width
            Next
            .ColumnHeaderVisible = GridView.ColumnHeadersVisible
        End With
    End Sub

    Protected Overrides Sub DisposeFunc()
        Obj = Nothing
        Tool.Dispose()
        Tool = Nothing

        GridView.Columns.Clear()
        GridView.Rows.Clear()
        GridView.Dispose()
        GridView = Nothing

        ' The handlers are removed so the timer and SysManager stop calling into a part whose grid
        ' has been disposed.
        RemoveHandler Timer.TimeArrived, AddressOf TimeArrived
        Timer.Dispose()

        RemoveHandler SysManager.MonitorStarted, AddressOf MonitorStarted
        RemoveHandler SysManager.MonitorStopped, AddressOf MonitorStopped
    End Sub

    Private Sub SetToolTip()
        If Obj IsNot Nothing Then Tool.SetToolTip(GridView, Obj.FullName)
    End Sub

    ''' <summary>
    ''' Under a lock on Obj, the command is copied and the module to talk to is resolved, so a
    ''' concurrent settings change cannot mix the old and new values. The flag is set only after
    ''' StartAsyncComm accepts the module, and CommCompleted is passed to OpenComm as the callback
    ''' that releases everything. objMmID stays 0 when polling a communication module directly.
    ''' </summary>
    Private Sub TimeArrived(ByVal sender As ClassConstTimer2)
        If Threading.Thread.VolatileRead(fDoing) = 0 AndAlso Obj IsNot Nothing Then
            Dim cmd As String
            SyncLock Obj
                cmd = SendCommand

                If TypeOf Obj Is Class235x Then
                    ComModule = CType(Obj, Class235x)
                Else
                    ComModule = CType(CType(Obj, Class2300MeasModule).Parent, Class235x)
                End If
                SysManager2 = SysManager
            End SyncLock
            If Not ModuleString.IsNullOrEmpty(cmd) AndAlso SysManager2 IsNot Nothing AndAlso SysManager.StartAsyncComm(ComModule) Then
                Threading.Thread.VolatileWrite(fDoing, 1)
                Dim objCommCap As Object = ComModule.OpenComm(AddressOf CommCompleted)
                Dim objMmID As Integer = 0
                If TypeOf Obj Is Class2300MeasModule Then objMmID = Obj.ID
                With ComModule
                    .GetAsciiCommand(objCommCap, SendCommand, Nothing, objMmID, .TimeoutMs, .RetryCount, False)
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Semicolons and commas are turned into spaces before splitting on single spaces. For example,
    ''' "1.5;2,abc" gives three values, while "1, 2" gives "1", "" and "2", because the doubled
    ''' space leaves an empty entry. When the value count differs from the row count, every data
    ''' cell is cleared first, so rows beyond the reply show blank rather than stale values. Missing
    ''' rows are appended, and numeric text is reformatted through Double, so "01.50" shows as
    ''' "1.5".
    ''' </summary>
    Private Sub CommCompleted(ByVal sender As Object, ByVal Args As Object, ByVal CommStatus As Integer)
        If (Obj IsNot Nothing) AndAlso (CommStatus = CommDriver.CommStatus.OK) Then
            Dim DataStr As String = ComModule.GetAsciiCommandReceiveData(TryCast(Args, CommDriver.ClassRecvArgs2300))
            Dim vals() As String = Split(DataStr.Replace(";"c, " "c).Replace(","c, " "c), " ")

            If vals.Length <> GridView.RowCount Then
                For i As Integer = 0 To GridView.RowCount - 1
                    GridView.Rows(i).Cells(1).Value = String.Empty
                Next
            End If
            For i As Integer = GridView.RowCount To vals.GetUpperBound(0)
                GridView.Rows.Add()
            Next
            For i As Integer = 0 To vals.GetUpperBound(0)
                If IsNumeric(vals(i)) Then
                    GridView.Rows(i).Cells(1).Value = CType(vals(i), Double).ToString
                Else
                    GridView.Rows(i).Cells(1).Value = vals(i)
                End If
            Next
        End If

        ' Cleanup runs whatever the status is. The channel is closed, the async slot is released,
        ' and only then is the flag cleared, so the next tick cannot start before the previous
        ' exchange is fully released.
        ComModule.CloseComm(sender)

        SysManager2.CompletedAsyncComm(ComModule)
        Threading.Thread.VolatileWrite(fDoing, 0)

        ComModule = Nothing
    End Sub

    ''' <summary>
    ''' Polls once at once, so values appear without waiting a full cycle, and then switches the
    ''' timer to cyclic mode.
    ''' </summary>
    Private Sub MonitorStarted(ByVal sender As ClassSystemManager)
        TimeArrived(Timer)
        Timer.Change(ClassConstTimer2.EnumMode.MODE_CYCLIC, CommCycle, Nothing)
    End Sub

    Private Sub MonitorStopped(ByVal sender As ClassSystemManager)
        Timer.Change(ClassConstTimer2.EnumMode.MODE_STOP, CommCycle, Nothing)
    End Sub

    ''' <summary>
    ''' Only a dragged list of ClassMeasModule is accepted, and only its first element is used. That
    ''' element must be a Class2300MeasModule, otherwise the drop is ignored and the tooltip is left
    ''' unchanged.
    ''' </summary>
    Protected Overrides Sub Control_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs)
        Dim t As Type = GetType(List(Of ClassMeasModule))
        If e.Data.GetDataPresent(t) Then
            Dim Objs As List(Of ClassMeasModule) = CType(e.Data.GetData(t), List(Of ClassMeasModule))
            If TypeOf Objs(0) Is Class2300MeasModule = False Then Exit Sub
            If Obj Is Nothing Then
                Obj = Objs(0)
            Else
                SyncLock Me
                    Obj = Objs(0)
                End SyncLock
            End If
        End If
        SetToolTip()
    End Sub

    ''' <summary>
    ''' The dialog is seeded with the current module, command, cycle and header setting. On OK, the
    ''' values are swapped under the lock of the old Obj, matching the lock that TimeArrived takes.
    ''' The timer is re-armed only while monitoring, so it picks up a changed cycle.
    ''' </summary>
    Private Sub Setting_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim d As New DialogLayoutComWindow(SysManager, Obj, SendCommand, CommCycle, GridView.ColumnHeadersVisible)
        If d.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If Obj Is Nothing Then
                Obj = d.SelectedModule
                SendCommand = d.Command
                CommCycle = d.Cycle
            Else
                SyncLock Obj
                    Obj = d.SelectedModule
                    SendCommand = d.Command
                    CommCycle = d.Cycle
                End SyncLock
            End If
            GridView.ColumnHeadersVisible = d.ColumnHeaderVisible
            SetToolTip()

            If SysManager.IsMonitoring Then Timer.Change(ClassConstTimer2.EnumMode.MODE_CYCLIC, CommCycle, Nothing)
        End If
        d.Dispose()
    End Sub

End Class

''' <summary>
''' Button part that sends a sequence of registered commands. ObjList and CommandNoList are parallel
''' lists, where entry i of CommandNoList is the command number for module i.
''' </summary>
Public Class Class2300ComButton
    Inherits ClassFormControl


    Private Button1 As New Button


    Private ObjList As New List(Of Class2300MeasModule)
    Private CommandNoList As New List(Of Integer)

    ''' <summary>
    ''' fSending is true for the whole sequence and blocks both new clicks and the settings dialog.
    ''' ObjIndex selects the current module, and SendNo counts from 1 up to the send count of the
    ''' current command.
    ''' </summary>
    Private fSending As Boolean
    Private ObjIndex As Integer
    Private SendNo As Integer

    Public Sub New(ByVal CreateData As String, ByVal SaveData As ControlSave, ByVal Pos As Point, ByVal a_Parent As Control, ByVal LayoutManager As ClassLayoutManager)
        MyBase.New(LayoutManager)

        With Button1
            .Size = New Size(32, 12)
            .Location = Pos
            .Text = "  "
        End With
        a_Parent.Controls.Add(Button1)

        Init(Button1, EnumLayoutPartsType.ComButton, Nothing, SaveData, EnumAttribute.EnableClickEvent)

        ' Saved modules that no longer resolve to a Class2300MeasModule are dropped together with
        ' their command number, which keeps the two lists aligned. An empty saved CommandNoList
        ' means the single CommandNo applies to every module.
        If (SaveData IsNot Nothing) AndAlso (SaveData.ComButton IsNot Nothing) Then
            With SaveData.ComButton
                For i As Integer = 0 To .MeasModuleList.Count - 1
                    Dim Obj As Class2300MeasModule = TryCast(SysManager.GetMeasModule(.MeasModuleList.Item(i)), Class2300MeasModule)
                    If Obj IsNot Nothing Then
                        ObjList.Add(Obj)
                        If .CommandNoList.Count = 0 Then
                            CommandNoList.Add(.CommandNo)
                        Else
                            CommandNoList.Add(.CommandNoList(i))
                        End If
                    End If
                Next
            End With
        End If

        Context.MenuItems.Add(0, New MenuItem(Res_ComButton, AddressOf ChangeSetting_Click))
    End Sub

    Protected Overrides Sub DisposeFunc()
        Button1.Dispose()
    End Sub

    Protected Overrides Sub ToControlSaveEach(ByVal c As ControlSave)
        c.ComButton = New ComButtonItem
        With c.ComButton
            For i As Integer = 0 To ObjList.Count - 1
                .MeasModuleList.Add(SysDefine.MakeMeasMemberSaveLoad(ObjList.Item(i)))
                .CommandNoList.Add(CommandNoList.Item(i))
            Next
        End With
    End Sub

    Private Sub ChangeSetting_Click(ByVal sender As Object, ByVal e As EventArgs)
        If fSending Then Exit Sub

        Dim d As New DialogLayoutComButton(SysManager, ObjList, CommandNoList, Button1.Text)
        If d.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' GetSetting writes the dialog's result back into the two lists passed to it.
            d.GetSetting(ObjList, CommandNoList)
            Button1.Text = d.ButtonName
        End If
        d.Dispose()
    End Sub

    Protected Overrides Sub ControlClickFunc()
        If ObjList.Count = 0 Then Exit Sub
        If fSending Then Exit Sub

        ' When MoveEnabled is set, a Yes/No confirmation with No as the default guards the send.
        ' Otherwise the sequence starts immediately from the first module and send number 1.
        If Not MoveEnabled OrElse MsgBox(Res_SendCommand & vbCrLf & vbCrLf & Res_MoveEnabled2, MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            fSending = True
            ObjIndex = 0
            SendNo = 1
            Send()
        End If
    End Sub

    Private Sub Send()
        ObjList.Item(ObjIndex).SendRegisteredCommand(AddressOf CommCompleted, CommandNoList.Item(ObjIndex), SendNo)
    End Sub

    ''' <summary>
    ''' Any failure reports the module name and status text and ends the sequence. On success,
    ''' SendNo advances, and once it passes the current command's send count the next module starts
    ''' at 1. For example, with counts of 2 and 1 the sends are (module 0, 1), (module 0, 2) and
    ''' (module 1, 1), and then the sequence finishes. The next Send is posted through the main
    ''' form's BeginInvoke, so it runs on the UI thread after this callback returns.
    ''' </summary>
    Private Sub CommCompleted(ByVal Status As Integer)
        If Status <> CommDriver.CommStatus.OK Then
            AppMsgBox(ObjList.Item(ObjIndex).FullName & vbCrLf & vbCrLf & CommDriver.GetCommStatusMessage(Status), MsgBoxStyle.Exclamation)
            fSending = False
            Button1.Enabled = True
        Else
            SendNo += 1
            If SendNo > Class2300MeasModule.GetRegisteredCommandSendCount(CommandNoList.Item(ObjIndex)) Then
                SendNo = 1
                ObjIndex += 1
                If ObjIndex = ObjList.Count Then
                    fSending = False
                    Button1.Enabled = True
                    Exit Sub
                End If
            End If
            Dim d As Delegate_ArgumentIsNothing = AddressOf Send
            GetMainForm.BeginInvoke(d)
        End If
    End Sub
End Class

''' <summary>
''' Button part that starts a chosen file with an argument string when clicked.
''' </summary>
Public Class ClassCommandButton
    Inherits ClassFormControl


    Private Button1 As New Button


    Private buttonName As String
    Private filePath As String
    Private commandOption As String
    Private dispMessage As Boolean = False

    Public Sub New(ByVal CreateData As CommandButtonItem, ByVal SaveData As ControlSave, ByVal Pos As Point, ByVal a_Parent As Control, ByVal LayoutManager As ClassLayoutManager)
        MyBase.New(LayoutManager)

        With Button1
            .Size = New Size(32, 12)
            .Location = Pos
            .Text = "  "
        End With
        a_Parent.Controls.Add(Button1)
        Init(Button1, EnumLayoutPartsType.CommandButton, Nothing, SaveData, EnumAttribute.EnableClickEvent)

        ' Saved settings take precedence over CreateData. A Nothing option is normalised to an
        ' empty string, so Arguments is always a string.
        If SaveData IsNot Nothing AndAlso SaveData.CommandButton IsNot Nothing Then
            With SaveData.CommandButton
                buttonName = .ButtonName
                Me.Button1.Text = .ButtonName
                filePath = .CommandFileFullPath
                commandOption = If(.CommandOption IsNot Nothing, .CommandOption, "")
                dispMessage = False
            End With
        ElseIf CreateData IsNot Nothing Then
            With CreateData
                buttonName = .ButtonName
                Me.Button1.Text = buttonName
                filePath = .CommandFileFullPath
                commandOption = If(.CommandOption IsNot Nothing, .CommandOption, "")
            End With
        Else
            buttonName = ""
            filePath = ""
            dispMessage = False
            commandOption = ""
        End If

        Context.MenuItems.Add(0, New MenuItem("コマンドボタンの設定...", AddressOf ChangeSetting_Click))
    End Sub

    Protected Overrides Sub DisposeFunc()
        Button1.Dispose()
    End Sub

    Private Sub ChangeSetting_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim DialogComBtn As New DialogLayoutCommandButton(buttonName, filePath, commandOption, dispMessage)
        DialogComBtn.ShowDialog()

        If DialogComBtn.DialogResult = Windows.Forms.DialogResult.OK Then
            ' IIf evaluates both branches, and a Nothing text box value becomes an empty string.
            buttonName = CType(IIf(DialogComBtn.TextName.Text Is Nothing, "", DialogComBtn.TextName.Text), String)
            Button1.Text = buttonName
            Button1.Refresh()
            filePath = CType(IIf(DialogComBtn.TextFile.Text Is Nothing, "", DialogComBtn.TextFile.Text), String)

            commandOption = CType(IIf(DialogComBtn.txtOption.Text Is Nothing, "", DialogComBtn.txtOption.Text), String)

            dispMessage = DialogComBtn.ChkDisp.Checked
        End If
        DialogComBtn.Dispose()
    End Sub

    Protected Overrides Sub ToControlSaveEach(ByVal c As ControlSave)
        c.CommandButton = New CommandButtonItem
        With c.CommandButton
            .CommandFileFullPath = filePath
            .ButtonName = buttonName
            .CommandOption = commandOption
        End With
    End Sub

    ''' <summary>
    ''' The empty path and a missing file are reported separately. The launch runs only after those
    ''' checks and, when MoveEnabled is set, after the user confirms.
    ''' </summary>
    Protected Overrides Sub ControlClickFunc()
        If filePath = "" Then
            MsgBox("実行するファイルが指定されていません。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Not System.IO.File.Exists(filePath) Then
            MsgBox("実行するファイルが存在しません。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Not MoveEnabled OrElse MsgBox("ファイルを実行してもよろしいですか？" & vbCrLf & vbCrLf & Res_MoveEnabled2, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            execExtApp()
        End If

    End Sub

    ''' <summary>
    ''' Start errors, such as a file with no associated program, are shown as a message rather than
    ''' thrown. Close and Dispose in Finally release only the Process component, and the started
    ''' program keeps running.
    ''' </summary>
    Private Sub execExtApp()
        Dim pCommand As New System.Diagnostics.Process

        Try
            With pCommand.StartInfo
                .FileName = filePath
                .Arguments = commandOption
                .WindowStyle = ProcessWindowStyle.Normal
            End With

            pCommand.Start()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
            pCommand.Close()
            pCommand.Dispose()
        End Try
    End Sub

End Class

''' <summary>
''' Label part that shows AlarmHiValue when its control type is AlarmHiLabel and AlarmLoValue for
''' any other type.
''' </summary>
Public Class ClassAlarmLabel
    Inherits ClassFormControl

    Private AlarmLabel As New Label
    Private Tool As New ToolTip

    Private MenuUnit As MenuItem


    Public Sub New(ByVal PartsType As EnumLayoutPartsType, ByVal CreateData As ClassMeasMember, ByVal SaveData As ControlSave, ByVal Pos As Point, _
                   ByVal a_Parent As Control, ByVal LayoutManager As ClassLayoutManager)
        MyBase.New(LayoutManager)

        With AlarmLabel
            .Size = New Size(32, 12)
            .Text = "??"
            .Location = Pos
            .TextAlign = ContentAlignment.MiddleRight
        End With
        a_Parent.Controls.Add(AlarmLabel)

        Init(AlarmLabel, PartsType, CreateData, SaveData, EnumAttribute.UseMeasMember)

        ' The Unit item starts checked, so the unit is appended by default. A saved Monitor.Unit
        ' overrides this, and a new part without saved data gets black text.
        MenuUnit = New MenuItem(Res_Unit1, AddressOf MenuUnit_Click)
        MenuUnit.Checked = True
        Context.MenuItems.Add(0, MenuUnit)

        If SaveData IsNot Nothing AndAlso SaveData.Monitor IsNot Nothing Then
            MenuUnit.Checked = SaveData.Monitor.Unit
        Else
            ForeColor(0) = Color.Black
        End If

        SetToolTip_MeasMember()
        DispAlarmValue()
    End Sub

    Protected Overrides Sub DisposeFunc()
        AlarmLabel.Dispose()
        AlarmLabel = Nothing
        Tool.Dispose()
        Tool = Nothing
        MenuUnit = Nothing
    End Sub

    Private Sub SetToolTip_MeasMember()
        If MeasMember Is Nothing Then
            Tool.SetToolTip(AlarmLabel, Res_MemberNothing)
        Else
            Dim itemName As String = MeasMember.FullName
            If (GetControlType() = EnumLayoutPartsType.AlarmHiLabel) Then
                Tool.SetToolTip(AlarmLabel, "[Alarm Hi] " & itemName)
            Else
                Tool.SetToolTip(AlarmLabel, "[Alarm Lo] " & itemName)
            End If
        End If
    End Sub

    Protected Overrides Sub ov_ChangedMeasMember()
        SetToolTip_MeasMember()
        DispAlarmValue()
    End Sub

    Protected Overrides Sub Context_Popup(ByVal sender As Object, ByVal e As EventArgs)
        MyBase.Context_Popup(sender, e)
        ' The unit option is hidden when there is no member or the member is logic, because logic
        ' members show fixed text with no unit.
        MenuUnit.Visible = (MeasMember IsNot Nothing) AndAlso (Not MeasMember.IsLogic)
    End Sub

    Private Sub MenuUnit_Click(ByVal sender As Object, ByVal e As EventArgs)
        MenuUnit.Checked = Not MenuUnit.Checked
        DispAlarmValue()
    End Sub

    Protected Overrides Sub ControlClickFunc()
        Dim Obj As ClassMeasMember = MeasMember
        If Obj Is Nothing Then Exit Sub
    End Sub

    Private Sub DispAlarmValue()
        If MeasMember Is Nothing Then
            AlarmLabel.Text = "??"
        Else
            With MeasMember
                Dim s As String = ""

                If (.IsLogic) Then
                    If (GetControlType() = EnumLayoutPartsType.AlarmHiLabel) Then
                        s = "Logic Hi"
                    Else
                        s = "Logic Lo"
                    End If
                Else
                    Dim AlarmValue As Single
                    Dim UnitHeader As String = ""

                    If (GetControlType() = EnumLayoutPartsType.AlarmHiLabel) Then
                        AlarmValue = .AlarmHiValue
                    Else
                        AlarmValue = .AlarmLoValue
                    End If

                    ' Magnitudes at or above INVALID_AND_INFINITE_VALUE display as "----".
                    ' Otherwise s and UnitHeader are handed to Format for the value text and its
                    ' unit, and the unit is appended only while the Unit item is checked.
                    If Math.Abs(AlarmValue) < ClassMeasMember.INVALID_AND_INFINITE_VALUE Then
                        .Format(AlarmValue, s, UnitHeader)
                        If MenuUnit.Checked Then
                            s &= UnitHeader
                        End If
                    Else
                        s = "----"
                    End If
                End If

                AlarmLabel.Text = s
                ' The color is reapplied on every refresh, so a changed ForeColor(0) shows the
                ' next time the value is redrawn.
                AlarmLabel.ForeColor = ForeColor(0)
            End With
        End If
    End Sub

    Protected Overrides Sub ov_UpdateSetting(ByVal sender As Brilavel.SmartSite.MainObject.ClassMeasMember)
        DispAlarmValue()
        SetToolTip_MeasMember()
    End Sub

    Protected Overrides Sub ToControlSaveEach(ByVal c As ControlSave)
        ' The unit flag is written only into an existing Monitor entry, and nothing is created
        ' when Monitor is Nothing.
        If c.Monitor IsNot Nothing Then c.Monitor.Unit = MenuUnit.Checked
    End Sub
End Class
