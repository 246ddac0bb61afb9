' Manages a 2354 logging unit over the command link. It keeps PC-side FTP, SNTP, recording and
' demand settings, turns them into device parameter blocks sent with SetAttributeAll, and builds
' the per-module .set, .ini and .bin files plus master.ini that define a recording. Those files
' are either sent over "F" file commands into the unit's storage (Send2354ConfigFile, used by
' RecordStart) or written to a local drive folder (Write2354ConfigToCF). RecordStart reads
' Status2354, may stop the running service and quick-format the card, checks free capacity, sets
' the clock and replaces the configuration files, and only then starts the recording service.
' During collection, DataCollectionBlock asks for recorded data one day at a time and
' MakeMeasAssmbly2354 parses each reply into timestamped blocks, while the alarm methods pull
' alarm logs and waveforms day by day under a shared lock and keep their progress in each module's
' AlarmCollectSetting.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices
Imports Brilavel.SmartSite
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.Data


Partial Public Class Class2354
    Inherits Class235x

    '========== 内部変数 ==========
    Public Status2354 As Module2354.Class2300MemoryModuleStatus = New Module2354.Class2300MemoryModuleStatus

    '========== フォーマット/CF復旧のために、外部から1回だけフォーマットするようにするフラグ ==========
    Public Property fExecFormatCF As Boolean
        Get
            Return ExecFormatCF
        End Get
        Set(ByVal value As Boolean)
            ExecFormatCF = value
        End Set
    End Property
    ''' <summary>
    ''' Backing flag for fExecFormatCF. RecordStart reads it only on the fresh-start path and clears
    ''' it before sending the format command, so one external request yields at most one quick
    ''' format, even when that format then fails.
    ''' </summary>
    Private ExecFormatCF As Boolean


    '========== コンストラクタ ==========
    Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ComID As Integer)
        MyBase.New(Manager, ModuleType, ComID)
        SetMailTitle("Mail From BRILAVEL 2354")
    End Sub


    '=== 2354設定：設定/保存 ===============================================================================================
    Protected Overrides Function ShowSettingFormFunc() As System.Windows.Forms.DialogResult
        ' The settings dialog is delegated to the bridge layer, which gets this instance and
        ' whether the map editor is active; its DialogResult is returned unchanged.
        Return LibBridge.ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function

    ''' <summary>
    ''' Lock object shared by AlarmCollect and ThreadCollect; both wrap AlarmCollectionFor2354 in
    ''' SyncLock on it, so the day-by-day alarm and waveform fetch for this unit does not run on two
    ''' threads at once.
    ''' </summary>
    Private SyncObj As Object = New Object
    ''' <summary>
    ''' The settings below live only inside this instance; the public getters and setters pass them
    ''' through Clone in both directions instead of handing out or storing the caller's object.
    ''' </summary>
    Private FtpSetting As Module2354.ClassFtpSetting = New Module2354.ClassFtpSetting
    Private FtpClientSetting As Module2354.ClassFtpClientSetting = New Module2354.ClassFtpClientSetting
    Private SntpClientSetting As Module2354.ClassSntpClientSetting = New Module2354.ClassSntpClientSetting
    ''' <summary>
    ''' Also updated from the recording dialog by the private Set2354RecordSetting overload;
    ''' CheckCFAvailable, Check2354Status and the master.ini builder read it.
    ''' </summary>
    Private Rec2354Setting As Module2354.Class2354Record = New Module2354.Class2354Record
    ''' <summary>
    ''' Source for SendDemandSetting, which turns it into the demand parameter, mail address and
    ''' alarm-entry blocks.
    ''' </summary>
    Private Demand2354Setting As Module2354.Class2354DemandSetting = New Module2354.Class2354DemandSetting

    Public Function GetFtpSetting() As Module2354.ClassFtpSetting
        Return FtpSetting.Clone()
    End Function
    Public Sub SetFtpSetting(ByVal Setting As Module2354.ClassFtpSetting)
        FtpSetting = Setting.Clone()
    End Sub


    Public Function GetFtpClientSetting() As Module2354.ClassFtpClientSetting
        Return FtpClientSetting.Clone()
    End Function
    Public Sub SetFtpClientSetting(ByVal Setting As Module2354.ClassFtpClientSetting)
        FtpClientSetting = Setting.Clone()
    End Sub


    Public Function GetSntpClientSetting() As Module2354.ClassSntpClientSetting
        Return SntpClientSetting.Clone()
    End Function
    Public Sub SetSntpClientSetting(ByVal Setting As Module2354.ClassSntpClientSetting)
        SntpClientSetting = Setting.Clone()
    End Sub


    Public Function Get2354RecordSetting() As Module2354.Class2354Record
        Return Rec2354Setting.Clone()
    End Function
    Public Sub Set2354RecordSetting(ByVal Setting As Module2354.Class2354Record)
        Rec2354Setting = Setting.Clone()
    End Sub

    ''' <summary>
    ''' Takes over only MemoryFullStop, CsvSave and AlarmAreaRate from the recording setting, and
    ''' only when its Common2354 flag is set; with the flag clear the stored record options stay
    ''' unchanged and nothing is saved. RecordStart calls this first so the capacity check and
    ''' master.ini see the new values.
    ''' </summary>
    Private Sub Set2354RecordSetting(ByVal s As ModuleRecord.ClassRecordSetting)
        If (s.Setting.Common2354) Then
            With (s.Setting)
                Rec2354Setting.MemoryFullStop = .CFFullStop
                Rec2354Setting.CsvSave = .CsvSave
                Rec2354Setting.AlarmAreaRate = .AlarmAreaRate

                SaveFile()
            End With
        End If
    End Sub

    Public Function GetDemandOptionSetting() As Module2354.Class2354DemandSetting
        Return Demand2354Setting.Clone()
    End Function
    Public Sub SetDemandOptionSetting(ByVal Setting As Module2354.Class2354DemandSetting)
        Demand2354Setting = Setting.Clone()
        ' Unlike the FTP, FTP client, SNTP and record setters, this one persists the settings at
        ' once through SaveFile.
        SaveFile()
    End Sub

    '通常設定時に追加の送信が必要なモジュールが使用
    '　Return:0x01=成功 0x02=キャンセル 他=失敗
    Protected Overrides Function SendSettingNormalOther(ByVal CommRes As Object) As Integer
        ' Runs during a normal setting transfer. Units with firmware Version 243 or later get the
        ' FTP client block and then the SNTP client block, and the first status other than
        ' COMMSTS_OK is returned at once, so a failed FTP client write skips the SNTP write. Older
        ' units get COMMSTS_OK with nothing sent.
        Dim comm_sts As Integer

        If (Is2354ForFtpClientAndSntpClient()) Then
            'FTPクライアントパラメータ設定
            comm_sts = SendTo2300_FtpClientParameter(CommRes)
            If (comm_sts <> COMMSTS_OK) Then Return comm_sts
            'SNTPパラメータ設定
            comm_sts = SendTo2300_SntpClientParameter(CommRes)
            If (comm_sts <> COMMSTS_OK) Then Return comm_sts

            Return COMMSTS_OK
        End If

        Return COMMSTS_OK
    End Function

    'FTPサーバパラメータ設定

    Public Function SendTo2300_FtpParameter(ByVal CommRes As Object) As Integer
        ' The FTP server block is written with the same 0 and 1 arguments to SetAttributeAll as
        ' the FTP client and SNTP blocks; the status of that single write is the result.
        Dim FTPserver As Module2354.Class2300FtpParameter

        FTPserver = ToFtpParameter(FtpSetting)

        Return SetAttributeAll(CommRes, FTPserver, 0, 1)

    End Function
    ''' <summary>
    ''' ToPCLanFuncSetting performs the reverse of this mapping, so a field added here needs its
    ''' counterpart there to survive a read-back from the unit.
    ''' </summary>
    Private Function ToFtpParameter(ByVal setting As Module2354.ClassFtpSetting) As Module2354.Class2300FtpParameter
        Dim r As Module2354.Class2300FtpParameter

        With setting
            r = New Module2354.Class2300FtpParameter
            r.fAuth = H2300.To2300Bool(.fAuth)
            r.port_no = CType(.PortNo, UShort)
            r.username = .UserName
            r.password = .Password
        End With

        Return r
    End Function

    'FTPクライアントパラメータ設定

    Public Function SendTo2300_FtpClientParameter(ByVal CommRes As Object) As Integer
        Dim FTPclient As Module2354.Class2300FtpClientParameter

        FTPclient = ToFtpClientParameter(FtpClientSetting)

        Return SetAttributeAll(CommRes, FTPclient, 0, 1)

    End Function
    Private Function ToFtpClientParameter(ByVal setting As Module2354.ClassFtpClientSetting) As Module2354.Class2300FtpClientParameter
        Dim r As New Module2354.Class2300FtpClientParameter

        With r
            .UseFtpClient = H2300.To2300Bool(setting.fUse)
            ' The device field holds the inverse of ActiveMode: passive mode is sent as true, and
            ' ToPCLanFuncSetting negates it again when reading back.
            .ConnectionType = H2300.To2300Bool(Not setting.ActiveMode)
            .FileNameRule = CType(setting.FileNameRule, Byte)
            .TransferInterval = setting.DataTransInterval
            .TransferTimeOffset = setting.DataTransOffset
            .PortNo = CType(setting.PortNo, UShort)
            ' Flags is rebuilt from zero. Bit 0 is set when the header is turned off (inverted
            ' sense) and bit 1 when appending to files is on, so header off with append on gives
            ' 3, and header on without append gives 0.
            .Flags = 0
            If (setting.fHeaderOn = False) Then
                .Flags = CType(.Flags Or &H1, UShort)
            End If
            If (setting.fFileAppend) Then
                .Flags = CType(.Flags Or &H2, UShort)
            End If
            .HostName = setting.FtpServer
            .UserName = setting.UserName
            .Password = setting.Password
            .ServerPath = setting.ServerPath
        End With

        Return r
    End Function

    'SNTPクライアントパラメータ設定

    Public Function SendTo2300_SntpClientParameter(ByVal CommRes As Object) As Integer
        Dim SNTPclient As Module2354.Class2300SntpClientParameter

        SNTPclient = ToSntpClientParameter(SntpClientSetting)

        Return SetAttributeAll(CommRes, SNTPclient, 0, 1)

    End Function
    ''' <summary>
    ''' Converts the SNTP setting into device units: both offsets are seconds on the device, while
    ''' the PC setting holds minutes.
    ''' </summary>
    Private Function ToSntpClientParameter(ByVal setting As Module2354.ClassSntpClientSetting) As Module2354.Class2300SntpClientParameter
        Dim r As New Module2354.Class2300SntpClientParameter

        With r
            .UseSntp = H2300.To2300Bool(setting.fUse)
            ' Minutes to seconds, e.g. a DataSettingOffset of 5 becomes 300.
            .AdjustTimeOffset = setting.DataSettingOffset * 60
            ' In UTC mode the signed local offset comes from DataOffset minutes and is negative
            ' when UtcPlus is False, so DataOffset 330 with UtcPlus False gives -19800. Without
            ' UTC mode the value depends only on the UI language: 32400 for Japanese, else 0.
            If (setting.fUseUtc) Then
                .LocalDefferenceSec = setting.DataOffset * 60
                If (setting.UtcPlus = False) Then
                    .LocalDefferenceSec *= -1
                End If
            Else
                ' ToPCLanFuncSetting reads 32400 back as the non-UTC case, so a UTC entry of plus
                ' 540 minutes also produces 32400 and reads back as non-UTC with DataOffset 540.
                If (ModuleString.IsLanguageJapanese()) Then
                    .LocalDefferenceSec = 32400
                Else
                    .LocalDefferenceSec = 0
                End If
            End If
            .PortNo = CType(setting.PortNo, UShort)
            .HostName = setting.NtpServer
        End With

        Return r
    End Function

    ''' <summary>
    ''' Writes a file to the unit by first creating each parent directory and then writing the data
    ''' to the full path. A failed step stops the loop and its status is returned; in simulation
    ''' nothing is sent.
    ''' </summary>
    Private Function SendTo2300_File(ByVal CommRes As Object, ByVal FileName As String, ByVal data() As Byte) As Integer
        Dim strFileName As String
        Dim i As Integer

        If (ModuleSystem.SIMULATION) Then Return COMMSTS_OK

        ' Example: "A:\SET\01_02.set" splits into A:, SET and 01_02.set, so the loop sends MakeDir
        ' for "A:\SET" and then Write for the whole path. The drive-only prefix at index 0 is
        ' never sent on its own, and a name with no backslash sends nothing and leaves comm_sts at
        ' its initial 0.
        Dim astr() As String = Split(FileName, "\")
        Dim comm_sts As Integer

        For i = 1 To astr.Length - 1
            strFileName = ""
            For m As Integer = 0 To i
                strFileName &= astr(m)
                If (m <> i) Then strFileName &= "\"
            Next

            Dim cmd As EnumFCommandMode
            ' Every prefix short of the last element is treated as a directory; only the final,
            ' complete path carries the data.
            If (i <> astr.Length - 1) Then
                cmd = EnumFCommandMode.MakeDir
            Else
                cmd = EnumFCommandMode.Write
            End If

            If (cmd = EnumFCommandMode.MakeDir) Then
                comm_sts = SendTo2300_File_Sub(CommRes, cmd, strFileName, Nothing)
            Else
                'write data
                comm_sts = SendTo2300_File_Sub(CommRes, cmd, strFileName, data)
            End If
            If (comm_sts <> COMMSTS_OK) Then Exit For
        Next

        Return comm_sts
    End Function

    ''' <summary>
    ''' Quick format uses the same "F" frame as the file commands, with the literal name "A" and no
    ''' payload.
    ''' </summary>
    Private Function SendTo2300_QuickFormat(ByVal CommRes As Object) As Integer
        If (ModuleSystem.SIMULATION) Then Return COMMSTS_OK

        Return SendTo2300_File_Sub(CommRes, EnumFCommandMode.QuickFormat, "A", Nothing)
    End Function

    Public Function SendTo2300_DeleteFile(ByVal CommRes As Object, ByVal FileName As String) As Integer
        If (ModuleSystem.SIMULATION) Then Return COMMSTS_OK

        ' An empty array is passed, but SendTo2300_File_Sub appends data only for Write, so delete
        ' requests carry just the mode byte and the name.
        Dim data() As Byte = New Byte() {}
        Return SendTo2300_File_Sub(CommRes, EnumFCommandMode.Delete, FileName, data)
    End Function

    Public Function SendTo2300_DeleteFolder(ByVal CommRes As Object, ByVal FileName As String) As Integer
        If (ModuleSystem.SIMULATION) Then Return COMMSTS_OK

        Dim data() As Byte = New Byte() {}
        Return SendTo2300_File_Sub(CommRes, EnumFCommandMode.DeleteDir, FileName, data)
    End Function

    ''' <summary>
    ''' Shared sender for all "F" commands. It builds the frame, sends it, and reads the first reply
    ''' byte as success (non-zero) or refusal (zero).
    ''' </summary>
    Private Function SendTo2300_File_Sub(ByVal CommRes As Object, ByVal Mode As EnumFCommandMode, ByVal FileName As String, Optional ByVal data() As Byte = Nothing) As Integer
        ' Names are encoded as Shift-JIS here, whereas RecvFrom2300_List uses the application's
        ' encoding.
        Dim buf() As Byte = System.Text.Encoding.GetEncoding("shift-jis").GetBytes(FileName)
        Dim sys_idx As Integer
        Dim comm_sts As Integer


        ' Frame length is the mode byte, the name bytes and a 0 terminator, plus the payload for
        ' Write only: a 4-byte name gives 6 bytes, or 16 with 10 bytes of data. For Write, data
        ' must not be Nothing, since its Length is read here.
        sys_idx = 1 + buf.Length + 1
        If (Mode = EnumFCommandMode.Write) Then sys_idx += data.Length

        Dim send_args As New CommDriver.ClassSendArgs2300
        ReDim send_args.SendData(sys_idx - 1)

        With send_args
            .CommandType = "F"
            .SendData(0) = CType(Mode, Byte)

            sys_idx = 1
            For i As Integer = 0 To buf.Length - 1
                .SendData(sys_idx) = buf(i)
                sys_idx += 1
            Next

            ' The 0 byte ends the name; for Write the payload starts right after it.
            .SendData(sys_idx) = 0
            sys_idx += 1

            If (Mode = EnumFCommandMode.Write) Then
                'write data
                For i As Integer = 0 To data.Length - 1
                    .SendData(sys_idx) = data(i)
                    sys_idx += 1
                Next
            End If

            If (Mode = EnumFCommandMode.QuickFormat) Then
                .CmdAnalyzeWait = 30000
            Else
                .CmdAnalyzeWait = 30000
            End If

        End With

        comm_sts = Send(CommRes, send_args)
        If (comm_sts <> COMMSTS_OK) Then Return comm_sts

        Dim ra As CommDriver.ClassRecvArgs2300 = GetRecvArgs(CommRes)
        ' An empty reply counts as an analyze failure; a zero status byte also sets
        ' LastFileSendError before failing.
        If (ra.RecvSize < 1) Then Return COMMSTS_ANALYZEFAIL
        If (ra.RecvData(0) = 0) Then
            LastFileSendError = True
            Return COMMSTS_ANALYZEFAIL
        End If

        Return COMMSTS_OK
    End Function

    ''' <summary>
    ''' Set to True by SendTo2300_File_Sub when the unit answers a file command with status byte 0;
    ''' within this class it is only ever set to True.
    ''' </summary>
    Public Property LastFileSendError As Boolean


    ''' <summary>
    ''' Reads a whole file from the unit. The frame is mode &amp;H2, the Shift-JIS name and a 0
    ''' terminator, with a receive buffer of 1 MiB plus 128 bytes; on success data is replaced with
    ''' the reply minus its leading status byte.
    ''' </summary>
    Public Function RecvFrom2300_File(ByVal CommRes As Object, ByVal FileName As String, ByRef data() As Byte) As Integer
        Dim buf() As Byte = System.Text.Encoding.GetEncoding("shift-jis").GetBytes(FileName)
        Dim sys_idx As Integer
        Dim comm_sts As Integer


        sys_idx = 1 + buf.Length + 1

        Dim args As New CommDriver.ClassSendArgs2300
        ReDim args.SendData(sys_idx - 1)

        With args
            .CommandType = "F"
            .SendData(0) = &H2

            sys_idx = 1
            For i As Integer = 0 To buf.Length - 1
                .SendData(sys_idx) = buf(i)
                sys_idx += 1
            Next

            .SendData(sys_idx) = 0

            .CmdAnalyzeWait = 30000
            .RecvBufSize = (1024 * 1024) + 128
        End With

        comm_sts = Send(CommRes, args)
        If (comm_sts <> COMMSTS_OK) Then Return comm_sts

        Dim ra As CommDriver.ClassRecvArgs2300 = GetRecvArgs(CommRes)
        If (ra.RecvSize < 1) Then Return COMMSTS_ANALYZEFAIL
        If (ra.RecvData(0) = 0) Then Return COMMSTS_ANALYZEFAIL

        With ra
            ' RecvSize counts the status byte, so data gets RecvSize - 1 bytes: a 101-byte reply
            ' yields 100 bytes, and a reply holding only the status byte yields an empty array.
            ReDim data(.RecvSize - 2)
            Array.ConstrainedCopy(.RecvData, 1, data, 0, data.Length)
        End With

        Return COMMSTS_OK
    End Function

    'データフォルダ内のリストを取得
    Public Function RecvFrom2300_List(ByVal CommRes As Object, ByVal FolderName As String, ByVal FolderList As List(Of String), ByVal FileList As List(Of String)) As Integer
        ' Asks for the entries of one folder and appends them to the caller's lists, which are not
        ' cleared first and must not be Nothing. In simulation it returns OK with the lists
        ' untouched.
        If (ModuleSystem.SIMULATION) Then Return COMMSTS_OK

        Dim buf() As Byte = ModuleString.GetEncodingThisApp().GetBytes(FolderName)
        Dim Args As New CommDriver.ClassSendArgs2300
        ' Frame is mode &H6, the folder name and a closing 0; the last element is set to 0 before
        ' the name bytes fill elements 1 onward.
        ReDim Args.SendData(1 + buf.Length + 1 - 1)

        With Args
            .CommandType = "F"
            .SendData(0) = &H6
            .SendData(.SendData.GetUpperBound(0)) = &H0 '終端

            For i As Integer = 0 To buf.GetUpperBound(0)
                .SendData(i + 1) = buf(i)
            Next

            .CmdAnalyzeWait = 30000
            .RecvBufSize = (1024 * 1024) + 128
        End With

        Dim comm_sts As Integer = Send(CommRes, Args)
        If (comm_sts <> COMMSTS_OK) Then Return comm_sts

        Dim Recv As CommDriver.ClassRecvArgs2300 = GetRecvArgs(CommRes)
        If (Recv.RecvSize < 1) Then Return COMMSTS_ANALYZEFAIL
        If (Recv.RecvData(0) = 0) Then Return COMMSTS_ANALYZEFAIL


        ' After the status byte the reply is a run of entries, each a type byte (1 for folder,
        ' anything else for file) followed by a 0-terminated name. Example: 01 | 01 'L' 'O' 'G' 00
        ' | 00 'A' '.' 'T' 'X' 'T' 00 adds "LOG" to FolderList and "A.TXT" to FileList.
        Dim ByteCount As Integer = Recv.RecvSize - 1
        Dim Index As Integer = 1
        Dim Buffer As New List(Of Byte)

        While (ByteCount > 0)
            If (Index >= Recv.RecvData.Length) Then Return COMMSTS_ANALYZEFAIL
            'File=0,Flder=1
            Dim FileOrFolder As Boolean = Recv.RecvData(Index) = 1
            Index += 1
            ByteCount -= 1

            Buffer.Clear()
            While (True)
                ' A name that runs out of bytes before its 0 terminator fails the whole call, but
                ' entries already added to the lists stay there.
                If (ByteCount <= 0 OrElse Index >= Recv.RecvData.Length) Then Return COMMSTS_ANALYZEFAIL
                Dim b As Byte = Recv.RecvData(Index)
                Index += 1
                ByteCount -= 1

                If (b = 0) Then
                    Dim str As String = ModuleString.GetEncodingThisApp().GetString(Buffer.ToArray)
                    If (FileOrFolder) Then
                        FolderList.Add(str)
                    Else
                        FileList.Add(str)
                    End If
                    Exit While
                End If
                Buffer.Add(b)
            End While
        End While

        Return COMMSTS_OK
    End Function

    ''' <summary>
    ''' Sends a 4-byte "D" command carrying the given service byte. RecordStart and RecordStop pass
    ''' &amp;H3A when the status shows recording, and RecordStart passes &amp;H39 once the
    ''' configuration files are in place. Only the transport status is returned; the reply body is
    ''' not examined.
    ''' </summary>
    Public Function SendTo2300_StartStop2(ByVal CommRes As Object, ByVal Service As Integer, Optional ByVal TimeoutMs As Integer = -1) As Integer
        If (ModuleSystem.SIMULATION) Then Return COMMSTS_OK

        Dim args As New CommDriver.ClassSendArgs2300
        ' A TimeoutMs of zero or less keeps the CmdAnalyzeWait default of ClassSendArgs2300.
        If (TimeoutMs > 0) Then args.CmdAnalyzeWait = TimeoutMs

        ReDim args.SendData(3)
        With args
            .CommandType = "D"
            .SendData(0) = &H0
            .SendData(1) = CType(Service, Byte)
            .SendData(2) = &H66
            .SendData(3) = &H1
        End With

        Return Send(CommRes, args)
    End Function

    'CFカードの書き込み可能容量をチェック
    Private Sub CheckCFAvailable(ByRef Msg As String)
        ' An empty Msg on return means there is enough room; otherwise it holds a message that
        ' starts with a line break. Status2354 must already be current, which RecordStart ensures
        ' by reading it before calling here.
        Msg = ""

        If (ModuleSystem.SIMULATION) Then Return

        ' The estimate combines one day of recorded data (PC-side figure with cluster allowances),
        ' the configuration files measured by a dry run of Send2354ConfigFile, and the alarm share
        ' of the free space; CalcRecordCpacity turns these into a count that must reach 2.
        Dim file_size As ULong = GetFileSizeOfOneDay(True, Rec2354Setting.CsvSave, -1, -1)
        Dim setting_size As ULong = CalsSettingFileSize()
        ' GetAlarmAreaSize_B returns 0 when alarm data saving does not apply, so the alarm reserve
        ' counts only on firmware that saves alarm data.
        Dim act_cf_size As ULong = GetAlarmAreaSize_B(Status2354.CFAvailable_B, Get2354RecordSetting.AlarmAreaRate)
        Dim RecordCapacity As ULong = Module2354.Class2300MemoryModuleStatus.CalcRecordCpacity(Status2354.CFAvailable_MB, file_size, setting_size, act_cf_size)
        If RecordCapacity < 2 Then
            Msg &= vbNewLine
            Msg &= String.Format(My.Resources.Res_Class2354.Res_CFAvailable1, Module2354.Class2300MemoryModuleStatus.FileSizeToString(file_size)) + vbNewLine
            Msg &= My.Resources.Res_Class2354.Res_CFAvailable2
            Msg &= vbNewLine + vbNewLine + String.Format(My.Resources.Res_Class2354.Res_CFAvailable3, Status2354.strCFAvailable_MB)
        End If
    End Sub

    ''' <summary>
    ''' Starts recording on the unit, or keeps the running record when fUsePrevCollectedDate holds.
    ''' Every exit after OpenComm goes through END_SUB, which closes the link, logs the attempt and
    ''' shows a message on failure; True means COMMSTS_OK.
    ''' </summary>
    Public Overrides Function RecordStart(ByVal s As ModuleRecord.ClassRecordSetting, ByVal fUsePrevCollectedDate As Boolean) As Boolean
        Dim comm_sts As Integer
        ' Record options must be copied before the capacity check and the master.ini build below
        ' read them.
        Set2354RecordSetting(s)

        Dim CommRes As Object = OpenComm(Nothing)
        Dim msg As String = ""

        comm_sts = Recv2300_2354Status(CommRes, Status2354)
        If (comm_sts <> COMMSTS_OK) Then GoTo END_SUB

        ' IsCFMount fills msg with the reason when no card is mounted; the leading line break
        ' separates it from the FullName line added at END_SUB.
        If (Not Status2354.IsCFMount(msg)) Then
            msg = vbNewLine + msg
            comm_sts = COMMSTS_ANALYZEFAIL
            GoTo END_SUB
        End If

        If (fUsePrevCollectedDate) Then
            ' Continuing is possible only if the unit is still recording (or in simulation) and
            ' RecordManager finds the same configuration as the previous record; otherwise the
            ' flag is dropped and a full restart follows.
            If (Status2354.IsRecording Or ModuleSystem.SIMULATION) Then
                'In case that module is recording & not transferring the prev record data to pc,
                'confirm what data is not trancfered to PC, and then, set fUsePrevCollectedDate
                fUsePrevCollectedDate = RecordManager.IsSameConfigAsPrevRecord(Me)
            Else
                'モジュール名が前回と同一でも記録中の前回データがモジュール内に残っていないので、記録をやり直す
                fUsePrevCollectedDate = False
            End If
        End If

        If (Not fUsePrevCollectedDate) Then

            ' A running recording is stopped first. Only a cancel aborts here; any other status
            ' from the stop is overwritten by the steps that follow.
            If (Status2354.IsRecording) Then
                comm_sts = SendTo2300_StartStop2(CommRes, &H3A, 10000)
                If (comm_sts = COMMSTS_CANCEL) Then GoTo END_SUB
            End If

            ' Cleared before formatting so a requested format is tried once; the 3-second pause
            ' gives the unit time before the status, and with it the free space, is read again.
            If (ExecFormatCF) Then
                ExecFormatCF = False
                comm_sts = SendTo2300_QuickFormat(CommRes)
                If (comm_sts = COMMSTS_CANCEL) Then GoTo END_SUB
                If (comm_sts = COMMSTS_ANALYZEFAIL) Then
                    msg = My.Resources.Res_Class2354.Res_CommError
                    GoTo END_SUB
                End If
                Threading.Thread.Sleep(3000)

                comm_sts = Recv2300_2354Status(CommRes, Status2354)
                If (comm_sts <> COMMSTS_OK) Then GoTo END_SUB
            End If

            ' Capacity is checked after the optional format so the free space reflects the freshly
            ' formatted card.
            CheckCFAvailable(msg)
            If (msg <> "") Then
                comm_sts = COMMSTS_ANALYZEFAIL
                GoTo END_SUB
            End If

            ' The unit's clock is set before the configuration files go out; master.ini carries
            ' start and stop in the same 2300 time base.
            comm_sts = SendTo2300_Time(CommRes, -1)
            If (comm_sts <> COMMSTS_OK) Then GoTo END_SUB

            ' -1 marks "no start" or "no stop" in master.ini; otherwise the dates are converted to
            ' 2300 time.
            Dim start_date As Integer = -1
            Dim stop_date As Integer = -1
            If (s.Setting.RecStartDate <> Nothing) Then
                start_date = H2300.To2300Time(s.Setting.RecStartDate)
            End If
            If (s.Setting.RecStopDate <> Nothing) Then
                stop_date = H2300.To2300Time(s.Setting.RecStopDate)
            End If

            Dim RecNum As ULong
            Try
                ' Send2354ConfigFile rethrows any failure while building a file as an Exception,
                ' and its message becomes the reason shown to the user.
                comm_sts = Send2354ConfigFile(CommRes, RecNum, True, start_date, stop_date)
            Catch ex As Exception
                msg = vbNewLine + ex.Message
                comm_sts = COMMSTS_ANALYZEFAIL
                GoTo END_SUB
            End Try

            ' On an analyze failure the status is read again, so a card that is no longer mounted
            ' is reported with the IsCFMount text; otherwise the generic analyze message is used.
            If (comm_sts = COMMSTS_ANALYZEFAIL) Then
                comm_sts = Recv2300_2354Status(CommRes, Status2354)
                If (comm_sts <> COMMSTS_OK) Then GoTo END_SUB
                If (Not Status2354.IsCFMount(msg)) Then
                    msg = vbNewLine + msg
                    comm_sts = COMMSTS_ANALYZEFAIL
                    GoTo END_SUB
                End If

                comm_sts = COMMSTS_ANALYZEFAIL
                GoTo END_SUB
            End If

            If (comm_sts <> COMMSTS_OK) Then GoTo END_SUB

            ' The start wait grows with the number of modules (see
            ' CalcWaitTimeMs_ForRecord2Service); on an analyze failure the refreshed status
            ' supplies ErrorMessage_AtStart as the reason.
            comm_sts = SendTo2300_StartStop2(CommRes, &H39, CalcWaitTimeMs_ForRecord2Service())
            If (comm_sts <> COMMSTS_OK) Then
                If (comm_sts <> COMMSTS_ANALYZEFAIL) Then GoTo END_SUB

                comm_sts = Recv2300_2354Status(CommRes, Status2354)
                If (comm_sts <> COMMSTS_OK) Then GoTo END_SUB

                msg = Status2354.ErrorMessage_AtStart + vbNewLine
                comm_sts = COMMSTS_ANALYZEFAIL
                GoTo END_SUB
            End If
        End If

        ' Reached both after a fresh start and when continuing the previous record, with comm_sts
        ' at COMMSTS_OK in both, so the PC-side module state is updated on every successful path.
        Dim cmm_list() As ClassMeasModule = GetAllMeasModule()
        SetModuleConfig_RecStart(s, fUsePrevCollectedDate, cmm_list)

END_SUB:
        CloseComm(CommRes)

        ' The log entry marks the continuation mode when the previous collected date is reused.
        OutLog_RecordStartStop(True, comm_sts, IIf(fUsePrevCollectedDate, ModuleLogEx.Res_LogRecExMode, ""))
        If (comm_sts <> COMMSTS_OK) Then
            ' With no specific reason collected, the generic text for the status code is shown.
            If (msg.Trim = "") Then msg = CommDriver.GetCommStatusMessage(comm_sts)
            msg = FullName + vbNewLine + msg
            ModuleSystem.AppMsgBox(msg, MsgBoxStyle.Exclamation)
        End If

        Return (comm_sts = COMMSTS_OK)
    End Function
    ''' <summary>
    ''' Allows 1500 ms per module with a floor of 30000 ms: 10 modules give 15000, raised to 30000,
    ''' while 30 modules give 45000.
    ''' </summary>
    Private Function CalcWaitTimeMs_ForRecord2Service() As Integer
        Dim waitMs As Integer = 1500 * MeasModuleList.Count
        If (waitMs < 30000) Then waitMs = 30000
        Return waitMs
    End Function

    ''' <summary>
    ''' Turns the PC-side recording state off first, then optionally stops the unit. The stop
    ''' command is skipped when the status says the unit is no longer recording, which still counts
    ''' as success.
    ''' </summary>
    Public Overrides Function RecordStop(ByVal fSendStopToModule As Boolean) As Boolean
        SetModuleConfig_RecStop()               'PCモジュールの記録状態をOFFにする

        ' Without sending, the stop is logged as successful in continuation mode and True is
        ' returned with no link opened.
        If (Not fSendStopToModule) Then
            OutLog_RecordStartStop(False, COMMSTS_OK, ModuleLogEx.Res_LogRecExMode)
            Return True
        End If

        Dim CommRes As Object = OpenComm(Nothing)
        Dim msg As String = ""
        Dim comm_sts As Integer

        If (ModuleSystem.SIMULATION) Then
            comm_sts = COMMSTS_OK
            GoTo END_SUB
        End If

        comm_sts = Recv2300_2354Status(CommRes, Status2354)
        If (comm_sts = COMMSTS_OK) Then
            ' Nothing to stop; END_SUB is reached with comm_sts still COMMSTS_OK.
            If (Not Status2354.IsRecording) Then GoTo END_SUB

            comm_sts = SendTo2300_StartStop2(CommRes, &H3A, 10000)
            If (comm_sts = COMMSTS_OK) Then GoTo END_SUB
        End If

        ' Failure path: msg is still empty here, so the message is the generic text for the
        ' failing status, prefixed with the unit name; execution then falls through into END_SUB.
        If (msg.Trim = "") Then msg = CommDriver.GetCommStatusMessage(comm_sts)
        msg = FullName + vbNewLine + msg
        ModuleSystem.AppMsgBox(msg, MsgBoxStyle.Exclamation)

END_SUB:
        CloseComm(CommRes)

        OutLog_RecordStartStop(False, comm_sts, "")

        Return (comm_sts = COMMSTS_OK)
    End Function

    ''' <summary>
    ''' Clears the stored start and stop dates on every module. The For Each converts each element
    ''' to Class2300MeasModule, so any other module type raises InvalidCastException.
    ''' </summary>
    Protected Sub SetModuleConfig_ResetStartStopTime()
        Dim MeasModules() As ClassMeasModule = GetAllMeasModule()
        For Each mm As Class2300MeasModule In MeasModules
            mm.InitRecordSetting_StartStopDate()
        Next
    End Sub

    ''' <summary>
    ''' Dry run of Send2354ConfigFile with fSend False and a throwaway link object: nothing is sent,
    ''' but each file is built and its cluster-rounded size summed, and then one more cluster is
    ''' added. Any exception yields 0. The dry run also resets the modules' start and stop dates.
    ''' </summary>
    Public Function CalsSettingFileSize() As ULong
        Dim RecNum As ULong

        Try
            Send2354ConfigFile(New Object, RecNum, False, -1, -1)
            RecNum += CLUSTER_SIZE
        Catch ex As Exception
            Return 0
        End Try
        Return RecNum
    End Function

    ''' <summary>
    ''' Rounds a size up to the next cluster boundary but always adds room: for a cluster size C,
    ''' C+1 becomes 2C, an exact 2C becomes 3C, and 0 becomes C.
    ''' </summary>
    Private Function AddClusterSize(ByVal FileSize As ULong) As ULong
        Dim x As ULong = FileSize Mod CLUSTER_SIZE

        FileSize += CLUSTER_SIZE - x

        Return FileSize
    End Function

    ''' <summary>
    ''' Replaces the configuration on the unit, or with fSend False only measures it. AllFileSize is
    ''' added to, not reset, so callers start it at 0. For each module with recorded members the
    ''' .set, .ini and .bin files are built in that order; master.ini comes last and is built even
    ''' when no module records.
    ''' </summary>
    Friend Function Send2354ConfigFile(ByVal CommRes As Object, ByRef AllFileSize As ULong, Optional ByVal fSend As Boolean = True, _
                                       Optional ByVal StartTime As Integer = -1, Optional ByVal StopTime As Integer = -1) As Integer
        ' In simulation a real send returns at once without touching AllFileSize, while a dry run
        ' still measures the files.
        If (ModuleSystem.SIMULATION And fSend) Then Return COMMSTS_OK

        Dim comm_sts As Integer
        Dim FileSize As ULong

        Try
            ' The folder on the unit is created and emptied before new files go in, so files of
            ' modules that no longer record do not remain.
            If (fSend) Then
                comm_sts = Send2354DeleteConfigFile(CommRes)
                If (comm_sts <> COMMSTS_OK) Then Return comm_sts
            End If

            '記録開始／記録停止時刻をリセット
            SetModuleConfig_ResetStartStopTime()

            Dim MeasModules() As ClassMeasModule = GetAllMeasModule()
            For i As Integer = 0 To MeasModules.Length - 1
                ' The -1 index returns the members the module records; modules without any are
                ' left out of every file.
                Dim rm() As ClassMeasMember = MeasModules(i)(-1)
                '中間キーに記録されているか？
                If (rm.Length <= 0) Then Continue For

                '"000.set"を作って、書き込み
                comm_sts = Send2354SetFile(CommRes, MeasModules(i), FileSize, fSend)
                If (comm_sts <> COMMSTS_OK) Then Return comm_sts
                ' Each file is charged a whole number of clusters through AddClusterSize.
                AllFileSize += AddClusterSize(FileSize)

                '"000.ini"を作って、書き込み
                comm_sts = Send2354ModuleIniFile(CommRes, MeasModules(i), rm, FileSize, fSend)
                If (comm_sts <> COMMSTS_OK) Then Return comm_sts
                AllFileSize += AddClusterSize(FileSize)

                '"000.bin"を作って、書き込み
                comm_sts = Send2354BinFile(CommRes, MeasModules(i), FileSize, fSend)
                If (comm_sts <> COMMSTS_OK) Then Return comm_sts
                AllFileSize += AddClusterSize(FileSize)
            Next

            comm_sts = Send2354MasterFile(CommRes, MeasModules, FileSize, fSend, StartTime, StopTime)
            If (comm_sts <> COMMSTS_OK) Then Return comm_sts
            AllFileSize += AddClusterSize(FileSize)

        Catch ex As Exception
            ' Any exception is rethrown as a new Exception carrying only the message, which is
            ' what RecordStart shows to the user.
            Throw New Exception(ex.Message)
        End Try

        Return comm_sts
    End Function

    ''' <summary>
    ''' Overridable so a derived class can place the configuration files in another folder; the send
    ''' path and Check2354ConfigExist both go through it.
    ''' </summary>
    Protected Overridable Function GetStrSetFolder() As String
        Return STR_2354_SET_FOLDER
    End Function

    Private Function SendTo2300_File_Sub_ForFolder(ByVal CommRes As Object) As Integer
        Dim FileName As String = STR_CF_PATH & GetStrSetFolder()
        Return SendTo2300_File_Sub(CommRes, EnumFCommandMode.MakeDir, FileName, Nothing)
    End Function

    ''' <summary>
    ''' MakeDir is sent first so that AllDelete has an existing folder to act on.
    ''' </summary>
    Private Function Send2354DeleteConfigFile(ByVal CommRes As Object) As Integer
        If (ModuleSystem.SIMULATION) Then Return COMMSTS_OK

        Dim comm_sts As Integer
        comm_sts = SendTo2300_File_Sub_ForFolder(CommRes)
        If (comm_sts <> COMMSTS_OK) Then Return comm_sts

        Dim FileName As String = STR_CF_PATH & GetStrSetFolder()

        Return SendTo2300_File_Sub(CommRes, EnumFCommandMode.AllDelete, FileName, Nothing)
    End Function

    '2354用ファイル作成 & コマンドでモジュールに送信 & FileSizeに合計ファイルサイズを取得
    Private Function Send2354BinFile(ByVal CommRes As Object, ByVal cmm As ClassMeasModule, ByRef FileSize As ULong, ByVal fSend As Boolean) As Integer
        'eb_save_data(fixed_area, measa, time_s, 0xff, sizeof(time_s));
        Dim strms As New MemoryStream
        ' Builds the .bin content in memory through BinaryWriterBE. FileSize is set even on a dry
        ' run, which is how CalsSettingFileSize measures it; a build failure surfaces as an
        ' Exception with the collected message.
        Dim bw As BinaryWriterBE

        Try
            bw = New BinaryWriterBE(strms)
        Catch ex As Exception
            strms.Close()
            strms.Dispose()
            Throw New Exception(ex.Message)
        End Try

        Dim bMakeFileData As Boolean = False
        Dim ErrMsg As String = ""
        Dim out_data() As Byte = Nothing
        Dim cmm2300 As Class2300MeasModule = cmm
        Try
            Make2354BinFileData(bw, cmm2300, ErrMsg)
            ' Flush before ToArray so nothing held by the writer is missing from out_data.
            bw.Flush()

            out_data = strms.ToArray()
            bMakeFileData = True

            FileSize = CType(out_data.Length, ULong)

        Catch ex As Exception
            ErrMsg = ex.Message
            FileSize = 0
        Finally
            bw.Close()
            strms.Close()
            strms.Dispose()
        End Try

        If (Not bMakeFileData) Then Throw New Exception(ErrMsg)

        If (Not fSend) Then Return COMMSTS_OK

        Dim strFileName As String = STR_CF_PATH & GetStrSetFolder() & "\" & Get2354BinBaseName(cmm)

        Return SendTo2300_File(CommRes, strFileName, out_data)
    End Function

    '2354用ファイル作成 & コマンドでモジュールに送信 & FileSizeに合計ファイルサイズを取得
    Private Function Send2354SetFile(ByVal CommRes As Object, ByVal cmm As ClassMeasModule, ByRef FileSize As ULong, ByVal fSend As Boolean) As Integer
        'eb_save_data(fixed_area, measa, time_s, 0xff, sizeof(time_s));
        Dim strms As New MemoryStream
        Dim bw As BinaryWriterBE

        Try
            bw = New BinaryWriterBE(strms)
        Catch ex As Exception
            strms.Close()
            strms.Dispose()
            Throw New Exception(ex.Message)
        End Try

        Dim bMakeFileData As Boolean = False
        Dim ErrMsg As String = ""
        Dim out_data() As Byte = Nothing
        Dim cmm2300 As Class2300MeasModule = cmm
        Try
            Make2354SetData(bw, cmm2300, ErrMsg)
            bw.Flush()

            out_data = strms.ToArray()
            FileSize = CType(out_data.Length, ULong)


            bMakeFileData = True

        Catch ex As Exception
            ErrMsg = ex.Message
            FileSize = 0
        Finally
            bw.Close()
            strms.Close()
            strms.Dispose()
        End Try

        If (Not bMakeFileData) Then Throw New Exception(ErrMsg)
        If (Not fSend) Then Return COMMSTS_OK

        Dim strFileName As String = STR_CF_PATH & GetStrSetFolder() & "\" & Get2354SetBaseName(cmm2300)

        Return SendTo2300_File(CommRes, strFileName, out_data)
    End Function

    'モジュールini作成 & コマンドでモジュールに送信 & FileSizeに合計ファイルサイズを取得
    Private Function Send2354ModuleIniFile(ByVal CommRes As Object, ByVal mm As ClassMeasModule, ByVal rm() As ClassMeasMember, ByRef FileSize As ULong, ByVal fSend As Boolean) As Integer
        'eb_save_data(fixed_area, measa, time_s, 0xff, sizeof(time_s));
        Dim strms As New MemoryStream
        Dim sw As StreamWriter

        Try
            sw = New StreamWriter(strms, System.Text.Encoding.GetEncoding("shift-jis"))
        Catch ex As Exception
            strms.Close()
            strms.Dispose()
            Throw New Exception(ex.Message)
        End Try

        Dim bMakeFileData As Boolean = False
        Dim ErrMsg As String = ""
        Dim out_data() As Byte = Nothing
        Try
            ' Make2354ModuleIniFileData reports failure through its return value and ErrMsg rather
            ' than throwing; both lead to the Exception below.
            bMakeFileData = Make2354ModuleIniFileData(sw, mm, rm, ErrMsg)
            If (bMakeFileData) Then
                ' The StreamWriter buffers text; without this Flush, ToArray would return short or
                ' empty content.
                sw.Flush()

                out_data = strms.ToArray()
                FileSize = CType(out_data.Length, ULong)
            End If

        Catch ex As Exception
            ErrMsg = ex.Message
            FileSize = 0
        Finally
            sw.Close()
            sw.Dispose()
            strms.Close()
            strms.Dispose()
        End Try

        If (Not bMakeFileData) Then Throw New Exception(ErrMsg)
        If (Not fSend) Then Return COMMSTS_OK

        Dim strFileName As String = STR_CF_PATH & GetStrSetFolder() & "\" & Get2354IniBaseName(mm)
        Return SendTo2300_File(CommRes, strFileName, out_data)
    End Function

    'CsvHeader作成 & コマンドでモジュールに送信 & CsvHeaderFileSizeに合計ファイルサイズを取得
    Private Function Send2354CsvHeadFile(ByVal CommRes As Object, ByVal mm_list() As ClassMeasModule, ByRef CsvHeaderFileSize As Integer) As Integer
        'eb_save_data(fixed_area, measa, time_s, 0xff, sizeof(time_s));
        Dim strms As New MemoryStream
        ' Builds csvhead.ini in memory and sends it whenever the build succeeds. Unlike the other
        ' builders it has no dry-run switch, and the size it reports is the character count from
        ' Make2354CsvHeaderFileData.
        Dim sw As StreamWriter

        Try
            sw = New StreamWriter(strms, System.Text.Encoding.GetEncoding("shift-jis"))
        Catch ex As Exception
            strms.Close()
            strms.Dispose()
            Throw New Exception(ex.Message)
        End Try

        Dim bMakeFileData As Boolean = False
        Dim ErrMsg As String = ""
        Dim out_data() As Byte = Nothing
        Try
            bMakeFileData = Make2354CsvHeaderFileData(sw, mm_list, CsvHeaderFileSize, ErrMsg)
            If (bMakeFileData) Then
                sw.Flush()

                out_data = strms.ToArray()
            End If

        Catch ex As Exception
            ErrMsg = ex.Message
        Finally
            sw.Close()
            sw.Dispose()
            strms.Close()
            strms.Dispose()
        End Try

        If (Not bMakeFileData) Then Throw New Exception(ErrMsg)

        Dim strFileName As String = STR_CF_PATH & GetStrSetFolder() & "\" & "csvhead.ini"

        Return SendTo2300_File(CommRes, strFileName, out_data)
    End Function


    'マスタ作成 & コマンドでモジュールに送信 & FileSizeに合計ファイルサイズを取得
    Private Function Send2354MasterFile(ByVal CommRes As Object, ByVal mm_list() As ClassMeasModule, _
                                        ByRef FileSize As ULong, ByVal fSend As Boolean, Optional ByVal StartTime As Integer = -1, Optional ByVal StopTime As Integer = -1) As Integer
        ' msg doubles as the failure flag: any text left in it after the build becomes an
        ' Exception.
        Dim msg As String = ""
        'eb_save_data(fixed_area, measa, time_s, 0xff, sizeof(time_s));

        Dim strms As New MemoryStream
        Dim sw As StreamWriter
        Try
            sw = New StreamWriter(strms, System.Text.Encoding.GetEncoding("shift-jis"))
        Catch ex As Exception
            msg = ex.Message

            strms.Close()
            strms.Dispose()
            Throw New Exception(msg)
        End Try

        Dim out_data() As Byte = Nothing
        Try
            ' The one-day size written into master.ini is the device-side figure (fForPC False),
            ' which leaves out the per-module cluster allowances that the PC-side estimate adds to
            ' the CSV share.
            If (Make2354MasterFileData(sw, mm_list, GetFileSizeOfOneDay(False, Rec2354Setting.CsvSave, -1, -1), msg, StartTime, StopTime)) Then
                sw.Flush()

                out_data = strms.ToArray()
                FileSize = CType(out_data.Length, ULong)
            End If
        Catch ex As Exception
            msg = ex.Message
            FileSize = 0
        Finally
            sw.Close()
            sw.Dispose()
            strms.Close()
            strms.Dispose()
        End Try

        If (msg <> "") Then Throw New Exception(msg)
        If (Not fSend) Then Return COMMSTS_OK

        Dim strFileName As String = STR_CF_PATH & GetStrSetFolder() & "\" & "master.ini"

        'Write data to cf card
        Return SendTo2300_File(CommRes, strFileName, out_data)
    End Function


    ' 2300記録装置のセットアップ情報を読む
    '  Return:0x01=成功 0x02=キャンセル 他=失敗
    Public Function Recv2300_2354Status(ByVal CommRes As Object, ByRef s As Module2354.Class2300MemoryModuleStatus) As Integer
        ' Simulation replaces both s and Status2354 with a fresh object filled by SetDebugData and
        ' marked OK.
        If (ModuleSystem.SIMULATION) Then
            Dim sim As New Module2354.Class2300MemoryModuleStatus
            sim.SetDebugData()
            sim._CommStatus = COMMSTS_OK

            s = sim
            Status2354 = sim

            Return COMMSTS_OK
        End If

        Dim cs As New CommDriver.ClassSendArgs2300
        Dim ref As H2300.I2300ClassData = s
        Dim comm_sts As Integer

        ' GetAttributeAll fills the status structure through the I2300ClassData interface. On
        ' failure the code is recorded in Status2354, which is the object the callers in this
        ' class pass as s.
        comm_sts = GetAttributeAll(CommRes, ref, 0, 1)
        If (comm_sts <> COMMSTS_OK) Then
            Status2354._CommStatus = CType(comm_sts, Byte)
            Return comm_sts
        End If

        ' After a successful read, s and Status2354 both refer to whatever ref holds, and it is
        ' marked OK.
        s = ref
        Status2354 = s
        Status2354._CommStatus = COMMSTS_OK
        Return COMMSTS_OK
    End Function

    ''' <summary>
    ''' Checks the FTP client end to end: writes a small timestamped text file to the unit's drive,
    ''' then asks the unit to upload it and maps its one-word answer to a Japanese message in
    ''' ErrMsg. Only the answer "OK" returns True.
    ''' </summary>
    Public Function FtpClientTest(ByRef ErrMsg As String) As Boolean
        '2354にてCF/USBドライブのセットアップ時、ディレクトリ情報が書かれているテキストファイルを1つCF/USBドライブに保存して
        '処理完了の状態をFTPクライアントのエラー内容としてPCへ通知する
        '書き込みに失敗した場合は通信エラーとして処理する  
        Dim Res As Boolean = False

        Dim CommRes As Object = OpenComm(Nothing)
        Dim name As String = GetModuleModelNumber(ModuleType)

        ' "A:\FTP_TEST.txt" has only the drive above it, so SendTo2300_File sends a single Write
        ' with no MakeDir. In simulation this write reports success and the query below is still
        ' sent.
        Dim comm_sts As Integer = SendTo2300_File(CommRes, "A:\FTP_TEST.txt", System.Text.Encoding.GetEncoding("shift-jis").GetBytes(Now.ToString() & " " & name & " FTP Test File." & vbCrLf))

        If comm_sts <> COMMSTS_OK Then
            'テストに失敗しました。テスト用ファイルをCFカードに書き込めませんでした。
            ErrMsg = "テスト用ファイルをCFカードに書き込めませんでした"
            GoTo END_SUB
        End If

        Dim data As String = Nothing
        ' The upload result can take long to arrive, hence the 92000 ms wait on the ASCII query.
        comm_sts = GetAsciiCommand(CommRes, ":FTPC:TTST?", data, 0, 92000, 0, True)
        If comm_sts <> COMMSTS_OK Then
            'テストに失敗しました。ファイル転送中に{2}との通信がタイムアウトしました。
            ErrMsg = name & "との通信でタイムアウトしました"
            GoTo END_SUB
        End If

        Select Case data
            Case "OK"
                'テストに成功しました。本器予備送信先からFTPサーバへファイル[FTP_TEST.txt]が送信されました。
                Res = True
                ErrMsg = "テストに成功しました。" & vbCrLf & name & "からFTPサーバへ FTP_TEST.txt が送信されました。"
            Case "DISABLE"
                ErrMsg = "FTPクライアントが無効に設定されています"
            Case "CONNECT ERROR"
                'テストに失敗しました。FTPサーバに接続できませんでした。
                ErrMsg = "テストに失敗しました。FTPサーバに接続できませんでした。"
            Case "LOGIN ERROR"
                'テストに失敗しました。FTPサーバに接続を拒否されました。
                ErrMsg = "テストに失敗しました。FTPサーバに接続を拒否されました。"
            Case "TRANSFER ERROR"
                'テストに失敗しました。ファイル転送中にエラーが発生しました。
                ErrMsg = "テストに失敗しました。ファイル転送中にエラーが発生しました。"
            Case Else
                'テストに失敗しました。
                ErrMsg = "テストに失敗しました。"
        End Select

END_SUB:

        CloseComm(CommRes)
        Return Res
    End Function

    ''' <summary>
    ''' Fills the PC-side objects from the three device blocks read back from the unit, reversing
    ''' ToFtpParameter, ToFtpClientParameter and ToSntpClientParameter.
    ''' </summary>
    Private Shared Sub ToPCLanFuncSetting(ByVal FTPServer As Module2354.Class2300FtpParameter, ByVal PcFTPServer As Module2354.ClassFtpSetting, _
                                          ByVal FTPClient As Module2354.Class2300FtpClientParameter, ByVal PcFTPClient As Module2354.ClassFtpClientSetting, _
                                          ByVal SNTPClient As Module2354.Class2300SntpClientParameter, ByVal PcSNTPClient As Module2354.ClassSntpClientSetting)
        With FTPServer
            ' A server block read from the unit marks the FTP server setting as in use.
            PcFTPServer.fNotUse = False
            PcFTPServer.fAuth = H2300.ToVbBool(.fAuth)
            PcFTPServer.PortNo = .port_no
            PcFTPServer.UserName = .username
            PcFTPServer.Password = .password
        End With

        With FTPClient
            PcFTPClient.fUse = H2300.ToVbBool(.UseFtpClient)
            PcFTPClient.ActiveMode = Not H2300.ToVbBool(.ConnectionType)
            PcFTPClient.FileNameRule = .FileNameRule
            PcFTPClient.DataTransInterval = .TransferInterval
            PcFTPClient.DataTransOffset = .TransferTimeOffset
            PcFTPClient.PortNo = .PortNo
            ' Bit 0 set means header off, so the header is on when the bit is clear; bit 1 set
            ' means append.
            PcFTPClient.fHeaderOn = ((.Flags And &H1) = 0)
            PcFTPClient.fFileAppend = ((.Flags And &H2) <> 0)
            PcFTPClient.FtpServer = .HostName
            PcFTPClient.UserName = .UserName
            PcFTPClient.Password = .Password
            PcFTPClient.ServerPath = .ServerPath
        End With

        With SNTPClient
            PcSNTPClient.fUse = H2300.ToVbBool(.UseSntp)
            ' Integer division back to minutes truncates, e.g. 330 seconds reads back as 5.
            PcSNTPClient.DataSettingOffset = .AdjustTimeOffset \ 60
            ' 32400 is read as the language-based non-UTC value with 540 minutes. Any other value
            ' is taken as a UTC offset whose sign gives UtcPlus and whose magnitude in minutes
            ' gives DataOffset, so -19800 becomes UtcPlus False and 330.
            If (.LocalDefferenceSec = 32400) Then
                PcSNTPClient.fUseUtc = False
                PcSNTPClient.UtcPlus = True
                PcSNTPClient.DataOffset = 540
            Else
                PcSNTPClient.fUseUtc = True
                PcSNTPClient.UtcPlus = (.LocalDefferenceSec >= 0)
                PcSNTPClient.DataOffset = System.Math.Abs(.LocalDefferenceSec \ 60)
            End If
            PcSNTPClient.PortNo = .PortNo
            PcSNTPClient.NtpServer = .HostName
        End With
    End Sub

    Public ReadOnly Property SettingDirName2354() As String
        Get
            Return GetStrSetFolder()
        End Get
    End Property

    ''' <summary>
    ''' Any exception while combining or checking the path yields False.
    ''' </summary>
    Public Function Check2354ConfigExist(ByVal a_drive_path As String) As Boolean
        Dim r As Boolean = False

        Try
            r = Directory.Exists(Path.Combine(a_drive_path, GetStrSetFolder()))
        Catch ex As Exception
        End Try

        Return r
    End Function

    '記録メンバを持つモジュールの数を返す
    Private Function CheckRecMemberExist(ByVal mm_list() As ClassMeasModule) As Integer
        ' Counts modules that record at least one member; Write2354ConfigToCF refuses to write
        ' when it is 0, and master.ini carries the count in its header.
        Dim ret As Integer = 0
        Dim cmm As ClassMeasModule

        If (mm_list.Length < 1) Then Return 0

        For Each cmm In mm_list
            If (cmm(-1).Length > 0) Then ret += 1
        Next

        Return ret
    End Function

    ''' <summary>
    ''' Writes the same configuration files as Send2354ConfigFile to a local drive. The folder is
    ''' deleted and recreated, the .set, .ini and .bin files follow for each recording module, and
    ''' master.ini comes last. On the first failure strErr receives a resource message plus the
    ''' exception text.
    ''' </summary>
    Public Function Write2354ConfigToCF(ByVal a_drive_path As String, ByRef strErr As String) As Boolean
        Dim strFullPath As String = Path.Combine(a_drive_path, STR_2354_SET_FOLDER)
        Dim mm_list() As ClassMeasModule = GetAllMeasModule()

        If (CheckRecMemberExist(mm_list) < 1) Then
            strErr = My.Resources.Res_Class2354.Res_ModuleZeroError1
            Return False
        End If

        ' Deleting the old folder first matters because the text files are opened in append mode;
        ' without it a second write would add to the previous contents.
        If (Check2354ConfigExist(a_drive_path)) Then
            Try
                Directory.Delete(strFullPath, True)
            Catch ex As Exception
                strErr = String.Format(My.Resources.Res_Class2354.Res_DeleteDirError, strFullPath) + vbCrLf + vbCrLf + ex.Message
                Return False
            End Try
        End If

        Try
            Directory.CreateDirectory(strFullPath)
        Catch ex As Exception
            strErr = String.Format(My.Resources.Res_Class2354.Res_CreateDirError, strFullPath) + vbCrLf + vbCrLf + ex.Message
            Return False
        End Try

        '記録開始／記録停止時刻をリセット
        SetModuleConfig_ResetStartStopTime()

        Dim ErrMsg As String = ""
        ' Modules without recorded members get no files, matching the send path.
        For Each mm As ClassMeasModule In mm_list
            'record member count==0 なら　ConfigFileを作成しない
            Dim rm() As ClassMeasMember = mm(-1)
            If (rm.Length > 0) Then
                If (Not Write2354SetFile(strFullPath, mm, ErrMsg)) Then
                    strErr = String.Format(My.Resources.Res_Class2354.Res_WriteSetFileError, strFullPath) + vbCrLf + vbCrLf + ErrMsg
                    Return False
                End If

                If (Not Write2354ModuleIniFile(strFullPath, mm, rm, ErrMsg)) Then
                    strErr = My.Resources.Res_Class2354.Res_WriteModuleIniFileError + vbCrLf + vbCrLf + ErrMsg
                    Return False
                End If

                If (Not Write2354BinFile(strFullPath, mm, ErrMsg)) Then
                    strErr = My.Resources.Res_Class2354.Res_WriteBinFileError & vbCrLf & vbCrLf & ErrMsg
                    Return False
                End If
            End If
        Next

        Dim AllFileSize As ULong
        If (Not Write2354MasterFile(strFullPath, mm_list, ErrMsg, AllFileSize)) Then
            strErr = String.Format(My.Resources.Res_Class2354.Res_MasterFileError, strFullPath) + vbCrLf + vbCrLf + ErrMsg
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Writes the .set file; a module without recorded members returns False with an empty ErrMsg.
    ''' The result is True only when ErrMsg is still empty after the build.
    ''' </summary>
    Private Function Write2354SetFile(ByVal strSetPath As String, ByVal cmm As ClassMeasModule, ByRef ErrMsg As String) As Boolean
        Dim cmm2300 As Class2300MeasModule = cmm

        ErrMsg = ""
        If (cmm2300(-1).Length < 1) Then Return False

        Dim strFileName As String = Path.Combine(strSetPath, Get2354SetBaseName(cmm2300))
        Dim fs As FileStream
        Dim bw As BinaryWriterBE

        Try
            fs = New FileStream(strFileName, FileMode.Create)
        Catch ex As Exception
            ErrMsg = ex.Message
            Return False
        End Try

        Try
            bw = New BinaryWriterBE(fs)
        Catch ex As Exception
            ErrMsg = ex.Message
            Return False
        End Try

        Try
            Make2354SetData(bw, cmm2300, ErrMsg)
        Catch ex As Exception
            ErrMsg = ex.Message
        Finally
            bw.Close()
            fs.Close()
            fs.Dispose()
        End Try

        Return (ErrMsg = "")
    End Function

    ''' <summary>
    ''' Each module setting becomes one record: Short 1, Short length, ModuleID, 2, command byte,
    ''' input value, then the raw setting structure. The length counts the four single bytes after
    ''' it plus the structure, so a 20-byte structure gives 24 and a 28-byte record in all.
    ''' </summary>
    Private Function Make2354SetData(ByRef bw As BinaryWriterBE, ByVal mm As Class2300MeasModule, ByRef ErrMsg As String) As Boolean
        Try
            Dim rec_sett_list As List(Of H2300.I2300ClassData) = mm.GetListOfModuleSettings()
            Dim cmdList As List(Of Byte) = Nothing
            Dim in_val_list As List(Of Byte) = Nothing
            ' cmdList and in_val_list run parallel to rec_sett_list; a missing entry raises an
            ' exception that becomes False with its message.
            mm.GetListOfModuleSettingsCommand(cmdList, in_val_list)

            For i As Integer = 0 To rec_sett_list.Count - 1
                bw.Write(CType(&H1, Short))
                bw.Write(CType(Marshal.SizeOf(rec_sett_list(i)) + 4, Short))
                bw.Write(CType(mm.ModuleID, Byte))
                bw.Write(CType(&H2, Byte))
                bw.Write(cmdList(i))
                bw.Write(in_val_list(i))

                Dim buf(Marshal.SizeOf(rec_sett_list(i)) - 1) As Byte

                ' ConvEndian is called before the structure is marshalled, so the copied bytes
                ' reflect its effect; Marshal.SizeOf needs a type with a defined layout.
                rec_sett_list(i).ConvEndian()
                Dim hBuffer As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(rec_sett_list(i)))
                Marshal.StructureToPtr(rec_sett_list(i), hBuffer, False)
                Marshal.Copy(hBuffer, buf, 0, Marshal.SizeOf(rec_sett_list(i)))
                Marshal.FreeHGlobal(hBuffer)

                ' These bytes go straight to the underlying stream, after the six header fields
                ' written through the writer.
                bw.BaseStream.Write(buf, 0, buf.Length)
            Next

        Catch ex As Exception
            ErrMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Example: ComID 3 and ModuleID 12 give "03_12.set"; the same stem is used for .ini and .bin,
    ''' and IDs above 99 simply print more digits.
    ''' </summary>
    Private Function Get2354SetBaseName(ByVal mm As ClassMeasModule) As String
        Return ComID.ToString("00") & "_" & mm.ModuleID.ToString("00") & ".set"
    End Function

    Private Function Get2354IniBaseName(ByVal mm As ClassMeasModule) As String
        Return ComID.ToString("00") & "_" & mm.ModuleID.ToString("00") & ".ini"
    End Function

    ''' <summary>
    ''' AllFileSize is set to the device-side one-day size, which is also what goes into the header
    ''' line.
    ''' </summary>
    Private Function Write2354MasterFile(ByVal strSetPath As String, ByVal mm_list() As ClassMeasModule, ByRef ErrMsg As String, ByRef AllFileSize As ULong) As Boolean
        Dim strFileName As String = Path.Combine(strSetPath, "master.ini")

        ErrMsg = ""

        AllFileSize = GetFileSizeOfOneDay(False, Rec2354Setting.CsvSave, -1, -1)

        Dim sw As StreamWriter
        Try
            ' Opened in append mode; Write2354ConfigToCF has just recreated the folder, so the
            ' file starts empty there.
            sw = New StreamWriter(strFileName, True, System.Text.Encoding.GetEncoding("shift-jis"))
        Catch ex As Exception
            ErrMsg = ex.Message
            Return False
        End Try

        Try
            Make2354MasterFileData(sw, mm_list, AllFileSize, ErrMsg, -1, -1)
        Catch ex As Exception
            ErrMsg = ex.Message
        Finally
            sw.Close()
            sw.Dispose()
        End Try

        Return (ErrMsg = "")
    End Function

    ''' <summary>
    ''' Writes master.ini: one header line, then one line per module that records, each naming its
    ''' .ini file.
    ''' </summary>
    Private Function Make2354MasterFileData(ByRef sw As StreamWriter, ByVal mm_list() As ClassMeasModule, _
                                            ByVal AllFileSize As ULong, ByRef ErrMsg As String, Optional ByVal StartTime As Integer = -1, Optional ByVal StopTime As Integer = -1) As Boolean

        Dim RecSetting As Module2354.Class2354Record = Get2354RecordSetting()
        Dim bCsvSave As Boolean = RecSetting.CsvSave
        ' The CSV flag stays on only if at least one recording module has a type other than 12:
        ' with recording modules of types 12 and 5 it stays on, with only type 12 (or none
        ' recording) it is turned off.
        If (bCsvSave) Then
            Dim f As Boolean = True
            For Each mm As ClassMeasModule In mm_list
                If (mm(-1).Length >= 1) Then
                    If (mm.ModuleType <> 12) Then
                        f = False
                        Exit For
                    End If
                End If
            Next
            bCsvSave = Not f
        End If

        Try
            ' Header fields in order: title, format version 1.01, count of recording modules, CSV
            ' flag, memory-full-stop flag, high and low 32 bits of the day size, start and stop
            ' time (-1 for none), language flag (0 Japanese, 1 other) and the alarm area rate as a
            ' fraction.
            sw.Write("BRILAVEL 2354 Master File,1.01," & CheckRecMemberExist(mm_list).ToString)
            sw.Write(IIf(bCsvSave, ",1", ",0"))
            sw.Write(IIf(RecSetting.MemoryFullStop, ",1", ",0"))
            sw.Write(",")
            ' The 64-bit size is split in two: 5,000,000,000 bytes writes 1 and 705032704.
            sw.Write(AllFileSize >> 32)
            sw.Write(",")
            sw.Write(AllFileSize Mod (1UL << 32))
            sw.Write(",")
            sw.Write(StartTime.ToString())
            sw.Write(",")
            sw.Write(StopTime.ToString())
            sw.Write(",")
            If (ModuleString.IsLanguageJapanese()) Then
                sw.Write("0")
            Else
                sw.Write("1")
            End If
            sw.Write(",")
            ' A rate of 25 is written as 0.25.
            sw.Write(RecSetting.AlarmAreaRate / 100.0)
            sw.Write(vbCr & vbLf)
            ' Per-module fields: ComID, ModuleID, module type, recorded member count, comment,
            ' interval in seconds and the .ini file name.
            For Each mm As ClassMeasModule In mm_list
                If (mm(-1).Length >= 1) Then
                    sw.Write(ComID.ToString() + ",")
                    sw.Write(mm.ModuleID.ToString() + ",")
                    sw.Write(mm.ModuleType.ToString() + ",")
                    sw.Write(mm.RecMemberCount(-1).ToString() + ",")
                    sw.Write(mm.ModuleComment + ",")
                    sw.Write(mm.RecIntervalSec.ToString() + ",")
                    sw.Write(Get2354IniBaseName(mm))
                    sw.Write(vbCr & vbLf)
                End If
            Next

        Catch ex As Exception
            ErrMsg = ex.Message
        End Try

        Return (ErrMsg = "")
    End Function

    Private Function Write2354ModuleIniFile(ByVal strSetPath As String, ByVal mm As ClassMeasModule, ByVal rm() As ClassMeasMember, ByRef ErrMsg As String) As Boolean
        ErrMsg = ""
        Dim strFileName As String = Path.Combine(strSetPath, Get2354IniBaseName(mm))

        Dim sw As StreamWriter
        Try
            sw = New StreamWriter(strFileName, True, System.Text.Encoding.GetEncoding("shift-jis"))
        Catch ex As Exception
            ErrMsg = ex.Message
            Return False
        End Try

        Try
            Make2354ModuleIniFileData(sw, mm, rm, ErrMsg)
        Catch ex As Exception
            ErrMsg = ex.Message
        Finally
            sw.Close()
            sw.Dispose()
        End Try

        Return (ErrMsg = "")
    End Function

    ''' <summary>
    ''' Writes one module's item file: a header with the recorded member count, three labelled lines
    ''' (interval, default module name, comment), a blank line, then one line per recorded member.
    ''' </summary>
    Private Function Make2354ModuleIniFileData(ByRef sw As StreamWriter, ByVal mm As ClassMeasModule, ByVal rm() As ClassMeasMember, ByRef ErrMsg As String) As Boolean
        Dim header As String = "BRILAVEL 2354 Item File,1,"
        Try
            sw.Write(header & mm.RecMemberCount(-1).ToString() & vbCrLf)
            sw.Write(My.Resources.Res_Class2354.Res_IntervalSec & mm.RecIntervalSec.ToString() & vbCrLf)
            sw.Write(My.Resources.Res_Class2354.Res_ModuleName & GetDefaultModuleName(mm.ModuleType) & vbCrLf)
            sw.Write(My.Resources.Res_Class2354.Res_ModuleComment & mm.ModuleComment & vbCrLf)
            sw.Write(vbCrLf)

            ' The attribute and comment arrays are indexed in step with rm, so they must hold at
            ' least rm.Length entries.
            Dim MemberAttribute() As String = mm.RecMemberAttribute(-1)
            Dim MemberComment() As String = mm.RecMemberComment(-1)

            For i As Integer = 0 To rm.Length - 1
                Dim rms As ModuleMeasMember.ClassMeasMemberSetting = rm(i).GetMemberSetting()

                sw.Write(MemberAttribute(i) & ",")
                sw.Write(rm(i).UnitWithoutExp & ",")
                sw.Write(MemberComment(i) & ",")
                ' Each member line holds attribute, unit without exponent, comment, exponent text,
                ' exponent as a number, and the digit count, which is 0 for logic members.
                sw.Write(ExpString(rms.Disp.DgtExpIndex) & ",")
                sw.Write(ToExpReal(rms.Disp.DgtExpIndex).ToString() + ",")
                If (rm(i).IsLogic) Then
                    sw.Write("0")
                Else
                    sw.Write(rms.Disp.DgtNum.ToString())
                End If
                sw.Write(vbCrLf)
            Next

        Catch ex As Exception
            ErrMsg = ex.Message
        End Try

        Return (ErrMsg = "")
    End Function

    ''' <summary>
    ''' Writes one "m"-prefixed monitor item file per module, appending through WriteAllText. Its
    ''' rows cover every measured member of the module, not only recorded ones; the StringBuilder is
    ''' emptied before each module so nothing carries over.
    ''' </summary>
    Private Function Write2354MonitorIniFile(ByVal strSetPath As String, ByVal mm_list() As ClassMeasModule, ByRef ErrMsg As String) As Boolean
        Dim header As String = "BRILAVEL 2354 Monitor Item File,1,"
        Dim sb As New System.Text.StringBuilder

        Try
            For Each mm As ClassMeasModule In mm_list
                Dim strFileName As String = Path.Combine(strSetPath, "m" + Get2354IniBaseName(mm))

                If (sb.Length > 0) Then
                    sb.Remove(0, sb.Length)
                End If

                sb.Append(header & mm.RecMemberCount(-1).ToString() & vbCrLf)

                sb.Append(My.Resources.Res_Class2354.Res_ModuleComment2 & mm.ModuleComment & vbCrLf)
                sb.Append(vbCrLf)

                Dim rm() As ClassMeasMember = mm.MeasMember

                For i As Integer = 0 To rm.Length - 1
                    Dim rms As ModuleMeasMember.ClassMeasMemberSetting = rm(i).GetMemberSetting()

                    sb.Append(rm(i).UnitWithoutExp & ",")
                    sb.Append(rms.Comment & ",")
                    sb.Append(ExpString(rms.Disp.DgtExpIndex) & ",")
                    sb.Append(ToExpReal(rms.Disp.DgtExpIndex).ToString() + ",")
                    If (rm(i).IsLogic) Then
                        sb.Append("0")
                    Else
                        sb.Append(rms.Disp.DgtNum.ToString())
                    End If
                    sb.Append(vbCrLf)
                Next

                My.Computer.FileSystem.WriteAllText(strFileName, sb.ToString(), True, System.Text.Encoding.GetEncoding("shift-jis"))
            Next

            Return True

        Catch ex As Exception
            ErrMsg = ex.Message
            Return False
        End Try
    End Function


    Private Function Get2354BinBaseName(ByVal mm As ClassMeasModule) As String
        Return ComID.ToString("00") & "_" & mm.ModuleID.ToString("00") & ".bin"
    End Function

    Private Function Write2354BinFile(ByVal strSetPath As String, ByVal cmm As ClassMeasModule, ByRef ErrMsg As String) As Boolean
        ErrMsg = ""
        Dim cmm2300 As Class2300MeasModule = cmm
        Dim strFileName As String = Path.Combine(strSetPath, Get2354BinBaseName(cmm2300))
        Dim fs As FileStream

        Try
            fs = New FileStream(strFileName, FileMode.Create)
        Catch ex As Exception
            ErrMsg = ex.Message
            Return False
        End Try

        Dim bw As BinaryWriterBE
        Try
            bw = New BinaryWriterBE(fs)
        Catch ex As Exception
            ErrMsg = ex.Message
            fs.Close()
            fs.Dispose()
            Return False
        End Try

        Try
            Make2354BinFileData(bw, cmm2300, ErrMsg)
        Catch ex As Exception
            ErrMsg = ex.Message
        Finally
            bw.Close()
            fs.Close()
            fs.Dispose()
        End Try

        Return (ErrMsg = "")
    End Function

    ''' <summary>
    ''' Layout: five Shorts (recorded member count, interval, module type, class ID, class size),
    ''' the enabled-info bytes as given, a Short command count, then four bytes per command:
    ''' ModuleID, 1, command byte, input value. Three commands give 2 + 12 bytes after the enabled
    ''' info.
    ''' </summary>
    Private Function Make2354BinFileData(ByRef bw As BinaryWriterBE, ByVal mm As Class2300MeasModule, ByRef ErrMsg As String) As Boolean
        Try
            bw.Write(CType(mm.RecMemberCount(-1), Short))
            bw.Write(CType(mm.RecIntervalSec, Short))
            bw.Write(CType(mm.ModuleType, Short))
            bw.Write(CType(mm.RecClassID(-1), Short))
            bw.Write(CType(mm.RecClassSize(-1), Short))

            ' The array length comes from the module and is written without a length prefix.
            Dim arr() As Byte = mm.RecMemberEnabledInfo(-1)
            For Each b As Byte In arr
                bw.Write(b)
            Next

            Dim cmdList As List(Of Byte) = Nothing
            Dim in_val_list As List(Of Byte) = Nothing
            mm.GetListOfModuleSettingsCommand(cmdList, in_val_list)

            bw.Write(CType(cmdList.Count, Short))
            For i As Integer = 0 To cmdList.Count - 1
                ' The second byte here is 1, whereas each .set record uses 2 in the same position.
                bw.Write(CType(mm.ModuleID, Byte))
                bw.Write(CType(&H1, Byte))
                bw.Write(cmdList(i))
                bw.Write(in_val_list(i))
            Next

        Catch ex As Exception
            ErrMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    '=== 8CH付属モジュール／CSVデータヘッダー作成機能：ヘッダーファイル作成       =============================================================
    'Warning!!! (これは記録終了後のAC電源再投入時のためのコードです)
    'mm_list=PCモジュール（付属モジュール）のリスト
    Private Function Write2354CsvHeadFile(ByVal strSetPath As String, ByVal mm_list() As ClassMeasModule, ByRef CsvHeaderFileSize As Integer, ByRef ErrMsg As String) As Boolean
        ' Text file written in append mode beside the other configuration files; CsvHeaderFileSize
        ' receives the character count.
        ErrMsg = ""
        Dim strFileName As String = Path.Combine(strSetPath, "csvhead.ini")

        Dim sw As StreamWriter
        Try
            sw = New StreamWriter(strFileName, True, System.Text.Encoding.GetEncoding("shift-jis"))
        Catch ex As Exception
            ErrMsg = ex.Message
            Return False
        End Try

        Try
            Make2354CsvHeaderFileData(sw, mm_list, CsvHeaderFileSize, ErrMsg)
        Catch ex As Exception
            ErrMsg = ex.Message
        Finally
            sw.Close()
            sw.Dispose()
        End Try

        Return (ErrMsg = "")
    End Function


    '<SUB>
    'Warning!!! (これは記録終了後のAC電源再投入時のためのコードです)
    '.ModuleTypeが12pBitFileのモジュールがあった場合の処理に注意すること
    '付属モジュール（PCモジュール）
    'CSV保存ファイル（file:csvhead.ini）を作成するサブルーチン、このサブの中ではファイル「csvhead.ini」の書き込みは行わない
    '</SUB>
    Private Function Make2354CsvHeaderFileData(ByRef sw As StreamWriter, ByVal mm_list() As ClassMeasModule, ByRef CsvHeaderFileSize As Integer, ByRef ErrMsg As String) As Boolean
        ' Builds the CSV header as seven rows filled in parallel, one column per recorded member
        ' of every recording module whose type is not 12.
        Try
            Dim MSum1 As New System.Text.StringBuilder
            Dim MSum2 As New System.Text.StringBuilder
            Dim MSum3 As New System.Text.StringBuilder
            Dim MSum4 As New System.Text.StringBuilder
            Dim MSum5 As New System.Text.StringBuilder
            Dim MSum6 As New System.Text.StringBuilder
            Dim MSum7 As New System.Text.StringBuilder

            MSum1.Append(My.Resources.Res_Class2354.Res_Mkind)
            MSum2.Append(My.Resources.Res_Common.Res_MComment)
            MSum3.Append(My.Resources.Res_Class2354.Res_ModuleID)
            MSum4.Append(My.Resources.Res_Class2354.Res_interval)
            MSum5.Append(My.Resources.Res_Class2354.Res_attribute)
            MSum6.Append(My.Resources.Res_Common.Res_Unit)
            MSum7.Append(My.Resources.Res_Class2354.Res_comment)

            Dim rm() As ClassMeasMember

            For Each mm As ClassMeasModule In mm_list
                rm = mm(-1)
                If (rm.Length >= 1) Then
                    ' Type 12 modules are left out of the CSV header, in line with
                    ' CalcFileSizeOfOneDay and the CSV flag in master.ini.
                    If (mm.ModuleType <> 12) Then 'Pビットでないことを確認
                        MSum1.Append("," & GetDefaultModuleName(mm.ModuleType))
                        MSum2.Append("," & mm.ModuleComment)
                        MSum3.Append("," & mm.ModuleID.ToString)
                        MSum4.Append("," & mm.RecIntervalSec.ToString)

                        Dim MemberAttribute() As String = mm.RecMemberAttribute(-1)

                        For i As Integer = 0 To rm.Length - 1
                            MSum5.Append("," & MemberAttribute(i))

                            Dim rms As ModuleMeasMember.ClassMeasMemberSetting = rm(i).GetMemberSetting()
                            MSum6.Append(",")
                            ' The exponent prefix is left out when ExpString gives a single space;
                            ' otherwise it goes in front of the unit.
                            If (ExpString(rms.Disp.DgtExpIndex) = " ") Then
                                'Do nothing
                            Else
                                MSum6.Append(ExpString(rms.Disp.DgtExpIndex))
                            End If
                            MSum6.Append(rm(i).UnitWithoutExp)
                            'UnitWithoutExpは、Unit2から指数表示を取り除いた文字列

                            MSum7.Append("," & rms.Comment)

                            ' Module-level rows get one value per module and an empty field for
                            ' every further member, so they line up with the member rows: a module
                            ' with 3 members adds ",Name,," to the type row.
                            If (i > 0) Then
                                MSum1.Append(",")
                                MSum2.Append(",")
                                MSum3.Append(",")
                                MSum4.Append(",")
                            End If
                        Next
                    End If
                End If
            Next

            ' Every row ends with CRLF; the module comment row gets an extra blank line.
            MSum3.Append(vbCrLf)
            MSum4.Append(vbCrLf)
            MSum1.Append(vbCrLf)
            MSum2.Append(vbCrLf & vbCrLf)
            MSum5.Append(vbCrLf)
            MSum6.Append(vbCrLf)
            MSum7.Append(vbCrLf)

            ' Output order differs from build order: ID, interval, type, comment, then attribute,
            ' unit and member comment.
            sw.Write(MSum3.ToString())
            sw.Write(MSum4.ToString())
            sw.Write(MSum1.ToString())
            sw.Write(MSum2.ToString())
            sw.Write(MSum5.ToString())
            sw.Write(MSum6.ToString())
            sw.Write(MSum7.ToString())

            ' The size is the number of characters in the seven rows, not their Shift-JIS byte
            ' count.
            CsvHeaderFileSize = MSum3.Length + MSum4.Length + MSum1.Length + MSum2.Length + MSum5.Length + MSum6.Length + MSum7.Length

            Return True

        Catch ex As Exception
            ErrMsg = ex.Message
            Return False
        End Try
    End Function


    '1日分の記録ファイルサイズを計算する
    Private Function CalcFileSizeOfOneDay(ByVal CsvHeaderFileSize As Integer, ByVal fForPC As Boolean, ByVal CsvSave As Boolean, Optional ByVal RecordMode As Integer = -1, Optional ByVal IntervalSec As Integer = -1) As ULong
        ' Estimates one day of recorded output. Each recording module adds 96 bytes plus one
        ' class-sized record per interval, and CSV output, when enabled, adds the header, the
        ' member data and per-row time fields. A recording interval of 0 would divide by zero.
        Dim MeasModules() As ClassMeasModule = GetAllMeasModule()
        Dim FileSize As ULong = 0
        Dim CsvMemberCount As Integer = 0
        ' Starts above 3600 so any interval up to one hour can become the CSV row interval; if
        ' every interval is longer it stays 3601.
        Dim MinInterval As Integer = 3601
        Dim SecOfDay As Integer = 86400
        Dim CsvSize As ULong = 0

        For Each mm As ClassMeasModule In MeasModules
            ' RecordMode is passed to the module's indexer and RecClassSize; the callers in this
            ' class pass -1.
            Dim rm() As ClassMeasMember = mm(RecordMode)
            If (rm.Length >= 1) Then
                Dim MemberCount As Integer = rm.Length
                Dim Interval As Integer
                ' IntervalSec, when 0 or more, overrides every module's own interval.
                If (IntervalSec < 0) Then
                    Interval = mm.RecIntervalSec
                Else
                    Interval = IntervalSec
                End If

                Dim ClassSize As Integer = CType(mm, Class2300MeasModule).RecClassSize(RecordMode)
                ' A class size of 0 (variable-size blocks) is counted as 252 bytes per record.
                If (ClassSize = 0) Then ClassSize = 252

                ' Example: interval 60 and class size 40 give 96 + 1440 * 40 = 57696 bytes.
                Dim BinSize As ULong = CULng(96L + (SecOfDay \ Interval) * ClassSize)
                FileSize += BinSize
                ' PC-side estimates reserve one extra cluster per recording module in the CSV
                ' share.
                If (fForPC) Then CsvSize += CLUSTER_SIZE

                If (CsvSave AndAlso mm.ModuleType <> 12) Then
                    CsvMemberCount += MemberCount
                    If (Interval < MinInterval) Then MinInterval = Interval
                    ' Eight bytes per member value per row are charged for each CSV-capable
                    ' module.
                    CsvSize += CULng((SecOfDay \ Interval) * MemberCount * 8)
                End If
            End If
        Next

        If (CsvSave And CsvMemberCount > 0) Then
            Dim CsvDataSize As ULong = CULng((SecOfDay \ MinInterval) * CsvMemberCount)
            Dim CsvTimeSize As ULong = CULng((SecOfDay \ MinInterval) * 10)
            ' Example with one module of 2 members every 60 s, a 200-character header and fForPC
            ' False: CsvSize 1440*2*8 = 23040, data 2880 and time 14400, so 40520 bytes are added.
            FileSize += CULng(CsvHeaderFileSize) + CsvDataSize + CsvTimeSize + CsvSize
            If (fForPC) Then CsvSize += CLUSTER_SIZE
        End If

        Return FileSize
    End Function

    ''' <summary>
    ''' Public entry for the one-day size. When CSV is on it first builds the CSV header in memory
    ''' just to learn its length; a header build failure becomes an Exception.
    ''' </summary>
    Public Function GetFileSizeOfOneDay(ByVal fForPC As Boolean, ByVal CsvSave As Boolean, Optional ByVal RecordMode As Integer = -1, Optional ByVal IntervalSec As Integer = -1) As ULong
        Dim CsvHeaderFileSize As Integer = 0
        Dim ErrMsg As String = ""

        If (CsvSave) Then
            Dim strms As New MemoryStream
            Dim sw As StreamWriter

            Try
                sw = New StreamWriter(strms, System.Text.Encoding.GetEncoding("shift-jis"))
            Catch ex As Exception
                strms.Close()
                strms.Dispose()
                Throw New Exception(ex.Message)
            End Try

            Dim bMakeFileData As Boolean = False
            Dim mm_list() As ClassMeasModule = GetAllMeasModule()
            Try
                bMakeFileData = Make2354CsvHeaderFileData(sw, mm_list, CsvHeaderFileSize, ErrMsg)
            Catch ex As Exception
                ErrMsg = ex.Message
                sw.Close()
                sw.Dispose()
                strms.Close()
                strms.Dispose()
            End Try

            If (Not bMakeFileData) Then Throw New Exception(ErrMsg)
        End If

        Return CalcFileSizeOfOneDay(CsvHeaderFileSize, fForPC, CsvSave, RecordMode, IntervalSec)
    End Function

    ''' <summary>
    ''' Reserves Rate percent of Size for alarm data when the firmware saves alarm data, else 0:
    ''' 8,000,000,000 bytes at rate 10 gives 800,000,000.
    ''' </summary>
    Public Function GetAlarmAreaSize_B(ByVal Size As ULong, ByVal Rate As Integer) As ULong
        If (Is2354AlarmDataSave()) Then
            Return CULng(Size * Rate / 100)
        End If

        Return 0
    End Function


    Protected Overrides Function DataCollectionMain(ByVal CommRes As Object, ByVal RecModuleList As List(Of ClassRecordCollection), ByVal StopDate As Date, ByVal Time2300 As Integer) As Class235x.EnumCollectionResult
        Return DataCollectionBlock(CommRes, RecModuleList, StopDate, Time2300)
    End Function

    ''' <summary>
    ''' Collects recorded data for each record collection up to the unit's current time Time2300,
    ''' asking for at most one day per request and writing data or time-only rows so NextTime
    ''' advances by whole intervals.
    ''' </summary>
    Protected Overrides Function DataCollectionBlock(ByVal CommRes As Object, ByVal RecModuleList As List(Of ClassRecordCollection), ByVal StopDate As Date, ByVal Time2300 As Integer) As Class235x.EnumCollectionResult
        Dim LastTime As Integer
        ' Kept for CheckCollectionIsOK, which compares each collection's NextTime against it.
        BackupTime2354 = Time2300

        ' A set StopDate means the user is stopping, which Check2354Status accepts even when the
        ' unit no longer records.
        If (Not Check2354Status(CommRes, StopDate <> Nothing)) Then Return Class235x.EnumCollectionResult.ErrorHappend

        Dim comm_sts As Integer
        Dim result As Class235x.EnumCollectionResult = Class235x.EnumCollectionResult.Normal

        For Each rc As ClassRecordCollection In RecModuleList
            While (True)
                If (RecordManager.IsCancel()) Then
                    result = Class235x.EnumCollectionResult.Cancel
                    GoTo END_SUB
                End If

                If (Not rc.Setting.Recording) Then Exit While

                Dim NextTime As Integer = rc.NextTime
                ' A collection is done for this pass once its next expected time lies beyond the
                ' unit's current time or it stops recording.
                If (NextTime > Time2300) Then Exit While

                Dim mm As Class2300MeasModule = CType(rc.MeasModule, Class2300MeasModule)
                RaiseEvent_Message(String.Format(My.Resources.Res_Class2354.Res_DataCollect, SysDefine.MakeViewText(mm), H2300.ToDate(NextTime).ToString()), True, 0)

                Dim MeasList As New List(Of H2300.ClassMeasAssmbly)
                comm_sts = RecvFrom2300_GetRecord2(CommRes, mm.ModuleID, NextTime, MeasList, LastTime)
                ' A cancel during the request ends the whole pass as an error; any other failure
                ' only moves on to the next collection.
                If (comm_sts = COMMSTS_CANCEL) Then
                    result = Class235x.EnumCollectionResult.ErrorHappend
                    GoTo END_SUB
                End If
                If (comm_sts <> COMMSTS_OK) Then Exit While

                If (MeasList Is Nothing OrElse MeasList.Count < 1) Then
                    ' LastTime 0 means the reply could not be used, so this collection stops for
                    ' now.
                    If (LastTime = 0) Then Exit While

                    ' With no data but a LastTime, time-only rows fill the gap. When the unit
                    ' reported zero bytes, MakeMeasAssmbly2354 returns the day's end time, so rows
                    ' run through 23:59:59 and the next request starts on the following day.
                    While (LastTime >= rc.NextTime)
                        rc.WriteTimeOnly(H2300.ToDate(rc.NextTime))
                        rc.NextTime += rc.Setting.IntervalSec
                    End While
                Else
                    Dim fResult As Boolean = True
                    For i As Integer = 0 To MeasList.Count - 1
                        Dim Meas() As Single = CType(rc.MeasModule, Class2300MeasModule).ChoiceRecMeasMember(MeasList(i))
                        If (Meas Is Nothing) Then
                            rc.WriteTimeOnly(H2300.ToDate(rc.NextTime))
                            rc.NextTime += rc.Setting.IntervalSec
                        Else
                            With MeasList(i)
                                ' Missing rows before a block are filled first: NextTime 1000,
                                ' interval 60 and a block at 1180 give time-only rows at 1000,
                                ' 1060 and 1120, then data at 1180 and NextTime 1240.
                                While (.Time2300 > rc.NextTime)
                                    rc.WriteTimeOnly(H2300.ToDate(rc.NextTime))
                                    rc.NextTime += rc.Setting.IntervalSec
                                End While

                                fResult = True
                                ' A block older than NextTime was already written and is skipped
                                ' without advancing.
                                If (.Time2300 >= rc.NextTime) Then
                                    ' Blocks of class 120 advance NextTime without writing data.
                                    If (.ClassID <> 120) Then
                                        fResult = rc.WriteData(H2300.ToDate(.Time2300), Meas)
                                    End If
                                    If (Not fResult) Then
                                        result = Class235x.EnumCollectionResult.ErrorHappend
                                        Exit For
                                    End If
                                    rc.NextTime += rc.Setting.IntervalSec
                                End If
                            End With
                        End If
                    Next
                    If (Not fResult) Then GoTo END_SUB
                End If

                ' The setting's own stop date and the user's stop date each end recording for this
                ' collection once NextTime passes them.
                If (rc.Setting.StopDate <> Nothing) Then
                    Dim StopTime As Integer = H2300.To2300Time(rc.Setting.StopDate)
                    If (rc.NextTime > StopTime) Then rc.Setting.Recording = False
                End If

                If (StopDate <> Nothing) Then
                    Dim UserStopTime As Integer = H2300.To2300Time(StopDate)
                    If (rc.NextTime > UserStopTime) Then rc.Setting.Recording = False
                End If
            End While
        Next

END_SUB:
        Return result
    End Function

    ''' <summary>
    ''' Decides whether collection may go on. A cancelled read returns False silently; a failed read
    ''' or an unwanted state shows a warning dialog unless that warning is disabled.
    ''' </summary>
    Private Function Check2354Status(ByVal CommRes As Object, ByVal fUserRecStop As Boolean) As Boolean
        Dim msg As String = Nothing
        Dim comm_sts As Integer = Recv2300_2354Status(CommRes, Status2354)
        If (comm_sts = COMMSTS_CANCEL) Then Return False

        ' A read failure shows the return-error message; with no card mounted, the text IsCFMount
        ' placed in msg is shown.
        If (comm_sts <> COMMSTS_OK) Then
            msg = My.Resources.Res_Class2354.Res_RetrunError
        ElseIf (Status2354.IsCFMount(msg)) Then
            ' A unit that stopped recording by itself is reported unless the stop is expected: a
            ' user stop, a memory-full stop, or a configured stop date.
            If (Not fUserRecStop AndAlso Not Rec2354Setting.MemoryFullStop AndAlso RecordManager.GetSetting().Setting.RecStopDate = Nothing AndAlso Not Status2354.IsRecording) Then
                msg = My.Resources.Res_Class2354.Res_RecStopError
            Else
                Return True
            End If
        End If

        If (Not ModuleAppSetting.Disable2354CfErrorWarning) Then
            DialogRecCollectWarning.ShowWarningDialog(SysDefine.MakeViewText(Me), msg)
        End If

        Return False
    End Function

    Protected Overrides Sub CheckCollectionIsOK(ByVal CommRes As Object, ByVal RecModuleList As List(Of ClassRecordCollection))
        For Each rc As ClassRecordCollection In RecModuleList
            ' Warns when a recording collection lags the unit's time from the last collection by
            ' more than 43200 seconds (12 hours); unit time 100000 with NextTime 50000 triggers
            ' it.
            If (rc.Setting.Recording AndAlso BackupTime2354 - rc.NextTime > 43200) Then
                DialogRecCollectWarning.ShowWarningDialog(rc.MeasModule.FullName, My.Resources.Res_Class2354.Res_DataCollError)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Parses one reply to a record request into MeasList and returns the time of the last block
    ''' consumed, with 0 for an unusable reply. Layout: status at byte 2 (must be 1), module ID at
    ''' 3, class ID at 4, Shorts for class size at 5 and interval at 7, Integer byte count at 9,
    ''' Integer start time at 13, blocks from byte 18.
    ''' </summary>
    Private Function MakeMeasAssmbly2354(ByVal Args As CommDriver.ClassRecvArgs2300, ByVal MeasList As List(Of H2300.ClassMeasAssmbly), ByVal EndTime As Integer) As Integer
        MeasList.Clear()

        Dim LastTime As Integer = 0
        Dim Bytes() As Byte = Args.RecvData
        Dim idx As Integer
        Dim ModuleID As Integer
        Dim ByteCount As Integer
        Dim ClassSize As Integer
        Dim Interval As Short
        Dim ClassID As Byte
        Dim Time2300 As Integer
        Dim BlockSize As Integer
        Dim fAllNaN As Boolean
        Dim ma As H2300.ClassMeasAssmbly
        Dim Value As Single

        If (Bytes.Length < 10) Then
            ModuleSystem.ClassLog.OutLog("MakeMeasAssembly2354," & ComID.ToString() & My.Resources.Res_Class2354.Res_HeadSizeError, 900)
            Return 0
        End If

        idx = 2
        If (Bytes(idx) <> 1) Then Return LastTime

        Try
            ModuleID = Bytes(idx + 1)
            ClassID = Bytes(idx + 2)
            ClassSize = H2300.ToShort(Bytes, idx + 3, True)
            Interval = H2300.ToShort(Bytes, idx + 5, True)
            ByteCount = H2300.ToInteger(Bytes, idx + 7, True)
        Catch ex As Exception
            ModuleSystem.ClassLog.OutLog("MakeMeasAssembly2354," & ComID.ToString() & My.Resources.Res_Class2354.Res_HeadGetError, 900)
            Return 0
        End Try

        If (Interval < 1) Then Return 0
        ' Zero data bytes mean nothing is left in the requested window, so the window's end time
        ' is returned and the caller fills the rest of the day.
        If (ByteCount = 0) Then Return EndTime

        Try
            Time2300 = H2300.ToInteger(Bytes, idx + 11, True)
            idx += 16
        Catch ex As Exception
            Return 0
        End Try

        If (ClassSize < 0) Then
            ModuleSystem.ClassLog.OutLog("MakeMeasAssembly2354," & ComID.ToString() & My.Resources.Res_Class2354.Res_ClassSizeError, 900)
            Return 0
        End If

        ' A fixed class size gives equal blocks; a class size of 0 means each block carries its
        ' own 2-byte length.
        BlockSize = ClassSize
        ' Example with a fixed size: class size 8, interval 60, 24 data bytes and start 1000 give
        ' blocks at 1000, 1060 and 1120, and 1120 is returned.
        While (ByteCount > 0)
            fAllNaN = True

            If (ClassSize = 0) Then
                Try
                    BlockSize = H2300.ToShort(Bytes, idx, True)
                Catch ex As Exception
                    Exit While
                End Try
                idx += 2
                ByteCount -= 2

                ' A zero-length block is an empty slot: time advances by one interval with no
                ' data.
                If (BlockSize = 0) Then
                    LastTime = Time2300
                    Time2300 += Interval
                    Continue While
                End If
            End If

            If (BlockSize < 4) Then
                ModuleSystem.ClassLog.OutLog("MakeMeasAssembly2354," & ComID.ToString() & My.Resources.Res_Class2354.Res_BlockSizeError, 900)
                Exit While
            End If

            ' A block reaching past the received bytes ends parsing, keeping what was already
            ' collected.
            If (idx < 0 OrElse idx + BlockSize > Bytes.Length) Then Exit While

            ' A block whose floats are all NaN is skipped, but its time still counts as consumed.
            For i As Integer = 0 To BlockSize \ 4 - 1
                Try
                    Value = H2300.ToSingle(Bytes, idx + 4 * i, True)
                Catch ex As Exception
                    Exit While
                End Try
                If (Not Single.IsNaN(Value)) Then
                    fAllNaN = False
                    Exit For
                End If
            Next

            If (Not fAllNaN) Then
                ma = New H2300.ClassMeasAssmbly
                ma.Time2300 = Time2300
                ma.ModuleID = ModuleID
                ma.ClassID = ClassID
                With ma
                    ConvMeasAssmbly(ma, Bytes, idx, BlockSize)
                    ' Class 120 blocks are converted but not added to MeasList; a missing Meas on
                    ' any other class ends parsing with a log entry.
                    If (.ClassID <> 120) Then
                        If (ma.Meas Is Nothing) Then
                            ModuleSystem.ClassLog.OutLog("MakeMeasAssembly2354," & ComID.ToString() & My.Resources.Res_Class2354.Res_MeasError, 900)
                            Exit While
                        End If
                        MeasList.Add(ma)
                    End If
                End With
            End If

            LastTime = Time2300
            idx += BlockSize
            ByteCount -= BlockSize
            Time2300 += Interval
        End While

        Return LastTime
    End Function

    ''' <summary>
    ''' Diagnostic dump of one record reply to test.txt in the current directory: header fields one
    ''' per line, then one line per block with its time and chosen member values, followed by a
    ''' completion message box. Only fixed-size blocks are handled.
    ''' </summary>
    Private Sub RecDataAnalyze(ByVal MeasModule As Class2300MeasModule, ByVal Bytes() As Byte)
        Dim ma As H2300.ClassMeasAssmbly
        Dim br As New BinaryReaderBE(New MemoryStream(Bytes))
        Dim sw As New StreamWriter("test.txt", False, System.Text.Encoding.GetEncoding("shift_jis"))

        Try
            ' Field positions follow MakeMeasAssmbly2354: two skipped bytes, status, module ID,
            ' class ID, class size, interval, byte count, start time and one skipped byte.
            br.ReadByte()
            br.ReadByte()
            sw.WriteLine(CInt(br.ReadByte()))
            sw.WriteLine(CInt(br.ReadByte()))

            Dim ClassID As Integer = br.ReadByte()
            sw.WriteLine(ClassID)
            Dim ClassSize As Integer = br.ReadInt16()
            sw.WriteLine(ClassSize)
            Dim Interval As Integer = br.ReadInt16()
            sw.WriteLine(Interval)
            Dim ByteCount As Integer = br.ReadInt32()
            sw.WriteLine(ByteCount)
            If (ByteCount = 0) Then Return

            Dim Time2300 As Integer = br.ReadInt32()
            br.ReadByte()

            Dim idx As Integer = CInt(br.BaseStream.Position)
            While (ByteCount > 0)
                sw.Write(H2300.ToDate(Time2300).ToString("HH:mm:ss"))

                ma = New H2300.ClassMeasAssmbly
                ma.Time2300 = Time2300
                ma.ModuleID = MeasModule.ModuleID
                ma.ClassID = CByte(ClassID)
                ConvMeasAssmbly(ma, Bytes, idx, ClassSize)

                Dim Meas() As Single = MeasModule.ChoiceRecMeasMember(ma)
                For i As Integer = 0 To Meas.GetUpperBound(0)
                    sw.Write("," & Meas(i).ToString())
                Next
                sw.WriteLine()

                Time2300 += Interval
                idx += ClassSize
                ByteCount -= ClassSize
            End While

            sw.WriteLine("ByteCount = " & ByteCount.ToString())

        Catch ex As Exception
            ModuleSystem.AppMsgBox(ex.Message, MsgBoxStyle.OkOnly)
            Return
        Finally
            If (br IsNot Nothing) Then br.Close()
            If (sw IsNot Nothing) Then
                sw.Close()
                sw.Dispose()
            End If
        End Try

        ModuleSystem.AppMsgBox(My.Resources.Res_Common.Res_End, MsgBoxStyle.OkOnly)
    End Sub

    ''' <summary>
    ''' Requests recorded data for one module from StartTime to 23:59:59 of the same day, so one
    ''' call never spans midnight; LastTime is updated only when the send succeeds.
    ''' </summary>
    Private Function RecvFrom2300_GetRecord2(ByVal CommRes As Object, ByVal ModuleID As Integer, ByVal StartTime As Integer, ByVal MeasList As List(Of H2300.ClassMeasAssmbly), ByRef LastTime As Integer) As Integer
        Dim args As New CommDriver.ClassSendArgs2300
        Dim StartDate As Date = H2300.ToDate(StartTime)
        Dim EndHour As Integer = 23
        Dim EndMinute As Integer = 59
        Dim EndSecond As Integer = 59
        Dim EndTime As Integer = H2300.To2300Time(New DateTime(StartDate.Year, StartDate.Month, StartDate.Day, EndHour, EndMinute, EndSecond))

        With args
            .CommandType = "D"
            ' 13-byte "D" frame: fixed bytes 0, &H38, &HAC and 3, the module ID, then start and
            ' end time, each written most-significant byte first by Out32.
            .SendData = New Byte(12) {}
            .SendData(0) = &H0
            .SendData(1) = &H38
            .SendData(2) = &HAC
            .SendData(3) = &H3
            .SendData(4) = CByte(ModuleID)
            Out32(StartTime, .SendData, 5)
            Out32(EndTime, .SendData, 9)
            .CmdAnalyzeWait = 30000
            .RecvBufSize = (1024 * 1024) + 128
        End With

        Dim comm_sts As Integer = Send(CommRes, args)
        If (comm_sts = COMMSTS_OK) Then
            LastTime = MakeMeasAssmbly2354(GetRecvArgs(CommRes), MeasList, EndTime)
        End If

        Return comm_sts
    End Function

    ''' <summary>
    ''' Stores Value most-significant byte first: &amp;H12345678 gives 12 34 56 78 and -1 gives FF
    ''' FF FF FF. Bytes needs four free positions from StartIndex.
    ''' </summary>
    Private Sub Out32(ByVal Value As Integer, ByVal Bytes() As Byte, ByVal StartIndex As Integer)
        Bytes(StartIndex) = CByte((Value >> 24) And &HFF)
        Bytes(StartIndex + 1) = CByte((Value >> 16) And &HFF)
        Bytes(StartIndex + 2) = CByte((Value >> 8) And &HFF)
        Bytes(StartIndex + 3) = CByte(Value And &HFF)
    End Sub


#Region "FTP通信"

    Public Function IsEnabledVersion2354Demand() As Boolean
        ' _EB_VER 336=上位 265より前が通信不可
        ' _EB_VER 337=上位 268以前が通信不可
        Dim ver336 As Integer = FIRMWARE_VERSION_FOR_ALARMDATA
        Dim ver900 As Integer = 900
        ' True from FIRMWARE_VERSION_FOR_ALARMDATA up to but not including 900.
        Return (Version >= ver336 AndAlso Version < ver900)
    End Function

    ''' <summary>
    ''' Same upper bound of 900, with a lower bound of 262.
    ''' </summary>
    Public Function IsEnabledVersion2354DemandTimeSpan() As Boolean
        Dim ver338 As Integer = 262
        Dim ver900 As Integer = 900
        Return (Version >= ver338 AndAlso Version < ver900)
    End Function

#End Region


#Region "アラーム/DO/波形集録"

    Protected Overrides Sub AlarmCollect(ByVal CommRes As Object, ByVal MeasModule As Class2300MeasModule, ByVal IsCancelFunc As ModuleSystem.DelegateIsCancel)
        ' The day-by-day collector is used when a recording type 14 module is attached on firmware
        ' 243 or later, or whenever the firmware reaches FIRMWARE_VERSION_FOR_ALARMDATA; otherwise
        ' the base class collects.
        If ((Is2354AlarmDataSaveFor2321(False) AndAlso MeasModule.ModuleType = 14) OrElse Is2354AlarmDataSaveForAllModule()) Then
            Dim LastDate As Date = Now
            SyncLock SyncObj
                AlarmCollectionFor2354(CommRes, MeasModule, LastDate)
            End SyncLock
        Else
            MyBase.AlarmCollect(CommRes, MeasModule, IsCancelFunc)
        End If
    End Sub

    'アラームデータを1日単位で取得する
    Private Sub AlarmCollectionFor2354(ByVal CommRes As Object, ByVal MeasModule As Class2300MeasModule, ByRef LastDate As Date)
        ' Fetches alarms for one module a day at a time, from the last collected time up to the
        ' unit's newest alarm time; progress lives in the module's AlarmCollectSetting.
        Dim LastTime As Integer
        Dim MaxNo As Integer
        Dim AlarmList As New List(Of Class2300Alarm)

        Dim setting As Module2300MeasModule.ClassAlarmCollectSetting = MeasModule.AlarmCollectSetting
        Dim StartTime As Integer = setting.CollectedAlarmTime

        If (MeasModule.IsRecording()) Then
            ' A recording module with no saved progress starts from now, and that start is saved
            ' at once.
            If (StartTime = 0) Then
                StartTime = H2300.To2300Time(Now)
                setting.CollectedAlarmTime = StartTime
                MeasModule.AlarmCollectSetting = setting
            End If
            ' Collection does not start before the recording began.
            If (H2300.ToDate(StartTime) < MeasModule.RecordStartDate) Then
                StartTime = H2300.To2300Time(MeasModule.RecordStartDate)
            End If
        End If

        If (RecvFrom2300_GetAlarmInfo(CommRes, MeasModule, MaxNo, LastTime)) Then
            ' Each pass fetches one day from StartTime, then moves on to the next multiple of
            ' 86400: StartTime 200000 is in day 2, so the next pass starts at 259200. A failed
            ' fetch or a wave-collect cancel ends the loop.
            While (LastTime >= StartTime)
                AlarmList.Clear()
                If (RecvFrom2300_GetAlarm(CommRes, MeasModule, StartTime, AlarmList, MaxNo, LastTime, LastDate) <> COMMSTS_OK OrElse CType(MeasModule.Parent, Class235x).IsCancelWaveCollect()) Then Exit While

                Dim DayIndex As Integer = StartTime \ 86400
                StartTime = 86400 * (DayIndex + 1)
            End While
        End If
    End Sub

    ''' <summary>
    ''' Asks for the module's alarm summary with a 5-byte frame carrying the module ID. After
    ''' checking that status byte 2 is 1 and at least 12 bytes arrived, MaxNo is read at byte 4 and
    ''' LastTime at byte 8; a short or bad reply returns False.
    ''' </summary>
    Private Function RecvFrom2300_GetAlarmInfo(ByVal CommRes As Object, ByVal MeasModule As Class2300MeasModule, ByRef MaxNo As Integer, ByRef LastTime As Integer) As Boolean
        Dim args As New CommDriver.ClassSendArgs2300
        args.CommandType = "D"
        args.SendData = New Byte(4) {}

        With args
            .SendData(0) = &H0
            .SendData(1) = &HE
            .SendData(2) = &HB0
            .SendData(3) = &H2
            .SendData(4) = CByte(MeasModule.ModuleID)
            .CmdAnalyzeWait = 30000
            .RecvBufSize = (1024 * 1024) + 128
        End With

        If (Send(CommRes, args) = COMMSTS_OK) Then
            Dim ra As CommDriver.ClassRecvArgs2300 = GetRecvArgs(CommRes)

            Dim Bytes() As Byte = ra.RecvData
            Dim idx As Integer = 2
            If (Bytes Is Nothing OrElse Bytes.Length < idx + 10 OrElse ra.RecvSize < idx + 10) Then Return False
            If (Bytes(idx) <> 1) Then Return False

            MaxNo = H2300.ToInteger(Bytes, idx + 2, True)
            LastTime = H2300.ToInteger(Bytes, idx + 6, True)
        End If

        Return True
    End Function

    'アラームログを取得し、波形データを保存して、取得済みのアラームナンバーを更新する
    Private Function RecvFrom2300_GetAlarm(ByVal CommRes As Object, ByVal MeasModule As Class2300MeasModule, ByVal StartTime As Integer, ByVal AlarmList As List(Of Class2300Alarm), ByVal MaxNo As Integer, ByVal MaxTime As Integer, ByRef LastDate As Date) As Integer
        ' Fetches alarms from StartTime, hands each new one to GetAlarmData, and for alarms with
        ' waveforms downloads the wave, writes a WV file and records the alarm as collected.
        Dim args As New CommDriver.ClassSendArgs2300
        Dim comm_sts As Integer

        With args
            .CommandType = "D"
            .SendData = New Byte(8) {}
            .SendData(0) = &H0
            .SendData(1) = &H1
            .SendData(2) = &HB0
            .SendData(3) = &H1
            .SendData(4) = CByte(MeasModule.ModuleID)
            Out32(StartTime, .SendData, 5)
            .CmdAnalyzeWait = 30000
            .RecvBufSize = (1024 * 1024) + 128
        End With

        comm_sts = Send(CommRes, args)
        If (comm_sts = COMMSTS_OK) Then
            Dim ra As CommDriver.ClassRecvArgs2300 = GetRecvArgs(CommRes)

            ' Alarm dates are taken relative to the monitor start, or to the earlier recording
            ' start when a recording module saves alarms.
            Dim StartDate As Date = SystemManager.MonitorStartDate
            If (MeasModule.IsRecording() AndAlso MeasModule.IsRecordSaveAlarm AndAlso StartDate > MeasModule.RecordStartDate) Then
                StartDate = MeasModule.RecordStartDate
            End If

            Dim Bytes() As Byte = ra.RecvData
            Dim idx As Integer = 34
            Dim AlarmBytes(19) As Byte
            Dim idxStatus As Integer = 2

            If (Bytes Is Nothing OrElse Bytes.Length < 8 OrElse ra.RecvSize < 8) Then Return COMMSTS_ANALYZEFAIL
            If (Bytes(idxStatus) <> 1) Then Return COMMSTS_ANALYZEFAIL
            ' A zero count field at byte 4 means no alarms: success with nothing done.
            If (H2300.ToInteger(Bytes, 4, True) = 0) Then Return COMMSTS_OK

            ' Alarm records are 20 bytes each from byte 34, with the alarm number at offset 0 and
            ' its time at offset 4; parsing stops at the last complete record.
            While (ra.RecvSize >= idx + 20 AndAlso Bytes.Length >= idx + 20)
                For i As Integer = 0 To 19
                    AlarmBytes(i) = Bytes(i + idx)
                Next
                idx += 20

                Dim AlarmNo As Integer = H2300.ToInteger(AlarmBytes, 0, True)
                Dim AlarmTime As Integer = H2300.ToInteger(AlarmBytes, 4, True)

                If (AlarmTime >= StartTime) Then
                    ' An alarm at exactly StartTime whose number is not above the saved
                    ' CollectedAlarmNo was handled before and is skipped.
                    If (AlarmTime = StartTime) Then
                        If (AlarmNo <= MeasModule.AlarmCollectSetting.CollectedAlarmNo) Then Continue While
                    End If

                    Dim list As New List(Of Class2300Alarm)
                    Dim res As Class235x.GetAlarmResult = Class235x.GetAlarmData(MeasModule, AlarmNo, list, StartDate, AlarmBytes)

                    If ((res And Class235x.GetAlarmResult.EnaAlarmList) <> 0) Then
                        DoSomethingUsingAlarmData(MeasModule, list, MaxNo, MaxTime)
                    End If

                    If ((res And Class235x.GetAlarmResult.EnaWaveList) <> 0) Then
                        If (CType(MeasModule.Parent, Class235x).IsCancelWaveCollect()) Then Exit While

                        Dim Wave As MemoryStream = Nothing
                        comm_sts = RecvFrom2300_GetWave(CommRes, Wave, MeasModule, list(0))
                        If (comm_sts <> COMMSTS_OK) Then Exit While

                        If (Wave IsNot Nothing) Then
                            Try
                                ' MakeWVFile is reached through a cast to Class2321; a failed cast
                                ' or any other exception skips this alarm, and a 0 result ends the
                                ' loop.
                                If (CType(MeasModule, Class2321).MakeWVFile(Wave, "") = 0) Then Exit While
                            Catch ex As Exception
                                Continue While
                            End Try

                            ' Progress is saved only after a waveform file was made, so alarms
                            ' without waves do not move CollectedAlarmNo or CollectedAlarmTime.
                            ' LastDate is what ThreadCollect's wait measures from.
                            LastDate = Now
                            Dim setting As Module2300MeasModule.ClassAlarmCollectSetting = MeasModule.AlarmCollectSetting
                            setting.CollectedAlarmNo = list(0).AlarmNo
                            setting.CollectedAlarmTime = H2300.To2300Time(list(0).AlarmDate)
                            MeasModule.AlarmCollectSetting = setting
                        End If
                    End If
                End If
            End While
        End If

        Return comm_sts
    End Function

    Protected Overrides Sub MonitorAnalyze_WaveCollection(ByVal WaveList As List(Of Class235x.ClassWaveCollectModule))
        ' Only the first type 14 module's recording state decides: if it is not recording, or
        ' alarm saving for type 14 does not apply, the base wave collection runs.
        If (Not Is2354AlarmDataSaveFor2321(False)) Then
            MyBase.MonitorAnalyze_WaveCollection(WaveList)
            Return
        End If

        Dim list As New List(Of Class2300MeasModule)
        Dim mmlist() As ClassMeasModule = GetAllMeasModule()
        For Each m As ClassMeasModule In mmlist
            If (m.ModuleType = 14) Then
                list.Add(CType(m, Class2300MeasModule))
            End If
        Next
        If (0 < list.Count) Then
            If (Not list(0).IsRecording()) Then
                MyBase.MonitorAnalyze_WaveCollection(WaveList)
                Return
            End If
        End If

        WaveCollection(Nothing, False)
    End Sub

    ''' <summary>
    ''' Downloads the waveform for one alarm by number and time. A zero count field returns OK with
    ''' Wave left Nothing; otherwise the payload after a 36-byte prefix is wrapped in a
    ''' MemoryStream.
    ''' </summary>
    Private Function RecvFrom2300_GetWave(ByVal CommRes As Object, ByRef Wave As MemoryStream, ByVal MeasModule As Class2300MeasModule, ByVal AlarmData As Class2300Alarm) As Integer
        Dim args As New CommDriver.ClassSendArgs2300
        Dim comm_sts As Integer
        Dim AlarmTime As Integer = H2300.To2300Time(AlarmData.AlarmDate)

        With args
            .CommandType = "D"
            .SendData = New Byte(12) {}
            .SendData(0) = &H0
            .SendData(1) = &H34
            .SendData(2) = &HB0
            .SendData(3) = &H3
            .SendData(4) = CByte(MeasModule.ModuleID)
            Out32(AlarmData.AlarmNo, .SendData, 5)
            Out32(AlarmTime, .SendData, 9)
            .CmdAnalyzeWait = 30000
            .RecvBufSize = (1024 * 1024) + 128
        End With

        comm_sts = Send(CommRes, args)
        If (comm_sts = COMMSTS_OK) Then
            Dim ra As CommDriver.ClassRecvArgs2300 = GetRecvArgs(CommRes)
            Dim Bytes() As Byte = ra.RecvData
            Dim idx As Integer = 2

            If (Bytes Is Nothing OrElse Bytes.Length < 8 OrElse ra.RecvSize < 8) Then Return COMMSTS_ANALYZEFAIL
            If (Bytes(idx) <> 1) Then Return COMMSTS_ANALYZEFAIL
            If (H2300.ToInteger(Bytes, 4, True) = 0) Then Return COMMSTS_OK
            If (ra.RecvSize < 36 OrElse Bytes.Length < ra.RecvSize) Then Return COMMSTS_ANALYZEFAIL

            With ra
                ' Length is RecvSize minus the 36-byte prefix (2+2+16+16), so a 1036-byte reply
                ' gives a 1000-byte stream; the stream wraps RecvData without copying it.
                Wave = New MemoryStream(.RecvData, 36, .RecvSize - 2 - 2 - 16 - 16)
            End With
        End If

        Return comm_sts
    End Function

    Protected Overrides Sub ThreadCollect(ByVal ComModule As Class235x, ByVal CollectList As List(Of Class235x.ClassWaveCollectModule))
        ' With type 14 alarm saving, the base collector runs if the first type 14 module is not
        ' recording; otherwise every type 14 module goes through the day-by-day collector on one
        ' link, each under the shared lock.
        If (Is2354AlarmDataSaveFor2321(False)) Then
            Dim list As New List(Of Class2300MeasModule)
            Dim LastDate As Date
            Dim CommRes As Object

            For Each m As ClassMeasModule In GetAllMeasModule()
                If (m.ModuleType = 14) Then
                    list.Add(CType(m, Class2300MeasModule))
                End If
            Next

            If (list.Count > 0 AndAlso Not list(0).IsRecording()) Then
                MyBase.ThreadCollect(ComModule, CollectList)
            Else
                LastDate = Now
                CommRes = ComModule.OpenComm(Nothing)
                For i As Integer = 0 To list.Count - 1
                    SyncLock SyncObj
                        AlarmCollectionFor2354(CommRes, list(i), LastDate)
                    End SyncLock
                Next
                ComModule.CloseComm(CommRes)

                If (ComModule.flagWaveCollectEnable) Then
                    ' Holds the thread until at least 2 seconds have passed since LastDate,
                    ' sleeping for the elapsed time on each pass: 0.5 s elapsed sleeps 0.5 s, then
                    ' 1.0 s. A negative span, from a clock set back, leaves at once.
                    While (True)
                        Dim span As TimeSpan = Now - LastDate
                        If (span.TotalSeconds >= 2 OrElse span.TotalSeconds < 0) Then Exit While
                        System.Threading.Thread.Sleep(CInt(span.TotalSeconds * 1000))
                    End While
                End If
            End If
        Else
            MyBase.ThreadCollect(ComModule, CollectList)
        End If
    End Sub

    ''' <summary>
    ''' Sends a 13-byte request carrying alarm number and time for one module; success needs
    ''' transport OK and a reply status byte 2 equal to 1.
    ''' </summary>
    Private Function SendTo2300_WaveClear(ByVal CommRes As Object, ByVal MeasModule As Class2300MeasModule, ByVal AlarmData As Class2300Alarm) As Integer
        Dim args As New CommDriver.ClassSendArgs2300
        Dim comm_sts As Integer
        Dim AlarmTime As Integer = H2300.To2300Time(AlarmData.AlarmDate)

        With args
            .CommandType = "D"
            .SendData = New Byte(12) {}
            .SendData(0) = &H0
            .SendData(1) = &H35
            .SendData(2) = &HB0
            .SendData(3) = &H4
            .SendData(4) = CByte(MeasModule.ModuleID)
            Out32(AlarmData.AlarmNo, .SendData, 5)
            Out32(AlarmTime, .SendData, 9)
            .CmdAnalyzeWait = 30000
            .RecvBufSize = (1024 * 1024) + 128
        End With

        comm_sts = Send(CommRes, args)
        If (comm_sts = COMMSTS_OK) Then
            Dim Bytes() As Byte = CType(GetRecvArgs(CommRes), CommDriver.ClassRecvArgs2300).RecvData
            Dim idx As Integer = 2
            If (Bytes Is Nothing OrElse Bytes.Length <= idx) Then Return COMMSTS_ANALYZEFAIL
            If (Bytes(idx) <> 1) Then Return COMMSTS_ANALYZEFAIL
        End If

        Return comm_sts
    End Function

#End Region


    Public Function Get2354Status(ByVal CommRes As Object, ByVal ComModule As ClassComModule, ByRef s As Module2354.Class2300MemoryModuleStatus) As Integer
        ' Reads the status of the Class2354 passed in, not of this instance; any other type raises
        ' InvalidCastException.
        Dim c As Class2354 = CType(ComModule, Class2354)

        Return c.Recv2300_2354Status(CommRes, s)
    End Function


#Region "Demand Setting"

    ''' <summary>
    ''' Converts the demand option setting into the device block.
    ''' </summary>
    Private Function To2354DemandParameter(ByVal setting As Module2354.Class2354DemandSetting) As Module2354.Class2300DemandParameter
        Dim r As Module2354.Class2300DemandParameter = New Module2354.Class2300DemandParameter

        With setting
            r.Enabled = H2300.To2300Bool(.OptionEnabled)
            r.Ct = CType(.Ct, Short)
            r.Vt = CType(.Vt, Short)
            ' Demand levels are multiplied by 1000 before sending.
            r.DemandLevel(0) = .DemandValue(0) * 1000
            If (.Demand2Use) Then
                r.DemandLevel(1) = .DemandValue(1) * 1000
            Else
                'C#側Convert(Single)で以下がNANが入っていると判断
                r.DemandLevel(1) = FLT_MAX
            End If
            ' Any non-zero Interval setting is sent as 300; only 0 maps to 60.
            r.Interval = IIf(.Interval = 0, 60, 300)
            r.IsPulse = H2300.To2300Bool(.IsPulse)
            r.Keta = 1
            r.SI_Prefix = CType(.SI_Prefix, Byte)

            ' Members fill the device slots in order until either list runs out; an unresolved
            ' member leaves its slot untouched. Each resolved member sets BinFileIndex to 4 times
            ' its index, with size 8.
            For i As Integer = 0 To r.Member.GetUpperBound(0)
                If (i >= .Member.Count) Then Exit For

                Dim m As ClassMeasMember = SystemManager.GetMeasMember(.Member(i))
                If (m IsNot Nothing) Then
                    r.Member(i).ModuleID = CType(m.Parent.ModuleID, Byte)
                    r.Member(i).BinFileIndex = CType(m.MeasMemberIndex * 4, Byte)
                    r.Member(i).BinFileSize = 8

                    ' Comment and ModelComment are overwritten for each member, so the last
                    ' resolved member decides them.
                    r.Comment = m.Comment
                    r.ModelComment = m.Parent.ModuleComment
                End If
            Next

            If (.Demand2Use AndAlso .IsDemand2Value48) Then
                r.use48demand_level = 1
            End If

            ' Builds 48 half-hour slots, each named by its end second i from 1800 to 86400. A slot
            ' goes to the outside mask (MaskTime 0 or 1) when i is at most the span start or past
            ' the span end, otherwise to the inside mask (MaskTime 2 or 3).
            If (.Demand2Use AndAlso .DemandTimeSpan) Then
                Dim outIndex As Integer = 0
                Dim inIndex As Integer = 2
                Dim demandMask As Integer = 1
                For i As Integer = 1800 To 86400 Step 1800
                    If (i <= .Demand1TimeSpanStart OrElse .Demand1TimeSpanEnd < i) Then
                        r.MaskTime(outIndex) += demandMask
                    Else
                        r.MaskTime(inIndex) += demandMask
                    End If

                    ' The first 32 slots fill MaskTime(0) and (2); after bit 31 (Integer.MinValue)
                    ' the indices move to (1) and (3). Example span 32400 to 64800: slot 18
                    ' (i=32400) sets bit 17 of MaskTime(0), slot 19 (i=34200) sets bit 18 of
                    ' MaskTime(2).
                    If (demandMask = Integer.MinValue) Then
                        ' for 48 bit
                        outIndex += 1
                        inIndex += 1
                        demandMask = 1
                    Else
                        demandMask <<= 1
                    End If
                Next
            End If
        End With

        Return r
    End Function

    ''' <summary>
    ''' Builds the mail address block from the common mail setting plus the distinct addresses used
    ''' by demand mail entries, in first-seen order; the number of distinct addresses must not
    ''' exceed the length of r.MailAdr.
    ''' </summary>
    Private Function To2300MailAddress2(ByVal mail As Module235x.ClassMailSetting, ByVal demand As Module2354.Class2354DemandSetting) As Module2354.Class2300MailAddress2
        Dim r As New Module2354.Class2300MailAddress2

        r.SmtpServer = mail.SmtpServer
        r.SmtpPortNo = CType(mail.SmtpPortNo, UShort)
        ' Language byte is 0 for a Japanese UI and 1 otherwise.
        r.Language = CType(IIf(ModuleString.IsLanguageJapanese(), 0, 1), Byte)
        r.MailFormat = 0
        r.PopServer = mail.PopServer
        r.PopPortNo = CType(mail.PopPortNo, UShort)
        r.AuthType = CType(mail.AuthType, Byte)

        r.UserName = mail.UserName
        r.Password = mail.Password
        r.MailTitle = mail.MailTitle
        r.MailAdr2300 = mail.MailAdr2353

        If (demand.TabMailSetting IsNot Nothing) Then
            Dim i As Integer = 0
            For Each rm As Module2354.Class2354DemandSetting.ClassControlDemand In demand.TabMailSetting
                If (SearchIndex(r.MailAdr, rm.MailAdr) = -1) Then
                    r.MailAdr(i).Text = rm.MailAdr
                    i += 1
                End If
            Next
        End If

        Return r
    End Function

    ''' <summary>
    ''' Returns the first index whose Text equals s under String.Compare (case-sensitive,
    ''' culture-aware), or -1; a Nothing array also gives -1.
    ''' </summary>
    Private Shared Function SearchIndex(ByVal Array() As Module2354.Class2300MailAddress2.zMailAddress, ByVal s As String) As Integer
        If (Array Is Nothing) Then Return -1

        For i As Integer = 0 To Array.GetUpperBound(0)
            If (String.Compare(Array(i).Text, s) = 0) Then Return i
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Turns the three demand tabs into alarm entries in fixed order (2342 outputs, mail, light);
    ''' SendDemandSetting numbers them from 1 in this order.
    ''' </summary>
    Private Function To2354DemandAlarm(ByVal setting As Module2354.Class2354DemandSetting, ByVal ma2 As Module2354.Class2300MailAddress2) As List(Of Module2354.Class2300DemandAlarm)
        Dim r As New List(Of Module2354.Class2300DemandAlarm)

        If (setting.Tab2342Setting IsNot Nothing) Then
            For Each rm As Module2354.Class2354DemandSetting.ClassControlDemand In setting.Tab2342Setting
                Dim m2342 As ClassMeasMember = SystemManager.GetMeasMember(rm.Setting2342)
                If (m2342 Is Nothing) Then Continue For

                Dim tmp As Module2354.Class2300DemandAlarm = CreateClass2300DemandAlarm(rm)
                ' A 2342 on this unit is driven internally by module ID and 1-based channel; one
                ' on another unit is reached over the LAN with a prebuilt command frame for
                ' occurrence and one for recovery.
                If (m2342.Parent.Parent Is Me) Then
                    '2354モジュール内の2342のデマンドアラーム出力
                    tmp.Out2342Internal = 1
                    tmp.Id2342 = CType(m2342.Parent.ModuleID, Byte)
                    tmp.Ch2342 = CType(m2342.MeasMemberIndex + 1, Byte)
                Else
                    '他の2154が2342をラッピングして送信する
                    tmp.OutLan = 1
                    tmp.SendIpAdr = Class235x.ConvIpAddress(CType(m2342.Parent.Parent, Class235x).IpAddress)
                    ' Port choice follows the other unit's LanPortNo: 50000 there means 50002
                    ' here, anything else means 50000.
                    If (CType(m2342.Parent.Parent, Class235x).LanPortNo = 50000) Then
                        tmp.SendPortNo = 50002
                    Else
                        tmp.SendPortNo = 50000
                    End If
                    MakeLan2342Command(m2342, tmp.CmdOccur2, tmp.CmdSizeOccur2, True)
                    MakeLan2342Command(m2342, tmp.CmdRecovery2, tmp.CmdSizeRecovery2, False)
                End If
                r.Add(tmp)
            Next
        End If

        If (setting.TabMailSetting IsNot Nothing) Then
            For Each rm As Module2354.Class2354DemandSetting.ClassControlDemand In setting.TabMailSetting
                ' Mail entries refer to their address by its 1-based position in ma2.MailAdr; an
                ' address not found there drops the entry.
                Dim no As Integer = SearchIndex(ma2.MailAdr, rm.MailAdr) + 1
                If (0 = no) Then Continue For
                Dim tmp As Module2354.Class2300DemandAlarm = CreateClass2300DemandAlarm(rm)
                tmp.OutMail = 1
                tmp.MailAdrNo = CType(no, Byte)
                tmp.MailOutOccur = H2300.To2300Bool(rm.Generation)
                tmp.MailOutRecovery = H2300.To2300Bool(rm.Recovery)
                r.Add(tmp)
            Next
        End If

        If (setting.TabLightSetting IsNot Nothing) Then
            For Each rm As Module2354.Class2354DemandSetting.ClassControlDemand In setting.TabLightSetting
                Dim tmp As Module2354.Class2300DemandAlarm = CreateClass2300DemandAlarm(rm)
                tmp.OutLan = 2
                tmp.SendIpAdr = Class235x.ConvIpAddress(rm.IP)

                Dim s As String
                ' Each light command is sent as two null-terminated parts: "root" alone, then
                ' "root" followed by the command text. Sizes are character counts from Len.
                If Not ModuleString.IsNullOrEmpty(rm.CMD(0)) Then 'デマンド発生時
                    s = "root" & vbNullChar
                    SetBytes(tmp.CmdOccur1, s)
                    tmp.CmdSizeOccur1 = CType(Len(s), Byte)
                    s = "root" & vbNullChar & rm.CMD(0) & vbNullChar
                    SetBytes(tmp.CmdOccur2, s)
                    tmp.CmdSizeOccur2 = CType(Len(s), Byte)
                End If
                If Not ModuleString.IsNullOrEmpty(rm.CMD(1)) Then 'デマンド回復時
                    s = "root" & vbNullChar
                    SetBytes(tmp.CmdRecovery1, s)
                    tmp.CmdSizeRecovery1 = CType(Len(s), Byte)
                    s = "root" & vbNullChar & rm.CMD(1) & vbNullChar
                    SetBytes(tmp.CmdRecovery2, s)
                    tmp.CmdSizeRecovery2 = CType(Len(s), Byte)
                End If
                r.Add(tmp)
            Next
        End If

        Return r
    End Function


    ''' <summary>
    ''' DemandNo is fixed at 1; the level-bit field is 1 for DemandValue1, 2 for DemandValue2 and 3
    ''' for both.
    ''' </summary>
    Private Function CreateClass2300DemandAlarm(ByVal c As Module2354.Class2354DemandSetting.ClassControlDemand) As Module2354.Class2300DemandAlarm
        Dim tmp As Module2354.Class2300DemandAlarm = New Module2354.Class2300DemandAlarm
        tmp.DemandNo = 1
        tmp.OutAlarmLevel = CType(c.DemandLV, Byte)
        If c.DemandValue1 Then
            tmp.OutDemandLevelBit = 1
        End If
        If c.DemandValue2 Then
            tmp.OutDemandLevelBit += CType(2, Byte)
        End If
        Return tmp
    End Function


    ''' <summary>
    ''' Copies the encoded bytes of s into the start of Bytes and adds nothing; Bytes must be at
    ''' least as long as the encoded string.
    ''' </summary>
    Private Sub SetBytes(ByVal Bytes() As Byte, ByVal s As String)
        Dim tmp() As Byte = ModuleString.GetEncodingThisApp().GetBytes(s)
        For j As Integer = 0 To tmp.GetUpperBound(0)
            Bytes(j) = tmp(j)
        Next
    End Sub

    ''' <summary>
    ''' 20-byte template copied by MakeLan2342Command; positions 7, 14, 17 and 19 are replaced per
    ''' call and position 20 receives a checksum.
    ''' </summary>
    Private Shared FixedCmd() As Byte = {&H2, &H0, &H11, &H0, &H0, &H0, &H0, &HFF, _
                                         &H0, &H0, &H1, &H44, &H0, &H0, &HFF, &H10, _
                                         &H95, &HFF, &HD, &HFF}

    ''' <summary>
    ''' Fills a LAN command for a 2342 on another unit: template, that unit's ComID (low 8 bits),
    ''' module ID, 1-based channel and an occur or recover flag, then a checksum. Bytes must hold at
    ''' least 21 elements; Count is set to 21.
    ''' </summary>
    Private Sub MakeLan2342Command(ByVal m2342 As ClassMeasMember, ByVal Bytes() As Byte, ByRef Count As Byte, ByVal fOccur As Boolean)
        For i As Integer = 0 To FixedCmd.GetUpperBound(0)
            Bytes(i) = FixedCmd(i)
        Next
        Bytes(7) = CByte((m2342.Parent.ComID() And &HFF))
        Bytes(14) = CType(m2342.Parent.ModuleID, Byte)
        Bytes(17) = CType(m2342.MeasMemberIndex + 1, Byte)
        Bytes(19) = CByte(IIf(fOccur, 1, 0))

        ' The checksum is the low byte of the bitwise NOT of bytes 3 to 19 summed: a sum of &H1A3
        ' gives &H5C.
        Dim sum As Integer = 0
        For i As Integer = 3 To 19
            sum += Bytes(i)
        Next
        Bytes(20) = CByte((Not sum) And &HFF)
        Count = 21
    End Sub

    Private Shared Function To2354Demand48Level(ByVal setting As Module2354.Class2354DemandSetting) As Module2354.Class2354Demand48Level
        Dim r As New Module2354.Class2354Demand48Level

        For i As Integer = 0 To r.DemandLevel.GetUpperBound(0)
            ' Each level is multiplied by 1000 and rounded by CInt; Demand2Value48 must cover
            ' every slot of r.DemandLevel.
            r.DemandLevel(i) = CInt(setting.Demand2Value48(i) * 1000)
        Next

        Return r
    End Function

    ''' <summary>
    ''' Sends the demand configuration in order: parameter block, mail addresses, alarm entries,
    ''' blank entries, and the 48-level block when enabled. Any failure returns its status at once.
    ''' </summary>
    Public Function SendDemandSetting(ByVal CommRes As Object) As Integer
        Dim comm_result As Integer
        Dim pdp As Module2354.Class2300DemandParameter = To2354DemandParameter(Demand2354Setting)
        comm_result = SetAttributeAll(CommRes, pdp, 0, 1)
        If (comm_result <> COMMSTS_OK) Then Return comm_result

        ' The addresses gathered here are what the mail alarm entries index into.
        Dim ma2 As Module2354.Class2300MailAddress2 = To2300MailAddress2(MailSetting, Demand2354Setting)
        comm_result = SetAttributeAll(CommRes, ma2, 0, 1)
        If (comm_result <> COMMSTS_OK) Then Return comm_result

        Dim list As List(Of Module2354.Class2300DemandAlarm) = To2354DemandAlarm(Demand2354Setting, ma2)
        Dim i As Integer
        ' Entries are numbered from 1 in the order To2354DemandAlarm produced them.
        For i = 0 To list.Count - 1
            comm_result = SetAttributeAll(CommRes, list(i), 0, i + 1)
            If (comm_result <> COMMSTS_OK) Then Return comm_result
        Next

        Dim ca As New Module2354.Class2300DemandAlarm

        ' After the first loop i equals list.Count, so blank entries overwrite numbers
        ' list.Count+1 to 160: with 5 entries, 6 to 160 are cleared. With 160 or more entries no
        ' blank is sent.
        For i = i To 159
            comm_result = SetAttributeAll(CommRes, ca, 0, i + 1)
            If (comm_result <> COMMSTS_OK) Then Return comm_result
        Next

        If Demand2354Setting.IsDemand2Value48 Then
            Dim d48l As Module2354.Class2354Demand48Level = To2354Demand48Level(Demand2354Setting)
            comm_result = SetAttributeAll(CommRes, d48l, 0, 1)
            Return comm_result
        End If

        Return comm_result
    End Function

