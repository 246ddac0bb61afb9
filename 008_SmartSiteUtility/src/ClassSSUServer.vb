Option Strict On
Option Explicit On

Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text
Imports System.IO

Imports Brilavel.SmartSite
Imports Brilavel.SmartSite.Lib

Public Class ClassSSUServer
    ''' <summary>
    ''' TCP port the listener binds to, on every IPv4 interface.
    ''' </summary>
    Private Const SERVER_PORT As Integer = 50000
    ''' <summary>
    ''' Used twice: as the Listen backlog, and as the cap on live sessions. The cap applies only
    ''' when the licence file checked in ThreadAccept is absent.
    ''' </summary>
    Private Const MAX_CONNECT As Integer = 10

    Private SockAccept As Socket
    ''' <summary>
    ''' Becomes nonzero once Close has been called. It is accessed through
    ''' Thread.VolatileRead/VolatileWrite because the accept thread polls it while another thread
    ''' sets it.
    ''' </summary>
    Private fEnd As Short

    ''' <summary>
    ''' Handles one connected client on its own thread. It reads a request header and optional
    ''' payload, dispatches on Head.Cmd, writes a reply and repeats. It stops when a read or reply
    ''' fails or Close is called, then raises Closed so the owner can drop it from ServerList.
    ''' </summary>
    Private Class ClassServer
        ''' <summary>
        ''' Separates the fields of each line that GetFileList builds.
        ''' </summary>
        Private Const SEP_CHAR As String = vbTab
        Public Event Closed(ByVal sender As ClassServer)

        Private Sock As Socket
        Private fEnd As Short

        Public Sub New(ByVal s As Socket)
            Sock = s
        End Sub

        Public Sub Start()
            Dim th As Threading.Thread = New Threading.Thread(New ThreadStart(AddressOf ThreadServer))
            th.Start()
        End Sub

        ''' <summary>
        ''' fEnd is set before the socket is shut down. The worker's pending read then fails, and
        ''' the worker sees fEnd already set, so it does not call Close a second time. Socket errors
        ''' raised here are ignored.
        ''' </summary>
        Public Sub Close()

            Thread.VolatileWrite(fEnd, CShort(1))

            Try
                Sock.Shutdown(SocketShutdown.Both)
                Sock.Close()
            Catch ex As Exception
            End Try
        End Sub

        Private Sub ThreadServer()
            Dim Head As New ModuleSocketLib.StructHead
            Dim msg() As Byte = Nothing
            Dim ns As New NetworkStream(Sock)
            Dim fOK As Boolean
            ' Blocking reads on this socket time out after 60 seconds without data.
            Sock.ReceiveTimeout = 60 * 1000

            While (Thread.VolatileRead(fEnd) = 0)

                ' A failed receive ends the session. msg holds the request payload, which the
                ' GetFile commands use as the requested file name.
                If Not ModuleSocketLib.SockReceive(ns, Head, msg) Then Exit While
                Try
                    Dim SysManager As Brilavel.SmartSite.MainObject.ClassSystemManager = SysMain.GetCurrentSystemManager

                    ' An unrecognised command sends nothing and leaves fOK at its value from the
                    ' previous request. On the first request fOK is still False, so the session
                    ' ends.
                    Select Case Head.Cmd
                        Case ModuleSocketLib.EnumSscCmd.MonitorVB6
                            fOK = ResponseMonitorForVB6(ns, Head)

                        Case ModuleSocketLib.EnumSscCmd.Monitor
                            fOK = ResponseMonitorForNET(ns, Head)

                        Case ModuleSocketLib.EnumSscCmd.ListName
                            fOK = ResponseListName(ns, Head)

                        Case ModuleSocketLib.EnumSscCmd.FileListModuleSettings
                            fOK = ResponseFileListModuleSettings(ns, Head)

                        Case ModuleSocketLib.EnumSscCmd.FileListLayout
                            fOK = ResponseFileListLayout(ns, Head)

                        Case ModuleSocketLib.EnumSscCmd.GetFileModuleSettings
                            fOK = ResponseGetFile(ns, Head, SysManager.GetModuleSettingPath(True), msg)

                        Case ModuleSocketLib.EnumSscCmd.GetFileLayout
                            fOK = ResponseGetFile(ns, Head, SysManager.GetLayoutSettingPath(True), msg)
                    End Select

                    ' Any failed reply, or any exception raised while answering, ends the session.
                    If Not fOK Then Exit While
                Catch ex As Exception
                    Exit While
                End Try
            End While
            ' Closes the socket only when the loop ended on its own; if Close was called, the
            ' socket is already shut.
            If Thread.VolatileRead(fEnd) = 0 Then Me.Close()

            ' Raised on every exit path, including after an external Close.
            RaiseEvent Closed(Me)
        End Sub

        ''' <summary>
        ''' Looks up the communication module whose ComID equals Head.MonitorComID and replies with
        ''' Result 1 and the current monitoring flag. The payload for each measurement module is
        ''' ComID, ModuleID and ModuleType (one byte each), the member count as a 4-byte Integer,
        ''' then one 4-byte Single per member.
        ''' </summary>
        Private Function ResponseMonitorForNET(ByVal ns As NetworkStream, ByVal Head As ModuleSocketLib.StructHead) As Boolean
            Head.Result = 1
            Head.Monitoring = CByte(IIf(SysMain.GetCurrentSystemManager.IsMonitoring, 1, 0))

            Dim Com() As MainObject.ClassComModule = SysMain.GetCurrentSystemManager.GetAllComModule
            Dim ComModule As MainObject.ClassComModule = Nothing

            For i As Integer = 0 To Com.GetUpperBound(0)
                If Com(i).ComID = Head.MonitorComID Then
                    ComModule = Com(i)
                    Exit For
                End If
            Next
            ' No module has that ComID, which includes an empty module list. Only the header is
            ' sent, still carrying Result 1.
            If ComModule Is Nothing Then
                Return ModuleSocketLib.SockSend(ns, Head, Nothing)
            End If

            Dim MeasModule() As MainObject.ClassMeasModule = ComModule.GetAllMeasModule

            Dim MemberCnt As Integer = 0        ' MeasModuleのメンバー数をカウントする
            For i As Integer = 0 To MeasModule.GetUpperBound(0)
                MemberCnt += MeasModule(i).MeasMember.GetLength(0)
            Next
            ' The payload size is exact: 7 bytes per module (3 ID bytes plus the Integer count)
            ' and 4 bytes per member. For 2 modules with 3 and 5 members that is 2*7 + 8*4 = 46
            ' bytes. With no modules the array is empty.
            Dim msg() As Byte = New Byte(MeasModule.GetLength(0) * 7 + MemberCnt * 4 - 1) {}      ' メッセージバッファ作成
            Dim ms As MemoryStream = New MemoryStream(msg)

            Dim bw As BinaryWriter = New BinaryWriter(ms)
            Try
                For Each Module1 As MainObject.ClassMeasModule In MeasModule   ' MeasModuleのループ
                    bw.Write(CByte(Module1.ComID))
                    bw.Write(CByte(Module1.ModuleID))
                    bw.Write(CByte(Module1.ModuleType))

                    bw.Write(Module1.MeasMember.GetLength(0))
                    For i As Integer = 0 To Module1.MeasMember.GetUpperBound(0) ' MeasMemberのループ
                        Dim val As Single
                        ' With the hold option on, a member whose alarm status has the Occur bit
                        ' set is not reassigned here. val therefore keeps whatever it holds after
                        ' the GetAlarmStatus call.
                        If MainObject.ModuleAppSetting.ServerSetting.fMeasValueHoldInAlarm Then
                            ' Alarm中は計測値ホールドオプションが設定されていたら
                            If (SysMain.GetCurrentSystemManager.GetAlarmManager.GetAlarmStatus(Module1.MeasMember(i), val) And Brilavel.SmartSite.MainObject.ClassAlarmManager.EnumAlarmStatus.Occur) <> 0 Then
                                ' アラーム中は古い値を設定
                            Else
                                ' アラーム中でなければ、新しい値を設定
                                val = Module1.MeasMember(i).MeasValue
                            End If
                        Else
                            val = Module1.MeasMember(i).MeasValue
                        End If
                        bw.Write(val)
                    Next
                Next
                bw.Close()
            Catch ex As Exception
                ' Any exception while writing discards the payload, for example an ID outside
                ' 0–255 failing CByte. The header is then sent alone, with Result still 1.
                bw.Close()
                msg = Nothing
            End Try

            Return ModuleSocketLib.SockSend(ns, Head, msg)
        End Function

        ''' <summary>
        ''' Uses the same module lookup as ResponseMonitorForNET but writes a fixed-size record per
        ''' module. Each record holds three ID bytes, the current time as an OLE Automation date
        ''' (Double), the member count as an Integer, then exactly 32 Singles.
        ''' </summary>
        Private Function ResponseMonitorForVB6(ByVal ns As NetworkStream, ByVal Head As ModuleSocketLib.StructHead) As Boolean
            Head.Result = 1
            Head.Monitoring = CByte(IIf(SysMain.GetCurrentSystemManager.IsMonitoring, 1, 0))

            Dim Com() As MainObject.ClassComModule = SysMain.GetCurrentSystemManager.GetAllComModule
            Dim ComModule As MainObject.ClassComModule = Nothing

            For i As Integer = 0 To Com.GetUpperBound(0)
                If Com(i).ComID = Head.MonitorComID Then
                    ComModule = Com(i)
                    Exit For
                End If
            Next
            If ComModule Is Nothing Then
                Return ModuleSocketLib.SockSend(ns, Head, Nothing)
            End If

            Dim MeasModule As MainObject.ClassMeasModule() = ComModule.GetAllMeasModule

            ' Each record is 3 + 8 + 4 + 32*4 = 143 bytes.
            Dim msg() As Byte = New Byte(MeasModule.GetLength(0) * 143 - 1) {}      ' メッセージバッファ作成
            Dim ms As MemoryStream = New MemoryStream(msg)

            Dim bw As BinaryWriter = New BinaryWriter(ms)
            Try
                For Each Module1 As MainObject.ClassMeasModule In MeasModule   ' MeasModuleのループ

                    bw.Write(CByte(Module1.ComID))
                    bw.Write(CByte(Module1.ModuleID))
                    bw.Write(CByte(Module1.ModuleType))

                    bw.Write(Now.ToOADate)
                    ' The true member count is written even when a module has more than 32 members
                    ' and only the first 32 values follow.
                    bw.Write(Module1.MeasMember.GetLength(0))

                    Dim i As Integer
                    For i = 0 To Module1.MeasMember.GetUpperBound(0) ' MeasMemberのループ
                        If i >= 32 Then Exit For
                        bw.Write(CSng(Module1.MeasMember(i).MeasValue))
                    Next
                    ' Pads the record with zeros. After the first loop, i equals the member count,
                    ' or 32 if the loop was cut off. A module with 5 members gets zeros in slots 5
                    ' to 31; a module with 32 or more gets no padding.
                    For i = i To 31
                        bw.Write(CSng(0))
                    Next
                Next
                bw.Close()
            Catch ex As Exception
                bw.Close()
                msg = Nothing
            End Try

            Return ModuleSocketLib.SockSend(ns, Head, msg)

        End Function

        ''' <summary>
        ''' Replies with the current configuration name, encoded with the application's text
        ''' encoding.
        ''' </summary>
        Private Function ResponseListName(ByVal ns As NetworkStream, ByVal Head As ModuleSocketLib.StructHead) As Boolean
            Head.Result = 1
            Dim name As String = SysMain.GetCurrentSystemManager.GetConfigurationName
            Dim msg As Byte() = ModuleString.GetEncodingThisApp.GetBytes(name)

            Return ModuleSocketLib.SockSend(ns, Head, msg)

        End Function

        ''' <summary>
        ''' Lists the *.xml files in the module-settings folder, excluding tgmember.xml.
        ''' </summary>
        Private Function ResponseFileListModuleSettings(ByVal ns As NetworkStream, ByVal Head As ModuleSocketLib.StructHead) As Boolean
            Dim msg As Byte() = GetFileList(SysMain.GetCurrentSystemManager.GetModuleSettingPath(False), "*.xml", New String() {"tgmember.xml"})

            Return ModuleSocketLib.SockSendFile(ns, Head, msg)
        End Function

        ''' <summary>
        ''' Lists every file in the layout folder, excluding default.xml.
        ''' </summary>
        Private Function ResponseFileListLayout(ByVal ns As NetworkStream, ByVal Head As ModuleSocketLib.StructHead) As Boolean
            Dim msg As Byte() = GetFileList(SysMain.GetCurrentSystemManager.GetLayoutSettingPath(False), "*", New String() {"default.xml"})

            Return ModuleSocketLib.SockSendFile(ns, Head, msg)
        End Function

        ''' <summary>
        ''' Sends the requested file's contents from FilePath. It replies with Result 0 and no
        ''' payload when the name is empty, the file does not exist, or reading it throws.
        ''' </summary>
        Private Function ResponseGetFile(ByVal ns As NetworkStream, ByVal Head As ModuleSocketLib.StructHead, FilePath As String, FileNameBuf() As Byte) As Boolean
            If FileNameBuf.GetLength(0) <> 0 Then
                ' Path.GetFileName keeps only the last segment of the received name, so the lookup
                ' is made directly inside FilePath.
                Dim FilePath1 As String = Path.Combine(FilePath, Path.GetFileName(ModuleString.GetEncodingThisApp.GetString(FileNameBuf)))
                If IO.File.Exists(FilePath1) Then
                    Dim msg As Byte() = Nothing
                    Dim fRead As Boolean = False
                    Try
                        msg = My.Computer.FileSystem.ReadAllBytes(FilePath1)
                        fRead = True
                    Catch ex As Exception
                        ' 失敗時は結果0のメッセージを返す
                    End Try

                    If fRead Then
                        Return ModuleSocketLib.SockSendFile(ns, Head, msg)
                    End If
                End If
            End If
            Head.Result = 0
            Return ModuleSocketLib.SockSend(ns, Head, Nothing)
        End Function

        ''' <summary>
        ''' Builds a text listing with one line per file: name, tab, last-write date and HH:mm:ss
        ''' time, tab, size in bytes. The lines are encoded with the application's encoding.
        ''' </summary>
        Private Function GetFileList(ByVal FolderPath As String, ByVal Pattern As String, ByVal ExceptionFileList() As String) As Byte()
            Dim files As New List(Of String)(IO.Directory.GetFiles(FolderPath, Pattern))

            ' 除外ファイルを除く
            If (Not ExceptionFileList Is Nothing) AndAlso (files.Count > 0) Then
                Dim ExceptionFileListUpper As String

                ' Each excluded name removes at most one entry, matched on the file name alone and
                ' case-insensitively. The Exit For also ends the scan immediately after RemoveAt
                ' shifts the list.
                For i As Integer = 0 To ExceptionFileList.GetUpperBound(0)
                    ExceptionFileListUpper = ExceptionFileList(i).ToUpper
                    For j As Integer = 0 To files.Count - 1
                        If Path.GetFileName(files(j)).ToUpper = ExceptionFileListUpper Then
                            files.RemoveAt(j)
                            Exit For
                        End If
                    Next
                Next
            End If

            ' A folder with no files, or only excluded ones, yields an empty array.
            If files.Count = 0 Then
                Return New Byte() {}
            End If

            Dim ms As New MemoryStream
            Dim sw As New StreamWriter(ms, Brilavel.SmartSite.Lib.ModuleString.GetEncodingThisApp)
            For i As Integer = 0 To files.Count - 1
                Dim fi As New FileInfo(files(i))
                Dim str As String = fi.Name & SEP_CHAR & _
                     Brilavel.SmartSite.Lib.ModuleString.getCEDateString(fi.LastWriteTime, True, True, True, False, "-") & " " & _
                     fi.LastWriteTime.ToString("HH:mm:ss") & SEP_CHAR & _
                    fi.Length.ToString
                sw.WriteLine(str)

            Next
            ' Closing the writer flushes its buffered text into ms. MemoryStream.ToArray still
            ' works after the stream is closed.
            sw.Close()
            sw.Dispose()
            Dim ret As Byte() = ms.ToArray
            ms.Dispose()


            Return ret
        End Function
    End Class

    ''' <summary>
    ''' Holds the live sessions. Access is under SyncLock because the accept thread adds to the list
    ''' while each session's thread removes itself through Server_Closed. The list is set to Nothing
    ''' at shutdown.
    ''' </summary>
    Private ServerList As New List(Of ClassServer)

    ''' <summary>
    ''' The accept thread starts at once, so the port is bound as soon as the object is created.
    ''' </summary>
    Public Sub New()
        Dim th As Thread = New Thread(New ThreadStart(AddressOf ThreadAccept))
        th.Start()
    End Sub

    ''' <summary>
    ''' Closing the listening socket makes the blocked Accept throw. That ends ThreadAccept's loop,
    ''' which then closes every session.
    ''' </summary>
    Public Sub Close()

        Thread.VolatileWrite(fEnd, CShort(1))

        If SockAccept IsNot Nothing Then SockAccept.Close()
    End Sub

    ''' <summary>
    ''' Binds and listens, then accepts clients until Close is called or Accept fails, starting one
    ''' ClassServer per connection. A bind or listen failure is shown in a critical message box and
    ''' leaves SockAccept as Nothing.
    ''' </summary>
    Private Sub ThreadAccept()


        Try
            SockAccept = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            SockAccept.Bind(New IPEndPoint(IPAddress.Any, SERVER_PORT))
        Catch ex As Exception
            MsgBox(String.Format(My.Resources.Res_ServerClient.Res_SockAcceptBindError1, SERVER_PORT.ToString) + ControlChars.NewLine + _
                   My.Resources.Res_ServerClient.Res_SockAcceptBindError2 + ControlChars.NewLine + ControlChars.NewLine + _
                   My.Resources.Res_ServerClient.Res_SockAcceptBindError3 + ControlChars.NewLine + _
                   My.Resources.Res_ServerClient.Res_SockAcceptBindError4 + ControlChars.NewLine + ControlChars.NewLine + _
                   My.Resources.Res_ServerClient.Res_SockAcceptBindError5, MsgBoxStyle.Critical)
            SockAccept = Nothing
            Exit Sub
        End Try

        Try
            SockAccept.Listen(MAX_CONNECT)
        Catch ex As Exception
            MsgBox(String.Format(My.Resources.Res_ServerClient.Res_SockAcceptBindListen1, SERVER_PORT.ToString) + ControlChars.NewLine + _
                   My.Resources.Res_ServerClient.Res_SockAcceptBindListen2 + ControlChars.NewLine + ControlChars.NewLine + _
                   My.Resources.Res_ServerClient.Res_SockAcceptBindListen3 + ControlChars.NewLine + _
                   My.Resources.Res_ServerClient.Res_SockAcceptBindListen4, MsgBoxStyle.Critical)
            SockAccept.Close()
            SockAccept = Nothing
            Exit Sub
        End Try

        ' When this file exists in the startup folder, the MAX_CONNECT limit on sessions is not
        ' applied.
        Dim fOK As Boolean = IO.File.Exists(IO.Path.Combine(Application.StartupPath, "LicenceFree.srv"))

        While (Thread.VolatileRead(fEnd) = 0)
            Dim s As Socket = Nothing

            Try
                s = SockAccept.Accept
            Catch ex As Exception
                ' Acceptに失敗した
                Exit While
            End Try

            ' Checked again because Close may have been called while Accept was waiting.
            If Thread.VolatileRead(fEnd) <> 0 Then
                Exit While
            End If

            If Not fOK Then
                Dim iCnt As Integer
                SyncLock ServerList
                    iCnt = ServerList.Count
                End SyncLock
                ' At the limit the new connection is closed at once. With 10 sessions running, an
                ' 11th client is disconnected until one of them ends.
                If iCnt >= MAX_CONNECT Then
                    s.Close()
                    Continue While
                End If
            End If

            Dim sv As ClassServer = New ClassServer(s)
            ' The handler is attached before Start, so a session that ends immediately is still
            ' removed from the list.
            AddHandler sv.Closed, AddressOf Server_Closed

            SyncLock ServerList
                ServerList.Add(sv)
            End SyncLock
            sv.Start()
        End While

        ' Closes every remaining session. Setting ServerList to Nothing tells Server_Closed that
        ' the list is gone.
        SyncLock ServerList
            For Each svr As ClassServer In ServerList
                svr.Close()
            Next
            ServerList.Clear()
            ServerList = Nothing
        End SyncLock
    End Sub

    ''' <summary>
    ''' Removes a finished session from ServerList. Once shutdown has begun it does nothing, because
    ''' ThreadAccept closes and clears the list itself. The local copy guards against ServerList
    ''' becoming Nothing between the check and the lock.
    ''' </summary>
    Private Sub Server_Closed(ByVal sender As ClassServer)
        If fEnd <> 0 Then Exit Sub
        Dim list As List(Of ClassServer) = ServerList
        If list Is Nothing Then Exit Sub
        SyncLock list
            list.Remove(sender)
        End SyncLock
    End Sub
End Class
