' Holds the shared behavior of the 2300-series recorder modules: the PC-side record settings
' (Record) and the device identity and version (Identity). It reads these from the real module,
' compares them with the device and writes them back through the parent communication module. It
' sends raw binary commands one at a time through an asynchronous callback, using a command table
' loaded once from a text file. It lists recorded members and builds their enabled bit masks. It
' formats and appends alarm rows to daily CSV files, and it keeps the alarm-collection settings in
' a per-module XML file that is removed together with the module.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject.Module2300MeasModule
Imports System.IO
Imports Brilavel.SmartSite.MainObject.ClassModuleManager
Imports Brilavel.SmartSite.Data
Imports Brilavel.SmartSite.LibBridge
Imports SmartSiteUtility

Public MustInherit Class Class_RecorderBase
    Inherits MainObject.ClassMeasModule

    'Recorder クラス関連 メンバー定義
    '-------------------------------------------------------------------------
    Protected Record As New H2300.ClassRecord
    ''' <summary>
    ''' Local copy of the device identity. Version is reported as 0 until DataEnabled is set by
    ''' WriteVersion, SettingCheck or CopyPCAlarmToIntAlarm.
    ''' </summary>
    Protected Identity As New H2300.ClassModuleIdentity

    Public MustOverride ReadOnly Property MonitorClassID() As Integer

    '記録クラスID Get
    Public MustOverride ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer

    ''' <summary>
    ''' When True, every path shown here that sets or reads record_mode forces mode 0:
    ''' RecvFrom2300_Record, ToPCRecord, SetRecordSetting and GetRecMember.
    ''' </summary>
    Public MustOverride ReadOnly Property IsRecModeInstOnly() As Boolean

    Public Sub New(ByVal Manager As ClassModuleManager, ByVal arg_ModuleType As Integer, ByVal arg_ModuleID As Integer, _
                   ByVal arg_ComModule As ClassComModule, ByVal fNewCreate As Boolean)

        MyBase.New(Manager, arg_ModuleType, arg_ModuleID, arg_ComModule, fNewCreate)

        'identityの設定
        Identity.InternalID = Now.ToBinary() And &HFF000000
        ' The com module ID, module ID and module type are added at bit offsets 16, 8 and 0 into
        ' the cleared low bits.
        Identity.InternalID += (arg_ComModule.ComID << 16) + (arg_ModuleID << 8) + arg_ModuleType

        'アラーム自動設定関連初期化
        InitAlarmCollect(fNewCreate)
    End Sub

    Protected Overrides Sub DisposeFunc()
        Record = Nothing
        Identity = Nothing
    End Sub

    ''' <summary>
    ''' Runs when the module is removed. It deletes its alarm-collection settings file, except in
    ''' the map editor. A failure is only logged, so removal goes on.
    ''' </summary>
    Protected Overrides Sub RemoveFunc()
        If Not SystemManager.InMapEditor Then
            Try
                File.Delete(GetAlarmSettingFileName)
            Catch ex As Exception
                Call ClassLog.OutLog(GetAlarmSettingFileName + ": " + ex.Message, 900)
            End Try
        End If
    End Sub

    'この辺はカセット書込み(InternalID計算用)が実測器と同じ値を作る必要がある
    Public NotOverridable Overrides ReadOnly Property InternalID() As Long
        Get
            Return Identity.InternalID
        End Get
    End Property
    ''' <summary>
    ''' Replaces the identity value computed in the constructor with one supplied from outside.
    ''' </summary>
    Public NotOverridable Overrides Sub SetInternalID(ByVal id As Long)
        ' BinView用
        Identity.InternalID = id
    End Sub

    ''' <summary>モジュールバージョン取得(０はバージョン未設定を示す)</summary>
    Public NotOverridable Overrides ReadOnly Property Version() As Integer
        Get
            ' A version that was never read from the device or written is reported as 0, so every
            ' version threshold check below treats it as too old.
            If Identity.DataEnabled Then
                Return Identity.Version
            Else
                Return 0
            End If
        End Get
    End Property

    Public NotOverridable Overrides ReadOnly Property IsNeedSendSetting() As Boolean
        Get
            ' Always True, so settings are always sent for recorder modules.
            Return True
        End Get
    End Property

    Public ReadOnly Property ModelBranchNo() As Integer
        Get
            Return Identity.ModelBranchNo
        End Get
    End Property

    ''' <summary>バージョンセット(実測器から値を読み出したとき呼出してください)</summary>
    Public Sub WriteVersion(ByVal Ver As Integer)
        ' Sets both the version and the enabled flag, then persists them with SaveFile so the
        ' version survives a restart.
        Identity.Version = Ver
        Identity.DataEnabled = True
        SaveFile()
    End Sub

    'RCD,REC両方持っているため、任意のクラスで書込み指定が行えるようにオーバーライド
    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        Dim ret As Integer

        ' Refreshes Identity from the device before sending. If this read fails, the record is not
        ' sent and the failure code is returned.
        ret = H2300.RecvFrom2300_ModuleIdentity(Me, CommRes, Identity)
        If ret <> SysDefine.SYS_SUCCEED Then Return ret

        ret = SendTo2300_Record(CommRes, Record)

        Return ret
    End Function

    ''' <summary>
    ''' Compares the device record with Record. When fResultSame is False, either pushes the PC
    ''' record to the device (fToPC) or pulls the device record into Record. Returns the first
    ''' non-success code it meets.
    ''' </summary>
    Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
        Dim ret As Integer
        Dim fStartStopTimeModuleVersion As Boolean = False '機種ごとの遷移バージョンのバージョンである。
        Dim rid As New H2300.ClassModuleIdentity

        ' Reads into a temporary identity so that Identity changes, and is saved, only when it was
        ' unset or its version differs.
        ret = H2300.RecvFrom2300_ModuleIdentity(Me, CommRes, rid)
        If ret <> SysDefine.SYS_SUCCEED Then Return ret
        If (Identity.DataEnabled = False) OrElse (Identity.Version <> rid.Version) Then
            Identity.CopyFrom2300(rid)
            SaveFile()
        End If

        Dim r As New H2300.Class2300Record
        ret = Me.RecvFrom2300_Record(CommRes, r)
        If ret <> SysDefine.SYS_SUCCEED Then Return ret


        Dim Version As Integer = Identity.Version
        ' Versions of 900 and above are shifted down by 700 before comparing, so 934 is compared
        ' as 234. The same normalization is repeated in every version check below.
        If Version >= 900 Then Version -= 700
        '630-708、630-711の問題
        If Version >= 234 AndAlso r.reserved1 = 0 Then
            fStartStopTimeModuleVersion = True
        End If


        Dim rcd As H2300.Class2300Record = H2300.To2300Record(Record)

        '開始、終了などの部分を変化部分のみコピーする
        r.start_time = rcd.start_time
        r.stop_time = rcd.stop_time
        r.rec_state = rcd.rec_state
        r.reserved1 = rcd.reserved1

        If H2300.CompMemory(r, rcd) Then
            fResultSame = True
        Else
            fResultSame = False
            ' In this branch the PC record is sent to the device and the method returns at once,
            ' so the version flag resend below is skipped.
            If fToPC Then
                ret = SendTo2300_Record(CommRes, Record)
                Return ret
            End If
            ' Otherwise the device values are copied into Record through ToPCRecord, which skips
            ' the fields that were overwritten above.
            ToPCRecord(r, Record)
        End If
        If fStartStopTimeModuleVersion Then
            ret = SendTo2300_Record(CommRes, Record)
        End If
        Return ret
    End Function

    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        Dim ret As Integer
        Dim r As New H2300.Class2300Record

        ' Unlike SettingCheck, this reads straight into Identity and does not save it.
        ret = H2300.RecvFrom2300_ModuleIdentity(Me, CommRes, Identity)
        If ret <> SysDefine.SYS_SUCCEED Then Return ret

        ret = Me.RecvFrom2300_Record(CommRes, r)
        ' Record is left untouched when reading the device record fails.
        If ret = SysDefine.SYS_SUCCEED Then
            ToPCRecord(r, Record)
        End If
        Return ret
    End Function

    Protected Function SendTo2300_Record(ByVal CommRes As Object, ByVal SendRecord As H2300.ClassRecord) As Integer
        Return H2300.SendTo2300_Record(Me, CommRes, SendRecord)
    End Function

    Public Function SendTo2300_Record(ByVal CommRes As Object) As Integer
        Return H2300.SendTo2300_Record(Me, CommRes, Record)
    End Function

    Protected Function RecvFrom2300_Record(ByVal CommRes As Object, ByRef r As H2300.Class2300Record) As Integer
        Dim ret As Integer

        ' In simulation the PC record itself is returned, so any comparison against it finds no
        ' difference.
        If SIMULATION Then
            r = H2300.To2300Record(Me.Record)
            Return SysDefine.SYS_SUCCEED
        End If

        Dim data As H2300.I2300ClassData = r
        ' Reads instance 1 of the record class for this module through the parent, which must
        ' implement I2300ComModule.
        ret = CType(Me.Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, data, ModuleID, 1)
        If ret = SysDefine.SYS_SUCCEED Then
            r = data
            ' Normalizes the mode the same way as ToPCRecord, so instant-only modules compare
            ' equal on record_mode.
            If IsRecModeInstOnly Then
                r.record_mode = 0
            End If
        End If

        Return ret

    End Function

    'バイナリコマンド送信クラス
    Public Function SendMeasClearCommand(ByVal CallBackDelegate As Delegate_ArgumentIsInteger) As Boolean
        ' Sends a fixed three-byte command through the same single-outstanding-command path as
        ' every other binary command.
        Return SendBinaryCommand(CallBackDelegate, New Byte() {5, &HABS, 1})
    End Function

    ''' <summary>
    ''' Returns False without sending when a command is already pending on this module, when no
    ''' callback is given, or when the system refuses to start asynchronous communication for the
    ''' parent. On True, the callback is called once from SendCompleted with the completion status.
    ''' </summary>
    Public Function SendBinaryCommand(ByVal CallBackDelegate As Delegate_ArgumentIsInteger, ByVal Command() As Byte) As Boolean
        ' The parent must be a Class235x; the implicit conversion throws for any other parent.
        Dim ParentModule235x As Class235x = Parent

        If CommRes_smcc IsNot Nothing Then Return False
        If CallBackDelegate Is Nothing Then Return False
        If Not SystemManager.StartAsyncComm(ParentModule235x) Then Return False

        ' The callback is stored before the channel is opened, so SendCompleted always finds it,
        ' however soon the send finishes.
        CallBackDelegate_Completed = CallBackDelegate
        CommRes_smcc = ParentModule235x.OpenComm(AddressOf SendCompleted)
        ParentModule235x.SendAny(CommRes_smcc, ModuleID, Command)

        Return True
    End Function

    ''' <summary>
    ''' Pending-command state. While CommRes_smcc is not Nothing, SendBinaryCommand refuses new
    ''' commands.
    ''' </summary>
    Dim CallBackDelegate_Completed As Delegate_ArgumentIsInteger
    Dim CommRes_smcc As Object

    ''' <summary>
    ''' Closes the channel and clears both fields before releasing the asynchronous slot and calling
    ''' the user callback. The callback may therefore start the next command straight away.
    ''' </summary>
    Private Sub SendCompleted(ByVal sender As Object, ByVal Args As Object, ByVal Status As Integer)
        CloseComm(CommRes_smcc)
        CommRes_smcc = Nothing
        Dim smcc As Delegate_ArgumentIsInteger = CallBackDelegate_Completed
        CallBackDelegate_Completed = Nothing

        SystemManager.CompletedAsyncComm(CType(Parent, Class235x))
        smcc(Status)

    End Sub

    'アプリケーションが読込んだコマンドリストを保存する
    Public Class Class2300Command
        Implements IComparable(Of Class2300Command)
        '表示用コマンド名称
        Private _DisplayName As String
        '通信コマンドの配列
        'SUM/FREQの32CH同時など１つの表示コマンドに対し、複数の通信が必要な場合がある
        Private _Commands As List(Of Byte())
        'コマンドファイルに記述されている順番(受信例から選択する想定)
        '2321の場合、一部のコマンドでバージョンアップによりコマンドが追加されることによる
        'コマンドファイル上の順番とコマンドメニュー表示上の順番が異なるため必要
        'ファイル上のインデックス
        Private _CommandIndex As Integer
        '表示上のインデックス
        Private _DispIndex As Integer

        ''' <summary>
        ''' Names of the properties used as the text and the value when a list of these commands is
        ''' bound to a control.
        ''' </summary>
        Public Shared Function DisplayMember() As String
            Return "DisplayName"
        End Function

        Public Shared Function ValueMember() As String
            Return "DisplayIndex"
        End Function

        Public ReadOnly Property DisplayName() As String
            Get
                Return _DisplayName
            End Get
        End Property
        Public ReadOnly Property Commands() As List(Of Byte())
            Get
                Return _Commands
            End Get
        End Property
        Public ReadOnly Property DisplayIndex() As Integer
            Get
                Return _DispIndex
            End Get
        End Property
        Public ReadOnly Property CommandIndex() As Integer
            Get
                Return _CommandIndex
            End Get
        End Property
        Public Sub New(ByVal DisplayName As String, ByVal CommandList As List(Of Byte()), ByVal CommandIndex As Integer, ByVal DispIndex As Integer)
            _DisplayName = DisplayName
            _Commands = CommandList
            _CommandIndex = CommandIndex
            _DispIndex = DispIndex
        End Sub

        ''' <summary>
        ''' Orders by display index, for example 2 before 5, which is what List.Sort uses in
        ''' Get2300CommandListForDisplay.
        ''' </summary>
        Public Function CompareTo(ByVal other As Class2300Command) As Integer Implements System.IComparable(Of Class2300Command).CompareTo
            Return _DispIndex - other._DispIndex
        End Function

    End Class

    '従来、ファイルから読込むたびに文字列の配列が作成されていて動作が重い
    Private Shared CommandList As List(Of Class2300Command)
    'アプリケーションが読込んだコマンドリスト初期化
    Private Shared Sub InitCommandList()
        ' Loads only once per process. The list is created before parsing, so after a failed load
        ' it stays as an empty list and is never read again.
        If CommandList IsNot Nothing Then Exit Sub

        CommandList = New List(Of Class2300Command)

        Dim fOK As Boolean = False

        Dim obj As StreamReader = Nothing
        Try
            Const Header_Ver1 As String = "2300 Binary Command File"
            Const Header_Ver2 As String = "Ver2"
            Dim fVer2 As Boolean = False
            Const PathFileName As String = "DefineFiles\Command\2300BinCommand.txt"
            Dim FullPathFileName As String = AppPathYen + PathFileName
            obj = New StreamReader(FullPathFileName, System.Text.Encoding.GetEncoding("shift_jis"))

            'データを１行ずつ読み込む
            Dim Tmp As String = obj.ReadLine
            Dim StrA As String() = Split(Tmp, vbTab)

            ' The first field of the first line must equal the version-1 header, ignoring case.
            ' Otherwise nothing is loaded.
            If String.Compare(StrA(0), Header_Ver1, True) <> 0 Then
                Exit Try
            End If

            ' A header with exactly two fields must name Ver2. In that format each line carries
            ' its own display index.
            If StrA.Length = 2 Then
                If String.Compare(StrA(1), Header_Ver2, True) <> 0 Then
                    Exit Try
                End If
                fVer2 = True
            End If

            Dim CmdIndex As Integer = 0
            Do Until obj.EndOfStream
                Dim data As String = obj.ReadLine
                ' A leading single quote marks a comment line. An empty line is skipped the same
                ' way.
                If (data.Length = 0) OrElse (data.Chars(0) = Chr(&H27S)) Then   '" ' "(シングルクォート)によるコメントアウト
                    Continue Do
                End If
                StrA = Split(data, vbTab)

                Dim ValueIndex As Integer
                Dim DisplayName As String
                Dim DataStartIndex As Integer
                ' Version-1 lines must have exactly a name and one command field. The display
                ' index is then the position in the file.
                If Not fVer2 Then
                    If StrA.Length <> 2 Then
                        Exit Try
                    End If
                    ValueIndex = CmdIndex
                    DisplayName = StrA(0)
                    DataStartIndex = 1
                Else
                    ' Version-2 lines need an integer display index, a name, and at least one
                    ' command field.
                    If StrA.Length < 3 Then
                        Exit Try
                    End If
                    ' Any malformed line ends the whole parse with fOK still False, so the entire
                    ' table is discarded, not just that line.
                    If Not Integer.TryParse(StrA(0), ValueIndex) Then
                        Exit Try
                    End If
                    DisplayName = StrA(1)
                    DataStartIndex = 2
                End If

                Dim CommandsForOneCommand As New List(Of Byte())
                ' Each tab field after the name is one transmission: quotes are trimmed and the
                ' rest is split on spaces into decimal bytes. For example, a field of "5 10 1"
                ' becomes {5, 10, 1}, and two such fields make a command that needs two sends.
                For i As Integer = DataStartIndex To StrA.GetUpperBound(0)
                    Dim StrB As String() = Split(StrA(i).Trim(CChar("""")), " ")
                    Dim Cmd(StrB.GetUpperBound(0)) As Byte
                    For j As Integer = 0 To StrB.GetUpperBound(0)
                        ' A value that is not a number in 0 to 255 throws, which is logged, and
                        ' the table is cleared.
                        Cmd(j) = CByte(StrB(j))
                    Next
                    CommandsForOneCommand.Add(Cmd)
                Next
                ' CmdIndex counts only accepted lines, so skipped comment and blank lines do not
                ' leave gaps in the file-order index.
                CommandList.Add(New Class2300Command(DisplayName, CommandsForOneCommand, CmdIndex, ValueIndex))
                CmdIndex += 1
            Loop

            fOK = True

        Catch ex As Exception
            ClassLog.OutLog(ex.Message, 900)
        Finally
            If obj IsNot Nothing Then
                obj.Close()
                obj.Dispose()
            End If
        End Try
        If fOK = False Then
            ' Keeps the list all-or-nothing: a partial table never stays loaded.
            CommandList.Clear()
        End If

    End Sub

    'システムクラス用　コマンドリストへのアクセスメソッド
    Public Shared Function Get2300CommandListForDisplay() As List(Of Class2300Command)
        InitCommandList()
        ' Sorts a copy by display index. The shared list stays in file order, which CommandNo and
        ' CommandIndex lookups rely on.
        Dim List As New List(Of Class2300Command)(CommandList.ToArray)
        List.Sort()
        Return List
    End Function

    ''' <summary>
    ''' Maps a file-order index to its display index. It does not trigger loading, so it returns -1
    ''' until the list has been loaded by another call, or when the index is out of range.
    ''' </summary>
    Public Shared Function Get2300CommandDisplayIndex(ByVal CommandIndex As Integer) As Integer
        If (commandlist Is Nothing) OrElse (CommandIndex < 0) OrElse (CommandList.Count <= CommandIndex) Then Return -1

        Return CommandList(CommandIndex).DisplayIndex
    End Function

    ''' <summary>
    ''' Linear search that returns the file-order index of the first entry with this display index,
    ''' or -1 if none matches or nothing is loaded.
    ''' </summary>
    Public Shared Function Get2300CommandCommandIndex(ByVal DisplayIndex As Integer) As Integer
        If CommandList Is Nothing Then Return -1
        For Each cmd As Class2300Command In CommandList
            If cmd.DisplayIndex = DisplayIndex Then
                Return cmd.CommandIndex
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' CommandNo and SendNo are both 1-based and in file order. CommandNo 3 with SendNo 2 sends the
    ''' second byte array of the third command in the file. Out-of-range numbers return False
    ''' without sending.
    ''' </summary>
    Public Function SendRegisteredCommand(ByVal CallBackDelegate As Delegate_ArgumentIsInteger, _
                                          ByVal CommandNo As Integer, ByVal SendNo As Integer) As Boolean
        InitCommandList()
        If CommandNo < 1 OrElse CommandNo > CommandList.Count Then Return False
        If SendNo < 1 OrElse SendNo > CommandList(CommandNo - 1).Commands.Count Then Return False
        Return SendBinaryCommand(CallBackDelegate, CommandList(CommandNo - 1).Commands(SendNo - 1))
    End Function

    ''' <summary>
    ''' Number of transmissions that make up the 1-based command. It is 0 for an out-of-range number
    ''' or an empty table.
    ''' </summary>
    Public Shared Function GetRegisteredCommandSendCount(ByVal CommandNo As Integer) As Integer
        InitCommandList()
        If CommandNo < 1 OrElse CommandNo > CommandList.Count Then Return 0
        Return CommandList(CommandNo - 1).Commands.Count
    End Function

    '共通項目のコピー
    Protected Sub ToPCRecord(ByVal Source As H2300.Class2300Record, ByVal Pc As H2300.ClassRecord)
        With Pc
            '2322の通信で問題のある項目は除いてデータをコピーする

            .StartDate = H2300.ToDate(Source.start_time)
            .StopDate = H2300.ToDate(Source.stop_time)
            .rec_state = Source.rec_state
            .rec_interval = Source.rec_interval
            If IsRecModeInstOnly Then
                .record_mode = 0
            Else
                .record_mode = Source.record_mode
            End If
            .MemoryFullStop = H2300.ToVbBool(Source.memory_full)
            ' Bit &H80 of the device bit field becomes the alarm-at-record-interval flag.
            .AlarmAtRecInterval = ((Source.bit_field And &H80S) <> 0S)
        End With
    End Sub

    Public ReadOnly Property IsEnabledIntegManualResetVersion() As Boolean
        Get
            ' True only for the 2321 and 2327 from normalized version 236, and for the 2329 from
            ' 239. Every other module type gets False.
            Dim RecordVersion As Integer = Version
            If RecordVersion >= 900 Then RecordVersion -= 700

            Select Case ModuleType
                Case Module2300Type.Type2321
                    If RecordVersion < 236 Then Return False
                Case Module2300Type.Type2327
                    If RecordVersion < 236 Then Return False
                Case Module2300Type.Type2329
                    If RecordVersion < 239 Then Return False
                Case Else
                    Return False
            End Select

            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property RecIntervalSec() As Integer
        Get
            ' Converts the stored interval code into seconds. MakeRecDummyData divides a day by
            ' this value.
            Return H2300.GetIntervalSec(Record.rec_interval)
        End Get
    End Property
    Public ReadOnly Property RecordMode() As Integer
        Get
            Return Record.record_mode
        End Get
    End Property

    Public ReadOnly Property IsRecordSaveAlarm() As Boolean
        '2327-2300端子台の盤内設置と外部設置両方ある
        '保存するかどうかの判定方法が異なる
        Get
            ' A 2327 under a 2354 parent saves alarms whenever the parent's check says so,
            ' whatever Record.SaveAlarm holds.
            If (ModuleType = H2300.Module2300Type.Type2327) AndAlso _
               (Parent.ModuleType = Module2300Type.Type2354) AndAlso CType(Parent, Class2354).Is2354AlarmDataSaveFor2321(False) Then Return True
            Return Record.SaveAlarm
        End Get
    End Property


    Public ReadOnly Property RecClassSize(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            ' Size of the record class for the given mode, derived from its class ID and the
            ' number of recorded members for that mode.
            Return H2300.GetClassSize(Me.RecClassID(RecordMode), Me.RecMember(RecordMode).GetLength(0))
        End Get
    End Property

    Public NotOverridable Overrides Sub SetRecordSetting(ByVal s As ModuleRecord.ClassRecordSetting)
        '共通項目のコピー
        With s.Setting
            ' The interval and mode are taken only when the setting is marked common; the dates
            ' and flags below are always taken.
            If .Common Then
                Record.rec_interval = .CommonInterval
                If IsRecModeInstOnly Then
                    Record.record_mode = 0
                Else
                    Record.record_mode = .CommonRecMode
                End If
            End If

            '開始終了時刻
            Record.StartDate = .RecStartDate
            Record.StopDate = .RecStopDate

            Record.MemoryFullStop = .MemoryFullStop
            ' Saving alarms is switched on only for normalized version 229 or above, so an unset
            ' version (0) always stores False.
            Record.SaveAlarm = .SaveAlarm And IsAlarmNewVersion()
        End With
    End Sub

    '記録開始終了時間のクリア
    Public Sub InitRecordSetting_StartStopDate()
        ' DateTime.MinValue serves as the cleared value for both dates.
        Record.StartDate = DateTime.MinValue
        Record.StopDate = DateTime.MinValue
    End Sub


    Protected Function GetRecModeGroupCount(ByVal mode As Integer) As Integer
        ' Groups per record mode: mode 0 has 1, mode 1 has 3, mode 2 has 4. A mode outside 0 to 2
        ' trips the assertion, and the array access then throws.
        Dim GroupCount() As Integer = {1, 3, 4}
        If mode < 0 Or mode > GroupCount.GetUpperBound(0) Then
            Trace.Assert(False)
        End If
        Return GroupCount(mode)
    End Function

    '有効無効にかかわらずすべてのメンバー
    'CH指定はChannel indexにより
    Protected Overrides Sub GetRecMember(ByVal MemberList As List(Of ClassMeasMember), _
                                         ByVal AttrList As List(Of EnumRecAttribute), _
                                         ByVal rMode As Integer, Optional ByVal fEnabledOnly As Boolean = True)
        '記録モード(正しいなら入っているはず)
        If IsRecModeInstOnly Then
            ' Mode -1 means the current Record mode. Instant-only modules always use mode 0.
            rMode = 0
        ElseIf rMode = -1 Then
            rMode = Me.Record.record_mode
        End If

        Dim CurAttr As EnumRecAttribute
        '測定モード(グループ)数
        Dim rModeCount As Integer = GetRecModeGroupCount(rMode)
        '有効なメンバー
        For i As Integer = 0 To rModeCount - 1
            For j As Integer = 0 To MeasMember.GetUpperBound(0)
                If (fEnabledOnly And MeasMember(j).Enabled = False) Then Continue For
                MemberList.Add(MeasMember(j))
                ' Logic members are always tagged Logic, and every non-logic 2321 member is tagged
                ' Integ. Otherwise mode 0 is Inst, and other modes use the group number cast to
                ' the attribute enum.
                If MeasMember(j).IsLogic Then
                    CurAttr = EnumRecAttribute.Logic
                ElseIf Me.ModuleType = Module2300Type.Type2321 Then
                    CurAttr = EnumRecAttribute.Integ
                ElseIf rMode = 0 Then
                    CurAttr = EnumRecAttribute.Inst
                Else
                    CurAttr = CType(i, EnumRecAttribute)
                End If
                AttrList.Add(CurAttr)
            Next
        Next

    End Sub

    ''' <summary>測定アセンブリから各記録モードの記録データを取り出す</summary>
    Public Overridable Function ChoiceRecMeasMember(ByVal MeasAssmbly As H2300.ClassMeasAssmbly) As Single()

        ' Returns Nothing when the assembly belongs to a different record class than the current
        ' mode's.
        If MeasAssmbly.ClassID <> Me.RecClassID() Then Return Nothing

        Dim rv(Me.RecMemberCount() - 1) As Single

        Dim i As Integer = 0
        For j As Integer = 0 To MeasAssmbly.Meas.GetUpperBound(0)
            ' Meas is laid out group after group with the full member set in each, so j Mod the
            ' member count finds the member for each value. Disabled members are skipped and the
            ' kept values are packed in order.
            If Me.MeasMember(j Mod Me.MeasMember.GetLength(0)).Enabled = False Then Continue For
            rv(i) = MeasAssmbly.Meas(j)
            i += 1
        Next

        Return rv

    End Function

    ''' <summary>記録データを文字列配列化</summary>
    Public NotOverridable Overrides Function FormatRecMember(ByVal RecData As Single()) As String()
        Dim ret(RecData.GetUpperBound(0)) As String
        Dim i As Integer
        For i = 0 To ret.GetUpperBound(0)
            Try
                ' If turning a value into text throws, a fixed zero string is used in its place.
                ret(i) = RecData(i).ToString
            Catch ex As Exception
                ret(i) = "0.0000E+00"
            End Try
        Next
        Return ret
    End Function

    '1.実測レコードを構成する測定要素分の情報を持つ
    Public Function MakeRecDummyData(ByVal MakeDate As DateTime, ByVal ForReport As Boolean) As List(Of H2300.ClassMeasAssmbly)
        Dim data As New List(Of H2300.ClassMeasAssmbly)

        ' One record per interval over a day: a 60-second interval gives 1440 records.
        Dim RecCount As Integer = (24 * 3600) \ Me.RecIntervalSec
        Dim RecMemberCount As Integer = Me.RecMemberCount()    '記録メンバー数


        If Not ForReport Then
            'Sin Wave
            Dim SinSpeed(RecMemberCount - 1) As Integer
            Dim PFai(RecMemberCount - 1) As Single
            Dim Ampl(RecMemberCount - 1) As Single

            Dim SpeedLimit As Integer = 20
            ' The wave frequency limit is 20 cycles per day, but no more than RecCount \ 12. With
            ' 120 records (12-minute interval) that is 10.
            If (RecCount \ 12) < SpeedLimit Then SpeedLimit = (RecCount \ 12)
            For i As Integer = 0 To SinSpeed.GetUpperBound(0)
                ' RndVal gives a value from Lower up to but not including Upper + 1. CInt then
                ' rounds it.
                SinSpeed(i) = CInt(RndVal(1, SpeedLimit))
                PFai(i) = RndVal(0, CSng(2 * Math.PI))
                Ampl(i) = RndVal(10, 30)
            Next

            For i As Integer = 0 To RecCount - 1
                Dim ma As New H2300.ClassMeasAssmbly
                ReDim ma.Meas(RecMemberCount - 1)
                For j As Integer = 0 To ma.Meas.GetUpperBound(0)
                    ' Each member follows its own sine wave with a random amplitude, phase and
                    ' whole number of cycles over the day.
                    ma.Meas(j) = Ampl(j) * CSng(Math.Sin(2 * Math.PI * SinSpeed(j) * i / RecCount + PFai(j)))
                Next
                data.Add(ma)
            Next
        Else
            '出力レポート用PDF作成用
            Dim HourSpan As Integer
            ' An hourly interval (24 records) cycles the counter every 24 records; other intervals
            ' cycle it every 48.
            If RecCount = 24 Then HourSpan = 24 Else HourSpan = 48

            Dim DayOfYear As Integer = CInt((MakeDate - New DateTime(MakeDate.Year, 1, 1)).TotalDays) + 1
            For i As Integer = 0 To RecCount - 1
                Dim ma As New H2300.ClassMeasAssmbly
                ReDim ma.Meas(RecMemberCount - 1)
                ' Encodes the year's last digit, the day of the year and the record position. A
                ' year ending in 5, day 40 and i = 3 give 504003, and member j adds 50000 * j.
                Dim Value As Double = (MakeDate.Year Mod 10) * 100000 + DayOfYear * 100 + (i Mod HourSpan)
                Const Multi As Integer = 50000
                For j As Integer = 0 To ma.Meas.GetUpperBound(0)
                    ma.Meas(j) = CSng(Value + Multi * j)
                Next
                data.Add(ma)
            Next

        End If


        Return data
    End Function

    Private Function RndVal(ByVal Lower As Single, ByVal Upper As Single) As Single
        Return ((Upper - Lower + 1) * Rnd()) + Lower
    End Function

    Private Const MAX_INFO_BYTE As Integer = 64

    ''' <summary>有効無効情報</summary>
    ''' <remarks>0:無効,1:有効</remarks>
    Public ReadOnly Property RecMemberEnabledInfo(Optional ByVal RecordMode As Integer = -1) As Byte()
        Get
            Dim MonitorMemberList As New List(Of ClassMeasMember)
            Dim RecMemberList As New List(Of ClassMeasMember)
            Dim RecAttrList As New List(Of EnumRecAttribute)
            GetRecMember(RecMemberList, RecAttrList, RecordMode, False)
            ' The second list holds only enabled members, in the same group order, so it can be
            ' matched against the full list in a single pass.
            GetRecMember(MonitorMemberList, RecAttrList, RecordMode, True)

            Dim data(MAX_INFO_BYTE - 1) As Byte
            Dim byte_num As Integer
            Dim EnabledValueIndex As Integer = 0
            ' With no enabled members, an all-zero mask is returned.
            If MonitorMemberList.Count = 0 Then Return data

            For i As Integer = 0 To CInt(IIf((RecMemberList.Count > 512), 511, RecMemberList.Count - 1))
                ' Moves forward through the enabled list only when the current position matches
                ' its next entry. With members A enabled and B disabled in mode 0, only bit 0 is
                ' set and byte 0 becomes 1.
                If Not RecMemberList(i).Equals(MonitorMemberList(EnabledValueIndex)) Then Continue For

                byte_num = i \ 8
                data(byte_num) = CByte(data(byte_num) Or (1 << (i Mod 8)))

                EnabledValueIndex += 1
                If EnabledValueIndex > MonitorMemberList.Count - 1 Then Exit For
            Next
            Return data
        End Get
    End Property

    ''' <summary>
    ''' True from normalized version 229, so 929 also passes. SetRecordSetting uses this to gate
    ''' SaveAlarm.
    ''' </summary>
    Public Function IsAlarmNewVersion() As Boolean
        Dim Version As Integer = Me.Version

        If Version >= 900 Then Version -= 700

        Return Version >= 229
    End Function

    '第2番目のアラームインスタンスはないので
    'フラグを格納するためにCollectAlarmIDが0の場合はアラームクラス以外の
    'マーキングを行うためのバージョンフラグ
    Public Function IsEnabledVersionReadAlarmInstID2() As Boolean
        Dim Version As Integer = Me.Version

        If Version >= 900 Then Version -= 700

        Return Version >= 238
    End Function

    '内部アラームのアラームフィルタの条件扱いが接続端子数変化と共通化された
    '内部アラームフィルタの条件が合致した時間(IntAlarm.AlarmFilter)が
    'アラームレベルとして格納される
    '一度キャッシュカードを通っただけでもデータは失われる
    '実測器データアップのためにバージョンをROMから読み込んで判定する必要がある
    Public Function IsEnabledVersionAlarmAtRecInterval() As Boolean
        Dim Version As Integer = Me.Version

        If Version >= 900 Then Version -= 700

        Return Version >= 244
    End Function

    Public ReadOnly Property IsEnabledVersionAlarmFilter16bit() As Boolean
        Get
            ' 2321 and 2326 modules return False whatever their version. Other types need
            ' normalized version 260.
            If ModuleType = H2300.Module2300Type.Type2321 Then Return False
            Select Case ModuleType
                Case H2300.Module2300Type.Type2321, H2300.Module2300Type.Type2326
                    Return False
            End Select

            Dim Version As Integer = Me.Version
            If Version >= 900 Then Version -= 700

            Return Version >= 260
        End Get
    End Property

    ''' <summary>通信アラームキャッシュカード転送格納ファイル名生成</summary>
    Private Function GetAlarmSettingFileName() As String

        ' Builds the name from A, the parent ID in three digits, the parent ID again after an
        ' underscore, and this module's ID. Parent 7 and module 12 give A007_007_012.xml in the
        ' alarm settings folder.
        Return SystemManager.GetAlarmSettingsPath(True) + "A" + Me.Parent.ID.ToString("000") + _
            Me.Parent.ID.ToString("_000") + Me.ID.ToString("_000") + _
            ".xml"

    End Function
    '-------------------------------------------------------------------------------
    'Recorderクラスアラーム自動設定関連
    '-------------------------------------------------------------------------------
    Private m_AlarmCollectSetting As ClassAlarmCollectSetting
    Private ReadOnly m_AlarmCollectSettingLock As New Object

    Private Sub InitAlarmCollect(ByVal fNewCreate As Boolean)
        ' New modules always start from default settings. Existing ones are seeded with the record
        ' start time and then replaced by the saved file if it exists.
        m_AlarmCollectSetting = New ClassAlarmCollectSetting

        If Not fNewCreate Then
            Dim t As Integer = H2300.To2300Time(RecordStartDate)
            m_AlarmCollectSetting.CollectedAlarmTime = t

            Dim fn As String = GetAlarmSettingFileName()
            If File.Exists(fn) Then
                Try
                    ' The deserialized object replaces the seeded one, so the collected-alarm time
                    ' then comes from the file.
                    m_AlarmCollectSetting = CType(ModuleSystem.ObjectDeserialize(fn, m_AlarmCollectSetting.GetType(), 3), ClassAlarmCollectSetting)
                Catch ex As Exception
                    ' A broken file is reported to the log and the user, and the module falls back
                    ' to defaults instead of failing to load.
                    fn = String.Format(My.Resources.Res_Class2300MeasModule.Res_ExistError, FullName) + ex.Message
                    ClassLog.OutLog(fn, 900)
                    ModuleSystem.AppMsgBox(fn, MsgBoxStyle.Exclamation)

                    m_AlarmCollectSetting = New ClassAlarmCollectSetting
                End Try
            End If
        End If
    End Sub

    Public Property AlarmCollectSetting() As ClassAlarmCollectSetting
        Get
            ' The setter both replaces the settings object and writes the file.
            SyncLock (m_AlarmCollectSettingLock)
                ' Returns a clone, so a caller editing the result does not change the shared
                ' settings until it assigns them back.
                Return m_AlarmCollectSetting.Clone
            End SyncLock
        End Get
        Set(ByVal Value As ClassAlarmCollectSetting)
            SyncLock (m_AlarmCollectSettingLock)
                m_AlarmCollectSetting = Value

                ObjectSerialize(GetAlarmSettingFileName(), m_AlarmCollectSetting, True)
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' Writes the current settings object as it is, without replacing it.
    ''' </summary>
    Public Sub SaveAlarmCollectSetting()
        ObjectSerialize(GetAlarmSettingFileName(), m_AlarmCollectSetting, True)
    End Sub

    '-----------------------------------------
    'キャッシュカードから取り込んだアラームデータの保存処理
    '-----------------------------------------
    Public Function SaveAlarmData(ByVal Alarm As List(Of Class2300Alarm), Optional ByVal BaseHrpFolder As String = "") As Boolean
        Const HrpSuccess As Boolean = True		'作成成功時戻り値
        Const HrpFail As Boolean = False 'hrp名の作成に失敗

        '記録中または　指定フォルダあり
        If Alarm.Count = 0 Then Return HrpSuccess
        ' Without an explicit folder, alarms are stored only while recording.
        If (BaseHrpFolder = "") AndAlso (Not IsRecording) Then Return HrpSuccess

        ' Modules other than the 2327 store alarms only when IsRecordSaveAlarm is set. A 2327
        ' always continues past this check.
        If ModuleType <> H2300.Module2300Type.Type2327 AndAlso Not IsRecordSaveAlarm Then Return HrpSuccess
        Dim Manager As ClassRecordManager = SystemManager.GetRecordManager

        Dim FolderName As String
        Dim fn As String

        ' One file handle is reused: a new day closes the previous day's file before opening the
        ' next one.
        Dim BaseFile As Integer = FreeFile()

        Dim PrevDate As DateTime = DateTime.MinValue
        For Each alm As Class2300Alarm In Alarm
            Dim curDate As DateTime = New DateTime(alm.AlarmDate.Year, alm.AlarmDate.Month, alm.AlarmDate.Day)
            ' Consecutive alarms on the same calendar day share one open file. A later alarm for
            ' an earlier day reopens that file in append mode.
            If PrevDate <> curDate Then
                If PrevDate <> DateTime.MinValue Then
                    FileClose(BaseFile)
                End If

                PrevDate = curDate

                If BaseHrpFolder = "" Then
                    FolderName = Manager.GetRecFolderEveryComModule(Me.Parent, Manager.RecordDataPath(True))
                Else
                    FolderName = BaseHrpFolder
                End If
                ' Each year and month gets its own folder with an Alarm subfolder, either under
                ' the module's record folder or under the given base folder.
                FolderName += ("Y" + curDate.Year.ToString("0000") + curDate.Month.ToString("_00") + "\Alarm")

                Try
                    Directory.CreateDirectory(FolderName)

                Catch ex As Exception
                    'MsgBox statusがProgress状態のため無反応
                    'システムエラーログ出力
                    'アプリケーションは続行可能な処理
                    ModuleApp.SystemError(ex)
                    Return HrpFail
                End Try

                ' The file name is A plus the day and the com and module numbers. Day 5 of com 2,
                ' module 3 gives A05_02_03.csv.
                fn = FolderName + "\A" + alm.AlarmDate.Day.ToString("00") + Me.ComID.ToString("_00") + Me.ModuleID.ToString("_00") + ".csv"


                ' Checked before opening, so the header line is written only when the file did not
                ' exist yet.
                Dim NewFile As Boolean = Not File.Exists(fn)

                Try

                    ' Appends while blocking other writers for as long as the file is open.
                    FileOpen(BaseFile, fn, OpenMode.Append, , OpenShare.LockWrite)

                    If NewFile Then
                        PrintLine(BaseFile, "BRILAVEL 2300s Alarm File Format Version,1")
                    End If

                Catch ex As Exception

                    ModuleApp.SystemError(ex)
                    Return HrpFail
                End Try

            End If

            Dim AlmStr As String = MakeCSVData(alm)
            Try
                PrintLine(BaseFile, AlmStr)
            Catch ex As Exception
                FileClose(BaseFile)
                ModuleApp.SystemError(ex)
                Return HrpFail
            End Try
        Next

        FileClose(BaseFile)

        Return HrpSuccess

    End Function
    ''' <summary>
    ''' Builds one CSV row. Power-recovery rows carry the module comment and the recovery date. All
    ''' other rows carry the member, value, level, unit, type and matching record positions.
    ''' </summary>
    Private Function MakeCSVData(ByVal a As Class2300Alarm) As String
        Dim rv As String
        Dim m As ClassMeasMember = a.AlarmMember

        If (a.AlarmType = Module2300Alarm.Enum2300Alarm.PowerRecovery) Then
            rv = a.AlarmDate.ToString("HH:mm:ss") + ",0," + ModuleComment + My.Resources.Res_Class2300MeasModule.Res_CsvAlarmDataWithComma + a.PowerRecoveryDate.ToString(ModuleString.getDateFormat(False, True, True, False, "-", False)) + a.PowerRecoveryDate.ToString(" HH:mm:ss") + "," + CStr(a.AlarmType)
        Else
            rv = a.AlarmDate.ToString("HH:mm:ss")
            ' The member index is written 1-based.
            rv += "," + (m.MeasMemberIndex + 1).ToString
            rv += "," + m.Parent.ModuleComment
            rv += "," + m.Comment
            rv += "," + a.WaveFile

            Select Case a.AlarmType
                ' These alarm types leave the value column empty.
                Case Module2300Alarm.Enum2300Alarm.Unneeded, Module2300Alarm.Enum2300Alarm.LogicLoAlarmON, Module2300Alarm.Enum2300Alarm.LogicLoAlarmOFF
                    rv += ","
                Case Else
                    rv += "," + a.Value.ToString
            End Select

            Select Case a.AlarmType
                Case Module2300Alarm.Enum2300Alarm.SumAlarmON, Module2300Alarm.Enum2300Alarm.SumAlarmOFF, Module2300Alarm.Enum2300Alarm.FreqAlarmON, Module2300Alarm.Enum2300Alarm.FreqAlarmOFF, _
                    Module2300Alarm.Enum2300Alarm.WF11AlarmOn, Module2300Alarm.Enum2300Alarm.WF11AlarmOff, Module2300Alarm.Enum2300Alarm.WF22AlarmOn, Module2300Alarm.Enum2300Alarm.WF22AlarmOff, Module2300Alarm.Enum2300Alarm.WF75AlarmOn, Module2300Alarm.Enum2300Alarm.WF75AlarmOff, _
                    Module2300Alarm.Enum2300Alarm.HvAlarmON, Module2300Alarm.Enum2300Alarm.HvAlarmOFF, Module2300Alarm.Enum2300Alarm.LHAlarmON, Module2300Alarm.Enum2300Alarm.LHAlarmOFF
                    ' A FreqAlarmOFF from a Class2342 member leaves the level column empty. The
                    ' other listed types write their alarm level here.
                    If (TypeOf m.Parent Is Class2342) AndAlso (a.AlarmType = Module2300Alarm.Enum2300Alarm.FreqAlarmOFF) Then
                        rv += ","
                    Else
                        rv += "," + a.AlarmLevel.ToString
                    End If
                Case Else
                    rv += ","
            End Select

            Select Case a.AlarmType
                ' A second level column, filled only for the internal, evaluation, SumAlarms and
                ' FreqAlarmL types.
                Case Module2300Alarm.Enum2300Alarm.InternalAlarmHi, Module2300Alarm.Enum2300Alarm.InternalAlarmLo, Module2300Alarm.Enum2300Alarm.EvaluationAlarmHi, Module2300Alarm.Enum2300Alarm.EvaluationAlarmLo, Module2300Alarm.Enum2300Alarm.SumAlarms, Module2300Alarm.Enum2300Alarm.FreqAlarmL
                    rv += "," + a.AlarmLevel.ToString
                Case Else
                    rv += ","
            End Select

            If m.IsLogic Then
                rv += ","
            Else
                rv += "," + m.UnitWithoutExp
            End If

            ' Both branches add an empty column, so every non-recovery row has an empty column
            ' before the type number.
            If (a.AlarmType = Module2300Alarm.Enum2300Alarm.LogicLoAlarmOFF) Then
                rv += ","
            Else
                rv += ","
            End If

            rv += "," + CInt(a.AlarmType).ToString

            Dim members() As ClassMeasMember = Me.RecMember
            Dim i As Integer
            Dim maxi As Integer
            ' Lists the 1-based positions in RecMember that hold this exact member object. A
            ' member recorded in several groups therefore appears several times.
            If a.AlarmType <> Module2300Alarm.Enum2300Alarm.LogicLoAlarmOFF Then
                maxi = members.GetUpperBound(0)
                For i = 0 To maxi
                    If ReferenceEquals(a.AlarmMember, members(i)) Then
                        rv += "," + (i + 1).ToString
                    End If
                Next
            Else
                ' For LogicLoAlarmOFF, every recorded member on the same dependent channel is
                ' listed instead.
                Dim ch As Integer = Class2321.GetDependentCHIndex(m)
                maxi = members.GetUpperBound(0)
                For i = 0 To maxi
                    If Class2321.GetDependentCHIndex(members(i)) = ch Then
                        rv += "," + (i + 1).ToString
                    End If
                Next
            End If
        End If

        Return rv
    End Function

    Public Overridable Sub CopyPCAlarmToIntAlarm()
        With Me
            ' Only enabled PC alarms are copied. A disabled PC alarm leaves that member's internal
            ' alarm as it was.
            For Each ms As ModuleMeasMember.ClassMeasMemberSetting In .MeasMemberSetting
                If ms.Alarm.Enabled = True Then
                    With ms.Alarm
                        ms.IntAlarm.Enabled = .Enabled
                        ms.IntAlarm.HiValue = .HiValue
                        ms.IntAlarm.LoValue = .LoValue
                        ms.IntAlarm.FilterWidth = .FilterWidth
                    End With
                End If
            Next
        End With

        If (Me.ModuleType = Module2300Type.Type2327) Or (Me.ModuleType = Module2300Type.Type2329) Then
            'ここではキャッシュカードパラメータは作成しないため
            '擬似的にバージョンを進行させる
            '検査用クラスより起動されるため現プログラムのバージョンである
            '状態遷移
            '2321 Ver:230 0:alarmID=1,equal=0(passing) 1:alarmID=1,equal=1(compare)
            '2329 Ver:230 0:alarmID=1 AND Equal=0 1:Equal=1(compare)(pasing removed)
            Me.Identity.Version = 230
            Me.Identity.DataEnabled = True
        End If
        ' The updated member settings are applied and saved together with the version set just
        ' above.
        Me.SetMeasMember(Me.MeasMemberSetting)
        Me.SaveFile()
    End Sub

    Public Function GetListOfModuleSettings() As List(Of H2300.I2300ClassData)
        Dim ret As New List(Of H2300.I2300ClassData)
        ' The record entry always comes first, followed by the subclass entries in their own
        ' order.
        ret.Add(H2300.To2300Record(Record))
        Dim l = _GetListOfModuleSettings()
        For i As Integer = 0 To l.Count - 1
            ret.Add(l(i))
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Fills two parallel lists, class IDs and instance IDs. The record class with instance 1 comes
    ''' first, as in GetListOfModuleSettings, and the subclass appends its entries after it.
    ''' </summary>
    Public Sub GetListOfModuleSettingsCommand(ByRef ClassIDList As List(Of Byte), ByRef InstIDList As List(Of Byte))
        ClassIDList = New List(Of Byte)
        InstIDList = New List(Of Byte)
        ClassIDList.Add(CByte(Class235x.EnumClass235x.classClass2300Record))
        InstIDList.Add(1)
        _GetListOfModuleSettingsCommand(ClassIDList, InstIDList)
    End Sub
    Protected MustOverride Function _GetListOfModuleSettings() As List(Of H2300.I2300ClassData)
    Protected MustOverride Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As List(Of Byte), ByVal InstIDList As List(Of Byte))

End Class  'Class_RecorderBase