#End Region


    ''' <summary>
    ''' FTP client and SNTP client blocks are sent only from firmware Version 243 on.
    ''' </summary>
    Public Function Is2354ForFtpClientAndSntpClient() As Boolean
        If (243 <= Version) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>チャタリングエラーバグ不具合があり、2321モジュールを接続して、かつ、０人や最新ではないVerの２３５４では、アラームデータ取得を行わない</summary>
    Friend Function Is2354AlarmDataSaveFor2321(Optional ByVal fMsg As Boolean = False) As Boolean
        '2354を取得中に2321が接続されている
        Dim mm2321 As Boolean = False
        ' True only when the firmware is 243 or later and a type 14 module records at least one
        ' member; with fMsg set, any False result shows the firmware message.
        Dim mmlist() As ClassMeasModule = GetAllMeasModule()
        For Each m As ClassMeasModule In mmlist
            If (m.ModuleType = 14 AndAlso m.RecMemberCount(-1) <> 0) Then
                mm2321 = True
                Exit For
            End If
        Next

        Const AlarmDataSaveValidVer As Integer = 243
        If AlarmDataSaveValidVer <= Version AndAlso mm2321 Then
            Return True
        End If

        If (fMsg) Then ModuleSystem.AppMsgBox(My.Resources.Res_Class2354.Res_FirmwareVersion1 & vbCrLf & vbCrLf & String.Format(My.Resources.Res_Class2354.Res_FirmwareVersion2, GetFirmwareVersionStringForAlarmData()), MsgBoxStyle.Exclamation)

        Return False
    End Function

    Friend Function Is2354AlarmDataSaveForAllModule() As Boolean
        ' Version check only; module types are not considered.
        If FIRMWARE_VERSION_FOR_ALARMDATA <= Version Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Used by GetAlarmAreaSize_B, so either condition reserves alarm space in the capacity check.
    ''' </summary>
    Public Function Is2354AlarmDataSave() As Boolean
        Return (Is2354AlarmDataSaveFor2321(False) OrElse Is2354AlarmDataSaveForAllModule())
    End Function

    ''' <summary>
    ''' Formats 243 as "2.43": padded to three digits with a dot after the first.
    ''' </summary>
    Friend Function GetFirmwareVersionStringForAlarmData() As String
        Dim v As Integer = 243
        Dim v2 As String = v.ToString("000")
        Dim v3 As String = ""
        For idx As Integer = 0 To v2.Length - 1
            v3 &= v2.Substring(idx, 1)
            If (idx = 0) Then v3 &= "."
        Next
        Return v3
    End Function


End Class
