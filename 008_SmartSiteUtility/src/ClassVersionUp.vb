' Flashes new firmware into a 2300-series module on a background thread. The worker reads the
' module's identity and looks up a matching binary in bindata\filelist.csv. It then streams the
' file to the device in 137-byte frames, followed by a checksum frame. Start sets the target and
' clears the cancel flag before spawning the worker; Cancel only sets that flag, and the worker
' checks it between frames. Progress and the result go out through the Downloading and
' VersionUpCompleted events, both passed to ExecMainThread, and the comm object's retry count is
' raised for the run and restored in the cleanup block at EndVersionUp.
Option Strict On
Option Explicit On

Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.H2300
Imports Brilavel.SmartSite.MainObject.SysDefine
Imports Brilavel.SmartSite.Lib
Imports System.Threading
Imports System.IO
''' <summary>
''' The Class235x passed in is used for all traffic, and when it is also the module passed to Start
''' it is the target being flashed itself.
''' </summary>
Friend Class ClassVersionUp
    ''' <summary>
    ''' バージョンアップ完了通知イベントデリゲート
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="Msg"></param>
    ''' <param name="fSuccess"></param>
    ''' <remarks></remarks>
    Public Delegate Sub VersionUpCompletedEventHandler(sender As ClassVersionUp, Msg As String, fSuccess As Boolean)
    ''' <summary>
    ''' バージョンアップ完了通知イベント
    ''' </summary>
    ''' <remarks></remarks>
    Public Event VersionUpCompleted As VersionUpCompletedEventHandler
    ''' <summary>
    ''' ダウンロード中イベントデリゲート
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="status"></param>
    ''' <remarks></remarks>
    Public Delegate Sub DownloadingEventHandler(sender As ClassVersionUp, status As String)

    ''' <summary>
    ''' ダウンロード中イベント
    ''' </summary>
    ''' <remarks></remarks>
    Public Event Downloading As DownloadingEventHandler
    ''' <summary>
    ''' ２３００通信オブジェクト
    ''' </summary>
    ''' <remarks></remarks>
    Dim ComModule As Class235x
    ''' <summary>
    ''' バージョンアップの対象モジュール
    ''' </summary>
    ''' <remarks></remarks>
    Dim VerupModule As IModule
    ''' <summary>
    ''' システムマネジャ
    ''' </summary>
    ''' <remarks></remarks>
    Dim sysManager As ClassSystemManager
    ''' <summary>
    ''' キャンセルする時にTrueになる
    ''' </summary>
    ''' <remarks></remarks>
    Dim fCancel As Boolean
    ''' <summary>
    ''' trueの時は検査時バージョンチェックを行わない
    ''' </summary>
    Dim NoVersionCheck As Boolean

    ''' <param name="a_Com">２３００通信オブジェクト</param>
    ''' <param name="sys">システムマネジャ</param>
    Public Sub New(a_Com As Class235x, sys As ClassSystemManager, Optional a_NoVerCheck As Boolean = False)
        ComModule = a_Com
        sysManager = sys
        ' With a_NoVerCheck True, the binary lookup ignores version ranges and a module already at
        ' the listed version is still reflashed.
        NoVersionCheck = a_NoVerCheck
    End Sub
    ''' <summary>
    ''' バージョンアップを開始する
    ''' </summary>
    ''' <param name="a_Meas"></param>
    ''' <remarks></remarks>
    Public Sub Start(a_Meas As IModule)
        ' VerupModule and fCancel are shared with the worker thread, so both are set before the
        ' thread starts.
        VerupModule = a_Meas
        fCancel = False
        Dim verupThread As New Thread(AddressOf VersionUp)
        verupThread.Start()
    End Sub
    ''' <summary>
    ''' キャンセル
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Cancel()
        fCancel = True
    End Sub
    ''' <summary>
    ''' ダウンロードの本体
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub VersionUp()
        Dim blnSuccess As Boolean = False
        Dim fModuleStop As Boolean = False
        Dim MsgToUser As String = ""
        Dim dt_Start As Date = Now
        Dim CommRes = ComModule.OpenComm(Nothing)
        Dim strm As MemoryStream = Nothing
        ' PhysicalID is the address byte of every frame; when the comm module is the target it
        ' becomes 0, which skips receive-stop and turns SendReBoot into a no-op.
        Dim PhysicalID As Integer = VerupModule.ID
        If ComModule Is VerupModule Then
            PhysicalID = 0
        End If
        ' The original retry count is kept for restoring in cleanup; GP1 runs with at least 15
        ' retries and other types with at least 2, e.g. a GP1 set to 3 runs with 15, one set to 20
        ' keeps 20.
        Dim organaryRetry As Integer = ComModule.RetryCount
        If ComModule.ModuleType = ModuleType.GP1 Then
            If organaryRetry < 15 Then
                ComModule.RetryCount = 15
            End If
        Else
            If organaryRetry < 2 Then
                ComModule.RetryCount = 2
            End If
        End If

        Try
        Dim Identity As Class2300ModuleIdentity = Nothing
        ' The code treats a return of 1 as success throughout; Identity is filled by this call.
        If RecvFrom2300_ModuleIdentity(VerupModule, CommRes, Identity) = 1 Then
            Dim binInfo As Class2300BinInfo = SearchBinInfo(Identity, NoVersionCheck)
            Dim CurrentVersion As Integer = Identity.Version
            If binInfo Is Nothing Then
                ' Versions are shown divided by 100 with two decimals, so 123 shows as Ver1.23,
                ' and Chr(9) puts a tab before the message.
                MsgToUser = "Ver" & (CurrentVersion / 100).ToString("0.00") & Chr(9) & My.Resources.Res_ClassVersionUp.Res_InfoIsNothing
            ElseIf Not NoVersionCheck AndAlso binInfo.Version = CurrentVersion Then
                ' Without NoVersionCheck an exact version match counts as success and nothing is
                ' sent.
                MsgToUser = "Ver" & (CurrentVersion / 100).ToString("0.00") & Chr(9) & My.Resources.Res_ClassVersionUp.Res_LatestVersion
                blnSuccess = True
            Else
                If Not File.Exists(binInfo.BinFile) Then
                    MsgToUser = My.Resources.Res_ClassVersionUp.Res_FileNotExist
                Else
                    RaiseEventDownloading(My.Resources.Res_ClassVersionUp.Res_FileDownloading)
                    Try
                        ' The whole binary is loaded into memory; a read failure jumps to cleanup
                        ' while fModuleStop is still False, so no reboot is sent.
                        strm = New MemoryStream(My.Computer.FileSystem.ReadAllBytes(binInfo.BinFile))
                    Catch ex As Exception
                        MsgToUser = String.Format(My.Resources.Res_ClassVersionUp.Res_GetBinFileError, Path.GetFileName(binInfo.BinFile))
                        GoTo EndVersionUp
                    End Try
                    RaiseEventDownloading(My.Resources.Res_ClassVersionUp.Res_ComStarting)
                    ' Receive-stop goes only to a separate module; past this test fModuleStop is
                    ' set, so any later failure triggers a reboot in cleanup.
                    If PhysicalID <> 0 AndAlso SendRecStop(CommRes, PhysicalID) <> 1 Then
                        MsgToUser = My.Resources.Res_ClassVersionUp.Res_SendRecStopError
                    Else
                        fModuleStop = True
                        If SendStart(CommRes, PhysicalID) <> 1 Then
                            MsgToUser = My.Resources.Res_ClassVersionUp.Res_SendStartError
                        Else
                            ' Only UI_FC targets get the erase sequence before data frames.
                            If VerupModule.ModuleType = ModuleType.UI_FC AndAlso Send2321Erase(CommRes, PhysicalID) <> 1 Then
                                MsgToUser = My.Resources.Res_ClassVersionUp.Res_Send2321EraseError
                            Else
                                'タイミングチャートに沿って送信する
                                Dim cmd As New CommDriver.ClassSendArgs2300
                                ' Data frame of 137 bytes: a 5-byte header (address, 0, &HC6, 0,
                                ' sub-command 1) written once and reused, then 132 payload bytes
                                ' read into offset 5 for each frame.
                                cmd.SendData = New Byte(136) {}
                                With cmd
                                    .SendData(0) = CByte(PhysicalID)
                                    .SendData(1) = 0
                                    .SendData(2) = &HC6
                                    .SendData(3) = 0
                                    .SendData(4) = 1
                                End With
                                Dim Sum As UInt32 = 0
                                Dim strMsg As String = String.Format(My.Resources.Res_ClassVersionUp.Res_DownMsg, Path.GetFileName(binInfo.BinFile))
                                ' Preset so that a failed Send which jumps to cleanup already
                                ' carries the send-error text.
                                MsgToUser = My.Resources.Res_ClassVersionUp.Res_ComModuleSendError
                                ' The frame count is the length integer-divided by 132; e.g. a
                                ' 1320-byte file sends frames 0 to 9 and reports progress as
                                ' i/9*100, so 0%, 11%, and so on up to 100%.
                                For i As Long = 0 To strm.Length \ 132 - 1
                                    strm.Read(cmd.SendData, 5, 132)
                                    Sum += CalcSum(cmd.SendData)
                                    ' Cancel is checked after a frame is read and before it is
                                    ' sent, so a cancelled run stops between frames and cleanup
                                    ' reboots the stopped module.
                                    If fCancel Then
                                        MsgToUser = My.Resources.Res_ClassVersionUp.Res_Cancel
                                        GoTo EndVersionUp
                                    End If
                                    If ComModule.Send(CommRes, cmd) <> 1 Then
                                        GoTo EndVersionUp
                                    End If
                                    RaiseEventDownloading(strMsg & CInt(i / (strm.Length \ 132 - 1) * 100).ToString & "%")
                                Next
                                With cmd
                                    ' End frame uses sub-command 2 and carries the 32-bit sum
                                    ' big-endian in bytes 5 to 8; e.g. Sum &H0001A2B3 gives 00 01
                                    ' A2 B3.
                                    .SendData = New Byte(8) {}
                                    .SendData(0) = CByte(PhysicalID)
                                    .SendData(1) = 0
                                    .SendData(2) = &HC6
                                    .SendData(3) = 0
                                    .SendData(4) = 2
                                    .SendData(5) = CByte(Sum >> 24 And &HFF)
                                    .SendData(6) = CByte(Sum >> 16 And &HFF)
                                    .SendData(7) = CByte(Sum >> 8 And &HFF)
                                    .SendData(8) = CByte(Sum And &HFF)
                                    ' For targets other than GP1 the end frame is sent with
                                    ' SendOnly set.
                                    If VerupModule.ModuleType <> ModuleType.GP1 Then
                                        .SendOnly = True
                                    End If
                                End With
                                ' When the comm module flashes itself, success is accepted
                                ' whatever this Send returns.
                                If ComModule.Send(CommRes, cmd) = 1 OrElse ComModule Is VerupModule Then
                                    blnSuccess = True
                                    ' Elapsed seconds are split into minutes and seconds for the
                                    ' message; e.g. 125 s gives 2 and 5.
                                    Dim elapsedSec As Integer = CInt((Now - dt_Start).TotalSeconds)
                                    MsgToUser = String.Format(My.Resources.Res_ClassVersionUp.Res_VerupTime,
                                                              (CurrentVersion / 100).ToString("0.00"),
                                                              (binInfo.Version / 100).ToString("0.00"),
                                                              (elapsedSec \ 60).ToString, (elapsedSec Mod 60).ToString)
                                    ' The new version is written back to the object representing
                                    ' the target; a separate target is cast to Class2300MeasModule
                                    ' for this.
                                    If VerupModule Is ComModule Then
                                        ComModule.WriteVersion(binInfo.Version)
                                    Else
                                        CType(VerupModule, Class2300MeasModule).WriteVersion(binInfo.Version)
                                    End If
                                End If

                            End If
                        End If
                    End If
                End If
            End If
        Else
            MsgToUser = My.Resources.Res_ClassVersionUp.Res_ModuleIdentityError
        End If
        Catch ex As Exception
            ' The exception text is appended, so any preset error message stays as a prefix.
            MsgToUser &= ex.Message
        End Try
' Reached from normal flow and from every GoTo; it reboots a stopped module on failure, restores
' retries, reports, and then releases the stream and connection.
EndVersionUp:
        Try
            ' A reboot is needed only if the module was put into download mode and the run did not
            ' succeed.
            If Not blnSuccess AndAlso fModuleStop Then
                If SendReBoot(CommRes, PhysicalID) <> 1 Then
                    MsgToUser &= My.Resources.Res_ClassVersionUp.Res_SendReBootError
                End If
            End If
        Catch ex As Exception
            MsgToUser &= My.Resources.Res_ClassVersionUp.Res_SendReBootError
        End Try
        ComModule.RetryCount = organaryRetry
        ' The completion event is raised before the stream is disposed and the connection is
        ' closed.
        RaiseEventVersionUpCompleted(MsgToUser, blnSuccess)
        If strm IsNot Nothing Then
            strm.Dispose()
        End If
        ComModule.CloseComm(CommRes)
    End Sub
    ''' <summary>
    ''' チェックサムを計算する
    ''' </summary>
    ''' <param name="Bytes"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CalcSum(Bytes As Byte()) As UInt32
        ' Adds the bytes from index 9 to the last index, so for a 137-byte data frame that is
        ' bytes 9 to 136; UInt32 addition is overflow-checked in VB, so a sum past UInt32.MaxValue
        ' would throw.
        Dim Sum As UInt32 = 0
        For Idx As Integer = 9 To Bytes.GetUpperBound(0)
            Sum += Bytes(Idx)
        Next
        Return Sum
    End Function
    ''' <summary>
    ''' 7001にスタートを送出する
    ''' </summary>
    ''' <param name="CommRes"></param>
    ''' <param name="ID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SendStart(CommRes As Object, ID As Integer) As Integer
        ' Start frame uses sub-command 0, and its success is required before any erase or data
        ' frame is sent.
        Dim cmd As New CommDriver.ClassSendArgs2300 With {.CmdAnalyzeWait = 10000}
        cmd.SendData = New Byte(4) {}
        With cmd
            .SendData(0) = CByte(ID)
            .SendData(1) = 0
            .SendData(2) = &HC6
            .SendData(3) = 0
            .SendData(4) = 0
        End With
        Return ComModule.Send(CommRes, cmd)
    End Function
    ''' <summary>
    ''' 7001に再起動を送出する
    ''' </summary>
    ''' <param name="CommRes"></param>
    ''' <param name="ID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SendReBoot(CommRes As Object, ID As Integer) As Integer
        ' ID 0 stands for the comm module itself, which is not rebooted, so success is returned
        ' without sending.
        If ID = 0 Then
            Return 1
        End If
        Dim cmd As New CommDriver.ClassSendArgs2300
        cmd.SendData = New Byte(4) {}
        With cmd
            .SendData(0) = CByte(ID)
            .SendData(1) = 0
            .SendData(2) = &HC6
            .SendData(3) = 0
            .SendData(4) = 3
        End With
        Dim res As Integer
        ' Up to five attempts are made 100 ms apart, and the last result is returned, so 1 means
        ' one attempt succeeded.
        For i As Integer = 1 To 5
            res = ComModule.Send(CommRes, cmd)
            If res = 1 Then
                Exit For
            End If
            Thread.Sleep(100)
        Next
        Return res
    End Function
    ''' <summary>
    ''' 2321に消去を送出する
    ''' </summary>
    ''' <param name="CommRes"></param>
    ''' <param name="ID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Send2321Erase(CommRes As Object, ID As Integer) As Integer
        Dim cmd As New CommDriver.ClassSendArgs2300 With {.CmdAnalyzeWait = 10000}
        ' Six-byte erase frame with sub-command 4, where byte 5 carries a block index.
        cmd.SendData = New Byte(5) {}
        With cmd
            .SendData(0) = CByte(ID) : .SendData(1) = 0
            .SendData(2) = &HC6 : .SendData(3) = 0
            .SendData(4) = 4
        End With
        Dim res As Integer
        ' Indexes 0 to 19 are sent in order, stopping at the first result other than 1.
        For i As Integer = 0 To 19
            cmd.SendData(5) = CByte(i)
            res = ComModule.Send(CommRes, cmd)
            If res <> 1 Then
                Return res
            End If
        Next
        Return res
    End Function
    ''' <summary>
    ''' 102:7に対して、受信停止を送出する
    ''' </summary>
    ''' <param name="CommRes"></param>
    ''' <param name="ID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SendRecStop(CommRes As Object, ID As Integer) As Integer
        ' &H66 is 102; after a successful stop the thread waits 2 seconds before the caller
        ' continues.
        Dim ret As Integer = ComModule.SendService(CommRes, ID, &H66, 1, 7)
        If ret = 1 Then
            Thread.Sleep(2000)
        End If
        Return ret
    End Function
    Private Sub RaiseEventDownloading(Status As String)
        ' The event is handed to ExecMainThread rather than raised on the worker thread.
        ExecMainThread(New ModuleSystem.Delegate_ArgumentIsString(AddressOf _RaiseEventDownloading), Status, True)
    End Sub
    Private Sub _RaiseEventDownloading(status As String)
        RaiseEvent Downloading(Me, status)
    End Sub
    Private Sub RaiseEventVersionUpCompleted(Msg As String, fSuccess As Boolean)
        ' The 0 fills the Integer parameter the delegate type requires, and
        ' _RaiseEventVersionUpCompleted ignores it.
        ExecMainThread(New ModuleSystem.Delegate_ArgumentsAreStringBooleanInteger(AddressOf _RaiseEventVersionUpCompleted), Msg, fSuccess, 0, True)
    End Sub

    Private Sub _RaiseEventVersionUpCompleted(Msg As String, fSuccess As Boolean, Dummy As Integer)
        RaiseEvent VersionUpCompleted(Me, Msg, fSuccess)
    End Sub
    ''' <summary>
    ''' bindata\filelist.csv からバイナリファイルの情報一覧を読み込む
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeList() As List(Of Class2300BinInfo)
        Dim sr As StreamReader
        Try
            ' The list is read fresh on every lookup, as Shift_JIS; if the file cannot be opened,
            ' Nothing is returned and VersionUp reports missing info.
            sr = New StreamReader(Path.Combine(Application.StartupPath, "bindata\filelist.csv"), System.Text.Encoding.GetEncoding("shift_jis"))
        Catch ex As Exception
            Return Nothing
        End Try
        Dim Bininfos As New List(Of Class2300BinInfo)
        Try
            Do While Not sr.EndOfStream
                Dim strs() As String = Split(sr.ReadLine, ",")
                strs(0) = Trim(strs(0))
                ' Lines whose trimmed first field starts with # are skipped; an empty line throws
                ' here, and any throw in the loop makes the whole list Nothing.
                If strs(0)(0) = "#"c Then
                    Continue Do
                End If
                'フィールドの順番 ReadMeを見ること
                Dim bin As New Class2300BinInfo
                bin.ModuleTypeOn2300 = CInt(strs(1))
                bin.BranchNo = CInt(strs(2))
                ' Field 3 is a file name relative to bindata under the application folder; field 0
                ' serves only as the comment marker.
                bin.BinFile = Path.Combine(Path.Combine(Application.StartupPath, "bindata"), strs(3))
                Try
                    ' An unparsable sum becomes 0, whereas the other numeric fields abort the
                    ' whole read on bad input.
                    bin.FileSum = CUInt(strs(4))
                Catch ex As Exception
                    bin.FileSum = 0
                End Try
                bin.Version = CInt(strs(5))
                bin.VersionLower = CInt(strs(6))
                bin.VersionUpper = CInt(strs(7))
                Bininfos.Add(bin)
            Loop
        Catch ex As Exception
            Bininfos = Nothing
        Finally
            sr.Close()
            sr.Dispose()
        End Try
        Return Bininfos
    End Function

    Private Function SearchBinInfo(Identity As Class2300ModuleIdentity, fNoVerCheck As Boolean) As Class2300BinInfo
        Dim ver As Integer = Identity.Version
        ' Returns the first entry matching module type and branch; with fNoVerCheck the version
        ' range is ignored, otherwise it must hold the current version inclusively, e.g. range 100
        ' to 150 matches 100, 120 and 150 but not 151.
        Dim binList As List(Of Class2300BinInfo) = MakeList()
        If binList Is Nothing Then
            Return Nothing
        End If
        For Each file In binList
            If file.ModuleTypeOn2300 = Identity.module_type AndAlso
                file.BranchNo = Identity.ModelBranchNo Then
                If fNoVerCheck Then
                    Return file
                End If
                If file.VersionLower <= ver AndAlso ver <= file.VersionUpper Then
                    Return file
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' One row of filelist.csv; VersionLower and VersionUpper bound, inclusively, the installed
    ''' versions this binary applies to, and Version is written back to the module after a
    ''' successful flash.
    ''' </summary>
    Public Class Class2300BinInfo
        Public ModuleTypeOn2300 As Integer
        Public BranchNo As Integer
        Public BinFile As String
        Public FileSum As UInt32
        Public Version As Integer
        Public VersionLower As Integer
        Public VersionUpper As Integer
    End Class
End Class
