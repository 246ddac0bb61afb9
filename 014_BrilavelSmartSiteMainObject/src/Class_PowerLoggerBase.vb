' Defines the abstract base for data-logger measurement modules. It keeps a PC-side record setting
' and a module identity, and keeps them in step with the physical unit through the H2300 send and
' receive helpers. It also sends one-off binary commands, taken either inline or from a command
' list read lazily from a text file. Each command runs asynchronously with a single in-flight slot
' per module, released in the completion callback. It builds test data, record-member bitmasks and
' per-day alarm CSV files, and keeps an alarm collection setting in a per-module XML file.
' Subclasses supply class IDs, the instantaneous-only flag and extra module settings.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.Data
Imports H2300

''' <summary>
''' データロガー系測定モジュールの基底クラス
''' </summary>
Public MustInherit Class Class_PowerLoggerBase
    Inherits ClassMeasModule

    ''' <summary>
    ''' PC-side record setting; it is sent to the unit, compared with the unit's copy, and
    ''' overwritten from the unit by ToPCRecord.
    ''' </summary>
    Protected Record As New ClassRecord
    ''' <summary>
    ''' Identity read from the unit; its Version, normalized by subtracting 700 when at least 900,
    ''' gates the feature checks further down.
    ''' </summary>
    Protected Identity As New ClassModuleIdentity
    ''' <summary>
    ''' Set by SendBinaryCommand and cleared by SendCompleted before it is invoked.
    ''' </summary>
    Private CallBackDelegate_Completed As Delegate_ArgumentIsInteger    ''コールバック関数（通信完了通知）
    ''' <summary>
    ''' Non-Nothing while a binary command is in flight; SendBinaryCommand refuses new commands
    ''' until SendCompleted resets it.
    ''' </summary>
    Private CommRes_smcc As Object  ''通信リソース

    ''' <summary>
    ''' Subclasses supply the class identifiers and the flag that forces record mode 0 throughout
    ''' this class.
    ''' </summary>
    Public MustOverride ReadOnly Property MonitorClassID As Integer
    ''' <summary>
    ''' RecordMode -1 means the current Record.record_mode, as GetRecMember resolves it.
    ''' </summary>
    Public MustOverride ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer
    ''' <summary>
    ''' When True, record_mode is forced to 0 in ToPCRecord, RecvFrom2300_Record, SetRecordSetting
    ''' and GetRecMember.
    ''' </summary>
    Public MustOverride ReadOnly Property IsRecModeInstOnly As Boolean

#Region "初期化―破棄"
    ''' <summary>
    ''' The alarm collection setting is created last, because loading it reads RecordStartDate and
    ''' the settings file name.
    ''' </summary>
    Public Sub New(ByVal Manager As ClassModuleManager,
                   ByVal arg_ModuleType As Integer, ByVal arg_ModuleID As Integer,
                   ByVal arg_ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        MyBase.New(Manager, arg_ModuleType, arg_ModuleID, arg_ComModule, fNewCreate)
        ' The mask literal is an Integer that sign-extends to Long, so this keeps the timestamp
        ' bits from bit 24 up and clears the low 24 bits.
        Me.Identity.InternalID = Now.ToBinary And &HFF000000
        ' Packs ComID, ModuleID and ModuleType one byte each into the low 24 bits; ComID 1,
        ' ModuleID 2, type 3 gives &H010203. Values of 256 or more spill into the next field.
        Me.Identity.InternalID += (arg_ComModule.ComID << 16) + (arg_ModuleID << 8) + arg_ModuleType
        ' A new module starts with a default setting; an existing one reloads its XML file.
        Me.InitAlarmCollect(fNewCreate)
    End Sub
    ''' <summary>
    ''' Drops the record and identity references when the module is disposed.
    ''' </summary>
    Protected Overrides Sub DisposeFunc()
        Record = Nothing
        Identity = Nothing
    End Sub

    ''' <summary>
    ''' Removing the module also removes its alarm collection file, except inside the map editor.
    ''' </summary>
    Protected Overrides Sub RemoveFunc()
        If SystemManager.InMapEditor = False Then
            Try
                ' A failed delete is only logged, so removal still completes.
                System.IO.File.Delete(Me.GetAlarmSettingFileName)
            Catch ex As Exception
                ClassLog.OutLog(GetAlarmSettingFileName() & ": " & ex.Message, 900)
            End Try
        End If
    End Sub

#End Region
#Region "顕在Version"
    Public NotOverridable Overrides ReadOnly Property InternalID As Long
        Get
            Return Me.Identity.InternalID
        End Get
    End Property
    ''' <summary>
    ''' Lets a caller restore a stored ID instead of the timestamp-derived one from the constructor.
    ''' </summary>
    Public NotOverridable Overrides Sub SetInternalID(ByVal id As Long)
        Me.Identity.InternalID = id
    End Sub
    ''' <summary>
    ''' モジュールのバージョン
    ''' </summary>
    ''' <value>実機のバージョンが取れていない場合ゼロが返る</value>
    Public NotOverridable Overrides ReadOnly Property Version() As Integer
        Get
            If Me.Identity.DataEnabled Then
                Return Me.Identity.Version
            End If
            Return 0
        End Get
    End Property
    ''' 2300Sではモジュール設定を必ず送る
    Public NotOverridable Overrides ReadOnly Property IsNeedSendSetting As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>再生用枝番号</summary>
    ''' <remarks>起動時に実機から読み込む、再生時参照される</remarks>
    Public ReadOnly Property ModelBranchNo As Integer
        Get
            Return Me.Identity.ModelBranchNo
        End Get
    End Property
#End Region

#Region "PC->実機"
    ''' <summary>
    ''' Marks the identity as valid so Version stops returning 0, then persists the module.
    ''' </summary>
    Public Sub WriteVersion(ByVal Ver As Integer)
        Me.Identity.Version = Ver
        Me.Identity.DataEnabled = True
        Me.SaveFile()
    End Sub
    ''' <summary>
    ''' Reads the identity straight into Identity, then sends the PC record; any status other than 1
    ''' is returned at once.
    ''' </summary>
    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        Dim Ret As Integer
        ' A failed identity read stops the send, so no record goes to a unit that did not answer.
        Ret = RecvFrom2300_ModuleIdentity(Me, CommRes, Identity)            ''Identitiyを要求して確認
        If Ret <> 1 Then Return Ret
        Ret = SendTo2300_Record(CommRes, Record)
        Return Ret
    End Function
    ''' <summary>
    ''' Compares the unit's record with the PC record and reports the result through fResultSame. A
    ''' difference is resolved by sending the PC record when fToPC is True, or by copying the unit's
    ''' record into the PC otherwise. Returns the last status, 1 on success.
    ''' </summary>
    Public Overrides Function SettingCheck(CommRes As Object, fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
        Dim Ret As Integer
        Dim Sendflg As Boolean = False

        ' Cleared first so every early failure return reports "not the same".
        fResultSame = False
        ''identityを要求して確認
        Dim rIdentity As New ClassModuleIdentity
        ' Read into a fresh object so Identity is only replaced when it differs.
        Ret = RecvFrom2300_ModuleIdentity(Me, CommRes, rIdentity)
        If Ret <> 1 Then Return Ret
        ' Adopts the unit's identity when none is loaded yet or the versions differ, and persists
        ' it.
        If Identity.DataEnabled = False OrElse Identity.Version <> rIdentity.Version Then
            Identity.CopyFrom2300(rIdentity)
            Me.SaveFile()
        End If
        ''モジュール設定を要求して確認
        Dim r2300Record As New Class2300Record
        ' In SIMULATION this returns the PC record itself, so the comparison below always matches.
        Ret = RecvFrom2300_Record(CommRes, r2300Record)
        If Ret <> 1 Then Return Ret
        Dim ChkVersion As Integer = Identity.Version
        ' Versions of 900 and above map down by 700, so 934 is checked as 234.
        If (ChkVersion >= 900) Then
            ChkVersion = ChkVersion - 700
        End If
        ' A unit at normalized version 234 or later whose reserved1 is 0 gets the PC record sent
        ' again at the end, even when the records match.
        If (ChkVersion >= 234) AndAlso (r2300Record.reserved1 = 0) Then
            Sendflg = True
        End If

        ' Copies the times, rec_state and reserved1 from the PC record over the unit's, so only
        ' the remaining fields take part in the comparison.
        Dim pc2300Record As Class2300Record = To2300Record(Record)
        r2300Record.start_time = pc2300Record.start_time
        r2300Record.stop_time = pc2300Record.stop_time
        r2300Record.rec_state = pc2300Record.rec_state
        r2300Record.reserved1 = pc2300Record.reserved1
        ' Byte-level comparison through CompMemory of the two records after the overwrite above.
        If CompMemory(r2300Record, pc2300Record) Then
            fResultSame = True
        Else
            fResultSame = False
            ' When fToPC is True the PC record is sent to the unit and its status is returned
            ' directly, skipping the Sendflg resend below.
            If fToPC Then
                Return SendTo2300_Record(CommRes, Record)
            Else
                ' Otherwise the unit's record becomes the PC record; reserved1 and the times were
                ' just overwritten with PC values.
                Me.ToPCRecord(r2300Record, Me.Record)
            End If
        End If
        ' Ret is still 1 here, so without a resend the method returns success.
        If Sendflg Then
            Ret = SendTo2300_Record(CommRes, Record)
        End If
        Return Ret
    End Function


    ''実機の設定をPC内データに書き込む、設定画面用
    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        Dim Ret As Integer
        ' Identity is overwritten in place; unlike SettingCheck, nothing is saved to file here.
        Ret = RecvFrom2300_ModuleIdentity(Me, CommRes, Identity)            ''Identitiyを要求して確認
        If Ret <> 1 Then Return Ret
        Dim r2300Record As New Class2300Record
        Ret = RecvFrom2300_Record(CommRes, r2300Record)
        If Ret = 1 Then
            Me.ToPCRecord(r2300Record, Me.Record)
        End If
        Return Ret
    End Function
#End Region
#Region "データレコード"

    ''' 実機に設定を送る
    Protected Function SendTo2300_Record(ByVal CommRes As Object, ByVal SendRecord As ClassRecord) As Integer
        ' The protected overload lets callers send a record other than Record.
        Return H2300.SendTo2300_Record(Me, CommRes, SendRecord)
    End Function
    ''' 実機に設定を送る（Module2300MeasModuleで実体化）
    Public Function SendTo2300_Record(ByVal CommRes As Object) As Integer
        ' Public overload that always sends the current PC record.
        Return H2300.SendTo2300_Record(Me, CommRes, Me.Record)
    End Function
    ''' 実機内容取得
    Protected Function RecvFrom2300_Record(ByVal CommRes As Object, ByRef r As Class2300Record) As Integer
        ' Simulation skips communication and reports success with a converted copy of the PC
        ' record.
        If SIMULATION Then
            r = To2300Record(Me.Record)
            Return 1
        End If
        Dim temp As I2300ClassData = r
        ' Asks the parent communication module for every attribute of this ModuleID, using
        ' instance 1.
        Dim Ret As Integer = CType(Parent, I2300ComModule).GetAttributeAll(CommRes, temp, ModuleID, 1)
        If Ret = 1 Then
            ' On success the filled object is cast back; on failure r keeps what the caller passed
            ' in.
            r = CType(temp, Class2300Record)
            If IsRecModeInstOnly Then r.record_mode = 0
        End If
        Return Ret
    End Function

    ''' アラーム区間累積とSOAK,RAMP計測のSTART/STOP命令送信
    ''' <returns>送信を正常に開始できたら真。</returns>
    Public Overloads Function SendMeasClearCommand(ByVal CallBackDelegate As Delegate_ArgumentIsInteger) As Boolean
        ' Goes through SendBinaryCommand, so it returns False when a command is already pending or
        ' no callback is given.
        Return Me.SendBinaryCommand(CallBackDelegate, {&H5, &HAB, &H1})
    End Function

    ''' <summary>
    ''' Starts one asynchronous send to this module's slot on the parent Class235x. Returns False
    ''' without sending when a command is pending, the callback is Nothing, or the system refuses to
    ''' start async communication on the device. The callback receives the completion status.
    ''' </summary>
    Public Overloads Function SendBinaryCommand(ByVal CallBackDelegate As Delegate_ArgumentIsInteger, ByVal Command() As Byte) As Boolean
        Dim Device As Class235x
        Device = Me.Parent

        ' One command per module at a time; CommRes_smcc is cleared only in SendCompleted.
        If Me.CommRes_smcc IsNot Nothing Then Return False

        If CallBackDelegate Is Nothing Then Return False

        ' State is stored only after this succeeds, so a refusal leaves nothing to clean up.
        If SystemManager.StartAsyncComm(Device) = False Then Return False    ''再送抑止

        ' Saved before opening, because the completion handler reads it.
        Me.CallBackDelegate_Completed = CallBackDelegate
        ' SendCompleted is registered as the completion handler for this communication resource.
        Me.CommRes_smcc = Device.OpenComm(AddressOf SendCompleted)

        ' Command bytes are sent as given; SendRegisteredCommand passes one entry of the loaded
        ' list.
        Device.SendAny(Me.CommRes_smcc, Me.ModuleID, Command)

        Return True
    End Function

    ''' <summary>
    ''' OPCコマンドを実行したコールバック関数
    ''' </summary>
    ''' <param name="sender">OPC測定モジュール（Class2304）</param>
    ''' <param name="Args">メッセージ内容なし</param>
    ''' <param name="Status">1:成功,以外:失敗</param>
    Private Sub SendCompleted(ByVal sender As Object, ByVal Args As Object, ByVal Status As Integer)
        ' Closes and clears the resource before calling back, so the callback may start another
        ' command at once.
        Me.CloseComm(Me.CommRes_smcc)
        Me.CommRes_smcc = Nothing
        ' Taken into a local and cleared first, so a new command started from inside the callback
        ' keeps its own delegate.
        Dim CallBackDelegate As Delegate_ArgumentIsInteger = Me.CallBackDelegate_Completed
        Me.CallBackDelegate_Completed = Nothing
        SystemManager.CompletedAsyncComm(Me.Parent)
        CallBackDelegate.Invoke(Status)
    End Sub

    ''' <summary>
    ''' Shared by all instances and filled once by InitCommandList; it stays Nothing until then, and
    ''' an empty list means the file failed to load.
    ''' </summary>
    Private Shared CommandList As List(Of Class2300Command)
    ''' <summary>
    ''' 64 bytes hold 512 bits, which caps the member count in RecMemberEnabledInfo.
    ''' </summary>
    Private Const MAX_INFO_BYTE As Integer = 64

    ''' <summary>
    ''' Loads the command definition file once. The header's first tab field must match the format
    ''' name ignoring case; an optional second field must be "Ver2", which selects the new format.
    ''' Any malformed line ends parsing and the list is emptied.
    ''' </summary>
    Private Shared Sub InitCommandList()
        Dim ExeOK As Boolean

        ' Because a failed load leaves an empty, non-Nothing list, the file is not read again.
        If CommandList IsNot Nothing Then Exit Sub

        CommandList = New List(Of Class2300Command)
        ExeOK = False
        Dim fr As System.IO.StreamReader = Nothing
        Try
            Dim s As String
            Dim DefineStr() As String
            Dim fNewFormat As Boolean
            fNewFormat = False
            ' The file is read from the application folder and decoded as Shift_JIS.
            s = AppPathYen & "DefineFiles\Command\2300BinCommand.txt"
            fr = New System.IO.StreamReader(s, System.Text.Encoding.GetEncoding("shift_jis"))

            ' The header is split on tabs; a missing or wrong header leaves ExeOK False.
            DefineStr = Split(fr.ReadLine, vbTab)
            If String.Compare(DefineStr(0), "2300 Binary Command File", True) <> 0 Then Exit Try
            ' A header with more than two fields is treated as the old format.
            If DefineStr.Length = 2 Then
                If String.Compare(DefineStr(1), "Ver2", True) <> 0 Then Exit Try
                fNewFormat = True
            End If
            Dim Index As Integer = 0
            Dim DisplayIndex As Integer = 0
            Dim CommandName As String
            ' CommandIndex is the load order from 0; in the old format the display index equals
            ' it.
            While fr.EndOfStream = False
                s = fr.ReadLine
                ' Lines starting with an apostrophe are comments. Blank lines are skipped too.
                If s.Length = 0 OrElse s.Chars(0) = "'"c Then Continue While
                Dim BinCommandList As New List(Of Byte())
                DefineStr = Split(s, vbTab)
                Dim iStart As Integer
                ' Old format is exactly name<TAB>bytes, so each command has a single send.
                If fNewFormat = False Then
                    If DefineStr.Length <> 2 Then Exit Try
                    DisplayIndex = Index
                    CommandName = DefineStr(0)
                    iStart = 1
                Else
                    ' New format is displayIndex<TAB>name<TAB>bytes..., and each further field is
                    ' another send. "2<TAB>X<TAB>"1 2"<TAB>"3"" gives display index 2 and two
                    ' sends, {1,2} and {3}.
                    If DefineStr.Length < 3 Then Exit Try
                    If Integer.TryParse(DefineStr(0), DisplayIndex) = False Then Exit Try
                    CommandName = DefineStr(1)
                    iStart = 2
                End If
                ' Each field becomes one byte array, with surrounding quotes stripped and tokens
                ' split on single spaces.
                For i As Integer = iStart To DefineStr.GetUpperBound(0)
                    Dim DefBin() As String = Split(DefineStr(i).Trim(""""c), " ")
                    Dim b(DefBin.GetUpperBound(0)) As Byte
                    For j As Integer = 0 To DefBin.GetUpperBound(0)
                        ' A token that does not convert to a Byte throws; the catch logs it and
                        ' the list is cleared.
                        b(j) = CType(DefBin(j), Byte)
                    Next
                    BinCommandList.Add(b)
                Next
                ' Index counts only accepted command lines, so comment and blank lines do not use
                ' up indexes.
                CommandList.Add(New Class2300Command(CommandName, BinCommandList, Index, DisplayIndex))
                Index += 1
            End While
            ' Reached only when every line parsed; every Exit Try skips it.
            ExeOK = True
        Catch ex As Exception
            ClassLog.OutLog(ex.Message, 900)
        Finally
            If fr IsNot Nothing Then
                fr.Close()
                fr.Dispose()
            End If
        End Try
        ' A partial load is discarded, so callers see either every command or none.
        If ExeOK = False Then CommandList.Clear()
    End Sub

    ''' 2300コマンド一覧リスト取得（バインド用）
    ''' <returns>ソート済みのリスト</returns>
    Public Shared Function Get2300CommandListForDisplay() As List(Of Class2300Command)
        ' Returns a sorted copy, so CommandList keeps load order for the index lookups.
        InitCommandList()
        ' The list is new but shares the Class2300Command objects.
        Dim rList As New List(Of Class2300Command)(CommandList.ToArray)
        rList.Sort()
        Return rList
    End Function

    ''' コマンドインデックスから表示用インデックスを取得
    Public Shared Function Get2300CommandDisplayIndex(ByVal CommandIndex As Integer) As Integer
        ' This does not trigger a load; before InitCommandList has run it returns -1.
        If CommandList Is Nothing OrElse
            CommandIndex < 0 OrElse
            CommandList.Count <= CommandIndex Then
            Return -1
        End If
        Return CommandList(CommandIndex).DisplayIndex
    End Function

    ''' 表示用インデックスからコマンドインデックスを取得
    Public Shared Function Get2300CommandCommandIndex(ByVal DisplayIndex As Integer) As Integer
        ' Linear search; with duplicate display indexes the first in load order wins, and -1 means
        ' not found or not loaded.
        If CommandList Is Nothing Then Return -1
        For Each r In CommandList
            If r.DisplayIndex = DisplayIndex Then Return r.CommandIndex
        Next
        Return -1
    End Function

    ''' <summary>
    ''' CommandNo and SendNo are both 1-based: CommandNo 1, SendNo 2 sends Commands(1) of
    ''' CommandList(0). Out-of-range numbers return False without sending.
    ''' </summary>
    Public Overloads Function SendRegisteredCommand(ByVal CallBackDelegate As Delegate_ArgumentIsInteger, ByVal CommandNo As Integer, ByVal SendNo As Integer) As Boolean
        InitCommandList()
        If CommandNo < 1 OrElse CommandNo > CommandList.Count Then
            Return False
        End If
        ' An empty list fails the CommandNo check first, so this index is always valid here.
        If SendNo < 1 OrElse SendNo > CommandList(CommandNo - 1).Commands.Count Then
            Return False
        End If
        Return Me.SendBinaryCommand(CallBackDelegate, CommandList(CommandNo - 1).Commands(SendNo - 1))
    End Function

    ''' <param name="CommandNo">コマンド番号</param>
    ''' <returns>コマンド内で行う送信回数</returns>
    Public Shared Function GetRegisteredCommandSendCount(ByVal CommandNo As Integer) As Integer
        ' Returns 0 for an unknown number, so a loop over 1 to the count runs no sends.
        InitCommandList()
        If CommandNo < 1 OrElse CommandNo > CommandList.Count Then
            Return 0
        End If
        Return CommandList(CommandNo - 1).Commands.Count
    End Function

    ''' <summary>
    ''' Copies a unit record into a PC record and converts device times to Date.
    ''' </summary>
    Protected Sub ToPCRecord(ByVal Source As Class2300Record, ByVal Pc As ClassRecord)
        With Pc
            .StartDate = ToDate(Source.start_time)
            .StopDate = ToDate(Source.stop_time)
            .rec_state = Source.rec_state
            .rec_interval = Source.rec_interval
            If IsRecModeInstOnly Then
                .record_mode = 0
            Else
                .record_mode = Source.record_mode
            End If
            .MemoryFullStop = ToVbBool(Source.memory_full)
            ' Bit &H80 of bit_field maps to AlarmAtRecInterval; the other bits are not read here.
            .AlarmAtRecInterval = (Source.bit_field And &H80) <> 0
        End With
    End Sub

    ''' <summary>
    ''' Module types 3 and 5 need normalized version 236, type 13 needs 239; any other type gives
    ''' False. Raw 939 normalizes to 239.
    ''' </summary>
    Public ReadOnly Property IsEnabledIntegManualResetVersion As Boolean
        Get
            Dim Ver As Integer = Me.Version
            ' With no identity loaded Version is 0, so this returns False.
            If Ver >= 900 Then Ver -= 700
            If Me.ModuleType = 3 AndAlso Ver >= 236 Then Return True
            If Me.ModuleType = 5 AndAlso Ver >= 236 Then Return True
            If Me.ModuleType = 13 AndAlso Ver >= 239 Then Return True
            Return False
        End Get
    End Property
#End Region
#Region "Record"
    ''' <summary>
    ''' レコード時間間隔（秒）
    ''' </summary>
    Public Overrides ReadOnly Property RecIntervalSec() As Integer
        Get
            ' Converts the interval code through GetIntervalSec; MakeRecDummyData divides by this
            ' value.
            Return GetIntervalSec(Record.rec_interval)
        End Get
    End Property
    ''' <summary>
    ''' CTMODE
    ''' </summary>
    Public ReadOnly Property RecordMode() As Integer
        Get
            Return Record.record_mode
        End Get
    End Property
    ''' <summary>
    ''' A 2321 BIN or AMP module under a 2354 parent whose save-alarm check passes reports True
    ''' whatever Record.SaveAlarm says.
    ''' </summary>
    Public ReadOnly Property IsRecordSaveAlarm As Boolean
        Get
            ' Checks the parent type before the DirectCast to Class2354, so the cast only runs for
            ' that parent.
            If (ModuleType = ClassModuleManager.MODULE_TYPE_2321_BIN OrElse ModuleType = ClassModuleManager.MODULE_TYPE_2321_AMP) AndAlso
                Parent.ModuleType = ClassModuleManager.MODULE_TYPE_2354 AndAlso
                DirectCast(Parent, Class2354).Is2354AlarmDataSaveFor2321(False) = True Then
                Return True
            End If
            Return Record.SaveAlarm
        End Get
    End Property

    ''' <summary>
    ''' Size comes from the class ID and the member count for the same record mode.
    ''' </summary>
    Public ReadOnly Property [RecClassSize](Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            Return GetClassSize(Me.RecClassID(RecordMode), Me.RecMember(RecordMode).GetLength(0))
        End Get
    End Property
#End Region

#Region "設定部品"

    ''' <summary>
    ''' Applies a record setting from the settings screen. Interval and mode change only when Common
    ''' is set, while dates, memory-full stop and save-alarm always change.
    ''' </summary>
    Public NotOverridable Overrides Sub SetRecordSetting(ByVal s As ModuleRecord.ClassRecordSetting)
        Dim st As ModuleRecord.ClassRecordSetting.StructSetting = s.Setting
        With st
            ' When Common is False the existing interval and mode are kept.
            If .Common Then
                Record.rec_interval = .CommonInterval
                If IsRecModeInstOnly Then
                    Record.record_mode = 0
                Else
                    Record.record_mode = .CommonRecMode
                End If
            End If
            Record.StartDate = .RecStartDate
            Record.StopDate = .RecStopDate
            Record.MemoryFullStop = .MemoryFullStop
            ' SaveAlarm is stored only when the unit reaches alarm version 229, so with no
            ' identity loaded it is always False.
            Record.SaveAlarm = .SaveAlarm And IsAlarmNewVersion()

        End With
    End Sub
    ''' <summary>
    ''' Nothing is the default Date value, which clears both dates.
    ''' </summary>
    Public Sub InitRecordSetting_StartStopDate()
        Record.StartDate = Nothing
        Record.StopDate = Nothing
    End Sub

    ''' <summary>
    ''' Record mode 0 gives 1 group, mode 1 gives 3, mode 2 gives 4. Outside 0 to 2 the assert fires
    ''' and the array index then throws.
    ''' </summary>
    Protected Function GetRecModeGroupCount(ByVal mode As Integer) As Integer
        Dim Group() As Integer = {1, 3, 4}
        If mode < 0 Or mode > Group.GetUpperBound(0) Then
            Trace.Assert(False)
        End If
        Return Group(mode)
    End Function

    ''' <summary>
    ''' Appends members and their attributes to the caller's lists without clearing them. Every
    ''' member is repeated once per group of the record mode.
    ''' </summary>
    Protected Overrides Sub GetRecMember( _
            ByVal MemberList As List(Of ClassMeasMember),
            ByVal AttrList As List(Of EnumRecAttribute),
            ByVal rMode As Integer,
            Optional ByVal fEnabledOnly As Boolean = True)
        ' Instantaneous-only modules always use mode 0; otherwise -1 resolves to the current
        ' record mode.
        If IsRecModeInstOnly Then
            rMode = 0
        ElseIf rMode = -1 Then
            rMode = Record.record_mode
        End If
        Dim gc As Integer = Me.GetRecModeGroupCount(rMode)
        Dim Attr As EnumRecAttribute
        ' Groups repeat the member list, so for mode 1 and two enabled non-logic members the lists
        ' get six entries, with attributes from group indexes 0,0,1,1,2,2.
        For ig As Integer = 0 To gc - 1
            For i As Integer = 0 To MeasMember.GetUpperBound(0)
                ' Uses non-short-circuit And, so MeasMember(i).Enabled is read even when
                ' fEnabledOnly is False.
                If fEnabledOnly And MeasMember(i).Enabled = False Then Continue For
                MemberList.Add(MeasMember(i))
                ' Logic members always use the Logic attribute, and module type 3 always uses
                ' Integ, whatever the mode.
                If MeasMember(i).IsLogic Then
                    Attr = EnumRecAttribute.Logic
                ElseIf Me.ModuleType = 3 Then
                    Attr = EnumRecAttribute.Integ
                ElseIf rMode = 0 Then
                    Attr = EnumRecAttribute.Inst
                Else
                    ' The group index itself is cast to the attribute enum, so group order fixes
                    ' the attribute values.
                    Attr = ig
                End If
                AttrList.Add(Attr)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Picks the values of enabled members from a measurement assembly of this module's record
    ''' class, or returns Nothing for any other class ID.
    ''' </summary>
    Public Overridable Function ChoiceRecMeasMember(ByVal MeasAssmbly As ClassMeasAssmbly) As Single()
        Dim RecData() As Single
        ' RecClassID(-1) is the class for the current record mode.
        If MeasAssmbly.ClassID <> Me.RecClassID(-1) Then
            Return Nothing
        End If
        ' Sized to the enabled record member count for the current mode; it must match the values
        ' that pass the filter below.
        ReDim RecData(RecMemberCount(-1) - 1)
        Dim j As Integer = 0
        For i As Integer = 0 To MeasAssmbly.Meas.GetUpperBound(0)
            ' The index wraps modulo the member count because Meas holds one block per group. With
            ' three members, the second disabled and six values, indexes 0, 2, 3 and 5 are kept.
            If Me.MeasMember(i Mod Me.MeasMember.GetLength(0)).Enabled = False Then
                Continue For
            End If
            RecData(j) = MeasAssmbly.Meas(i)
            j = j + 1
        Next
        Return RecData
    End Function
    ''' <summary>
    ''' One string per value; a value whose ToString throws gets the fixed zero text instead.
    ''' </summary>
    Public NotOverridable Overrides Function FormatRecMember(ByVal RecData() As Single) As String()
        Dim strData(RecData.GetUpperBound(0)) As String
        For i As Integer = 0 To strData.GetUpperBound(0)
            Try
                strData(i) = RecData(i).ToString
            Catch ex As Exception
                strData(i) = "0.0000E+00"
            End Try
        Next
        Return strData
    End Function

    ''' <summary>
    ''' Builds one day of synthetic records. Normal mode gives random sine waves per member, while
    ''' report mode gives deterministic values that encode the date, row and member.
    ''' </summary>
    Public Function MakeRecDummyData(ByVal MakeDate As Date, ByVal ForReport As Boolean) As List(Of ClassMeasAssmbly)
        Dim DataList As New List(Of ClassMeasAssmbly)
        Dim RecCount As Integer
        ' Records per day; a 60-second interval gives 86400 \ 60 = 1440. A zero interval throws.
        RecCount = 24 * 60 * 60 \ Me.RecIntervalSec
        Dim MemberCount As Integer = Me.RecMemberCount(-1)
        If ForReport = False Then
            Dim rrFreq(MemberCount - 1) As Integer
            Dim rrPhase(MemberCount - 1) As Single
            Dim MemberHead() As Single
            ReDim MemberHead(MemberCount - 1)
            Dim MaxFreq As Integer = 20
            ' Frequencies are capped at RecCount \ 12 when that is below 20, so 24 records per day
            ' cap them at 2.
            If (RecCount \ 12) < MaxFreq Then MaxFreq = RecCount \ 12
            For i As Integer = 0 To rrFreq.GetUpperBound(0)
                ' RndVal returns values from Lower up to just below Upper + 1, and CInt then
                ' rounds the frequency.
                rrFreq(i) = CInt(RndVal(1, MaxFreq))
                rrPhase(i) = RndVal(0, 2.0F * Math.PI)
                MemberHead(i) = RndVal(10, 30)
            Next
            For irec As Integer = 0 To RecCount - 1
                Dim Rec As New ClassMeasAssmbly
                ReDim Rec.Meas(MemberCount - 1)
                For it As Integer = 0 To Rec.Meas.GetUpperBound(0)
                    ' Member it completes rrFreq(it) sine periods over the day, shifted by its
                    ' phase and scaled by its amplitude.
                    Rec.Meas(it) = MemberHead(it) * CSng(Math.Sin(2 * Math.PI * rrFreq(it) * irec / RecCount + rrPhase(it)))
                Next
                DataList.Add(Rec)
            Next

        Else
            ' Row numbers in the value repeat every CycleCount records: 24 when there are 24
            ' records per day, otherwise 48.
            Dim CycleCount As Integer
            If RecCount = 24 Then CycleCount = 24 Else CycleCount = 24 * 2
            ' Day of year counted from 1, so the first of January gives 1.
            Dim Ydd As Integer = CInt((MakeDate - New Date(MakeDate.Year, 1, 1)).TotalDays) + 1
            For irec As Integer = 0 To RecCount - 1
                Dim Rec As New ClassMeasAssmbly
                ReDim Rec.Meas(MemberCount - 1)
                ' Year last digit 4, day 61 and row 5 give 400000 + 6100 + 5 = 406105; member 1
                ' then adds 50000, giving 456105.
                Dim MemberHead As Double = (MakeDate.Year Mod 10) * 100000 + (Ydd * 100) + (irec Mod CycleCount)
                For it As Integer = 0 To Rec.Meas.GetUpperBound(0)
                    Rec.Meas(it) = MemberHead + 50000 * it
                Next
                DataList.Add(Rec)
            Next
        End If

        Return DataList

    End Function
    ''' <summary>
    ''' Scales Rnd into [Lower, Upper + 1).
    ''' </summary>
    Private Function RndVal(Lower As Single, Upper As Single) As Single
        Return (Upper - Lower + 1) * CSng(Rnd()) + Lower
    End Function

    ''' <summary>
    ''' Builds a 64-byte mask with bit i set when member i of the full list is enabled. It relies on
    ''' the enabled list being the full list in the same order with disabled members removed, so a
    ''' single moving pointer finds each match.
    ''' </summary>
    Public ReadOnly Property RecMemberEnabledInfo(Optional ByVal RecordMode As Integer = -1) As Byte()
        Get
            ''' 現在の有効区分を得る
            Dim MemberEnableList As New List(Of ClassMeasMember)
            ''' 2354/2321の全部の有効区分を得る
            Dim AllMemberList As New List(Of ClassMeasMember)
            ''' ALLにしないと積算の状態が取得できないため
            Dim AttrList As New List(Of EnumRecAttribute)
            ' Both calls share AttrList; only the member lists are read afterwards.
            Me.GetRecMember(AllMemberList, AttrList, RecordMode, False)
            Me.GetRecMember(MemberEnableList, AttrList, RecordMode)
            ''' 記録有効区分の情報を作成する
            Dim Info As Byte() = New Byte(MAX_INFO_BYTE - 1) {}
            Dim ibyte As Integer
            Dim ienable As Integer = 0
            ' No enabled members gives an all-clear mask, and MemberEnableList(0) is never
            ' indexed.
            If MemberEnableList.Count = 0 Then Return Info
            ' At most 512 members fit in 64 bytes, and any beyond that are ignored.
            For i As Integer = 0 To If(AllMemberList.Count > 512, 511, AllMemberList.Count - 1)
                ' Full-list members that do not match the next enabled member are skipped without
                ' advancing the pointer.
                If Not AllMemberList(i).Equals(MemberEnableList(ienable)) Then Continue For
                ' Member 0 sets bit 0 of byte 0, and member 9 sets bit 1 of byte 1 (value &H02).
                ibyte = i \ 8
                Info(ibyte) = Info(ibyte) Or CByte(1 << (i Mod 8))
                ienable += 1
                If ienable > MemberEnableList.Count - 1 Then Exit For
            Next
            Return Info
        End Get
    End Property

    ''' <summary>
    ''' Normalized version 229 or later; raw 929 counts as 229, and Version 0 (not loaded) gives
    ''' False.
    ''' </summary>
    Public Function IsAlarmNewVersion() As Boolean
        Dim r As Integer = Me.Version
        ' The same 900/700 normalization is used by every version check in this class.
        If r >= 900 Then
            r -= 700
        End If
        Return r >= 229
    End Function

    ''' <summary>
    ''' Requires normalized version 238.
    ''' </summary>
    Public Function IsEnabledVersionReadAlarmInstID2() As Boolean
        Dim r As Integer = Me.Version
        If r >= 900 Then
            r -= 700
        End If
        Return r >= 238
    End Function

    ''' <summary>
    ''' Requires normalized version 244.
    ''' </summary>
    Public Function IsEnabledVersionAlarmAtRecInterval() As Boolean
        Dim r As Integer = Me.Version
        If r >= 900 Then
            r -= 700
        End If
        Return r >= 244
    End Function
    ''' <summary>
    ''' Module types 3 and 12 always return False; other types need normalized version 260.
    ''' </summary>
    Public ReadOnly Property IsEnabledVersionAlarmFilter16bit As Boolean
        Get
            If Me.ModuleType = 3 OrElse
                Me.ModuleType = 12 Then Return False
            Dim r As Integer = Me.Version
            If r >= 900 Then
                r -= 700
            End If
            Return r >= 260
        End Get
    End Property
#End Region

#Region "アラーム区間累積"
    ''' <summary>
    ''' Replaced whole by the setter and by InitAlarmCollect; the getter hands out clones only.
    ''' </summary>
    Private m_AlarmCollectSetting As Module2300MeasModule.ClassAlarmCollectSetting
    ''' <summary>
    ''' Guards the swap and serialization in AlarmCollectSetting.
    ''' </summary>
    Private ReadOnly m_AlarmCollectSettingLock As New Object

    ''' <summary>
    ''' A new module keeps the default setting. An existing one seeds CollectedAlarmTime from the
    ''' record start date, then replaces the whole object with the saved file when one exists.
    ''' </summary>
    Private Sub InitAlarmCollect(ByVal fNewCreate As Boolean)
        m_AlarmCollectSetting = New Module2300MeasModule.ClassAlarmCollectSetting
        If fNewCreate Then Return
        ' The seeded start time survives only when no file exists, because deserialization
        ' replaces the object.
        Dim sTime As Integer = H2300.To2300Time(Me.RecordStartDate)
        m_AlarmCollectSetting.CollectedAlarmTime = sTime
        Dim fn As String = GetAlarmSettingFileName()
        If System.IO.File.Exists(fn) Then
            Try
                ' The third argument to ObjectDeserialize is passed through as given.
                m_AlarmCollectSetting = CType(ObjectDeserialize(fn, m_AlarmCollectSetting.GetType, 3), Module2300MeasModule.ClassAlarmCollectSetting)
            Catch ex As Exception
                fn = String.Format(My.Resources.Res_Class2300MeasModule.Res_ExistError, FullName) & ex.Message
                ClassLog.OutLog(fn, 900)
                ''アラーム区間累積の前回データが正しくない場合
                ''通電_区間累積のリセットを行いメッセージを出す。
                AppMsgBox(fn, MsgBoxStyle.Exclamation)
                ' After a failed load the default is used, without the seeded start time, and the
                ' user has already been warned.
                m_AlarmCollectSetting = New Module2300MeasModule.ClassAlarmCollectSetting
            End Try
        End If
    End Sub

#End Region
#Region " アラームファイル"

    ''' <summary>
    ''' The getter returns a clone under the lock, so a caller's edits take effect only through the
    ''' setter, which also writes the XML file.
    ''' </summary>
    Public Property AlarmCollectSetting() As Module2300MeasModule.ClassAlarmCollectSetting
        Get
            SyncLock m_AlarmCollectSettingLock
                ' Cloned inside the lock so a concurrent set cannot be seen half-written.
                Return m_AlarmCollectSetting.Clone
            End SyncLock
        End Get
        Set(ByVal value As Module2300MeasModule.ClassAlarmCollectSetting)
            SyncLock m_AlarmCollectSettingLock
                ' Stored and written in one locked step, so the file matches the value just set.
                m_AlarmCollectSetting = value
                ObjectSerialize(Me.GetAlarmSettingFileName, m_AlarmCollectSetting, True)
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' Writes the current object to the same file as the setter does.
    ''' </summary>
    Public Sub SaveAlarmCollectSetting()
        ObjectSerialize(Me.GetAlarmSettingFileName, m_AlarmCollectSetting, True)
    End Sub
    ''' <summary>
    ''' Folder path, "A", the parent ID in three digits, "_" plus the parent ID again, and "_" plus
    ''' this ID; parent 5 and module 12 give "A005_005_012.xml".
    ''' </summary>
    Private Function GetAlarmSettingFileName() As String
        Return SystemManager.GetAlarmSettingsPath(True) _
               & "A" _
               & Me.Parent.ID.ToString("000") _
               & Me.Parent.ID.ToString("_000") _
               & Me.ID.ToString("_000") _
               & ".xml"
    End Function
    ''' <summary>
    ''' Appends alarms to one CSV per calendar day. The file goes under BaseHrpFolder when given,
    ''' otherwise under the module's record folder. Returns False only on a folder, open or write
    ''' error; skipped cases return True.
    ''' </summary>
    Public Function SaveAlarmData(ByVal Alarm As List(Of Class2300Alarm), Optional ByVal BaseHrpFolder As String = "") As Boolean
        ' An empty list, a module that is not recording with no base folder, or a module other
        ' than 2321 BIN that does not save alarms all return True without writing.
        If Alarm.Count = 0 Then Return True
        If BaseHrpFolder = "" AndAlso Not Me.IsRecording() Then
            Return True
        End If
        If ModuleType <> ClassModuleManager.MODULE_TYPE_2321_BIN AndAlso Not IsRecordSaveAlarm Then
            Return True
        End If
        Dim rm As ClassRecordManager = SystemManager.GetRecordManager()
        Dim sDir As String
        Dim sFile As String
        ' One file number is reused for every day's file.
        Dim fno As Integer = FreeFile()
        Dim LastDay As New Date
        For Each a As Class2300Alarm In Alarm
            Dim d As New Date(a.AlarmDate.Year, a.AlarmDate.Month, a.AlarmDate.Day)
            ' A new file opens whenever the day differs from the previous alarm's day; unsorted
            ' input just reopens files in append mode.
            If LastDay <> d Then
                ' LastDay starts as the default Date, so nothing is closed before the first open.
                If LastDay <> Nothing Then FileClose(fno)
                LastDay = d
                sDir = BaseHrpFolder
                If sDir = "" Then
                    sDir = rm.GetRecFolderEveryComModule(Parent, rm.RecordDataPath(True))
                End If
                ' Files go under a Y<yyyy>_<MM>\Alarm folder for the alarm's month.
                sDir += "Y" & d.Year.ToString("0000") & d.Month.ToString("_00") & "\Alarm"
                Try
                    System.IO.Directory.CreateDirectory(sDir)
                Catch ex As Exception
                    ModuleApp.SystemError(ex)
                    Return False
                End Try
                ' Day 7, ComID 1 and ModuleID 2 give "A07_01_02.csv".
                Dim sFileName As String = "A" & d.Day.ToString("00") & Me.ComID.ToString("_00") & Me.ModuleID.ToString("_00") & ".csv"
                sFile = sDir & "\" & sFileName
                ' Checked before opening, because opening in append mode creates the file.
                Dim fNewFile As Boolean = Not System.IO.File.Exists(sFile)
                Try
                    ' Opened for append and shared for reading, with other writers locked out.
                    FileOpen(fno, sFile, OpenMode.Append, OpenAccess.Default, OpenShare.LockWrite)
                    If fNewFile Then
                        PrintLine(fno, "BRILAVEL 2300s Alarm File Format Version,1")
                    End If
                Catch ex As Exception
                    ModuleApp.SystemError(ex)
                    Return False
                End Try
            End If
            ' One CSV line per alarm; see MakeCSVData for the field order.
            Dim str As String = MakeCSVData(a)
            Try
                PrintLine(fno, str)
            Catch ex As Exception
                FileClose(fno)
                ModuleApp.SystemError(ex)
                Return False
            End Try
        Next
        FileClose(fno)
        Return True
    End Function

    ''' <summary>
    ''' Power-down alarms get time, 0, module comment, the recovery timestamp and the alarm type.
    ''' Other alarms get time, 1-based member index, module comment, member comment, wave file,
    ''' value, level, interval level, unit, range (always empty), type, then channel numbers.
    ''' </summary>
    Private Function MakeCSVData(ByVal a As Class2300Alarm) As String
        Dim d As String
        Dim m As ClassMeasMember = a.AlarmMember
        ' Only the power-down branch writes the recovery date and time.
        If a.AlarmType = Module2300Alarm.Enum2300Alarm.PowerDown Then ''ALARM Time DD-MM-YYYY HH:MM:SS,0,COMMENT,
            d = a.AlarmDate.ToString("HH:mm:ss") _
             & ",0,"
            d &= Me.ModuleComment _
                & My.Resources.Res_Class2300MeasModule.Res_CsvAlarmDataWithComma _
                & a.PowerRecoveryDate.ToString(getDateFormat(False, True, True, False, "-", False)) _
                & a.PowerRecoveryDate.ToString(" HH:mm:ss") _
                      & "," _
                      & CInt(a.AlarmType).ToString
        Else
            ''Time 時刻 No 測定項目実00 COMMENT
            d = a.AlarmDate.ToString("HH:mm:ss") _
                      & "," _
                      & (m.MeasMemberIndex + 1).ToString
            ' The comment comes from the member's parent module, which may not be this module.
            d &= "," & m.Parent.ModuleComment

            d &= "," & m.Comment

            ''波形ファイルファイル名生成
            d &= "," & a.WaveFile

            ''警報条件　500を表示しない理由はVersion1.10のCSVデータ仕様
            ''警報値 付電力遮断・手動復帰型を表示しない
            Select Case a.AlarmType
                ' These three types leave the value field empty.
                Case Module2300Alarm.Enum2300Alarm.P_Phase_Rotaionr_UNMATCH,
                    Module2300Alarm.Enum2300Alarm.PC_WaveDownLoadFile_OverWrite,
                    Module2300Alarm.Enum2300Alarm.ManualCharMarkAdded
                    d &= ","
                Case Else
                    d &= "," & a.Value.ToString
            End Select
            ''警報レベル出力範囲
            Select Case a.AlarmType
                ' Only these threshold types write AlarmLevel here; all others get an empty field.
                Case Module2300Alarm.Enum2300Alarm.FUNC500_ALARM,
                     Module2300Alarm.Enum2300Alarm.DELTA_HI_ALARM,
                     Module2300Alarm.Enum2300Alarm.DELTA_LO_ALARM,
                     Module2300Alarm.Enum2300Alarm.FUNC503_ALARM,
                     Module2300Alarm.Enum2300Alarm.DUAL_H_ALARM,
                     Module2300Alarm.Enum2300Alarm.DUAL_L_ALARM,
                     Module2300Alarm.Enum2300Alarm.STATIC_ALARM,
                     Module2300Alarm.Enum2300Alarm.STATIC2_ALARM,
                     Module2300Alarm.Enum2300Alarm.STATIC3_ALARM,
                     Module2300Alarm.Enum2300Alarm.STATIC4_ALARM
                    ' A Class2342 member's delta-high alarm leaves the level field empty.
                    If TypeOf m.Parent Is Class2342 AndAlso
                        a.AlarmType = Module2300Alarm.Enum2300Alarm.DELTA_HI_ALARM Then
                        d &= ","
                    Else
                        d &= "," & a.AlarmLevel.ToString
                    End If
                Case Else
                    d &= ","
            End Select
            ''警報インターバルレベル
            Select Case a.AlarmType
                ' These types write AlarmLevel in the interval level field instead.
                Case Module2300Alarm.Enum2300Alarm.PF_ALARM,
                     Module2300Alarm.Enum2300Alarm.FREQ_ALARM,
                     Module2300Alarm.Enum2300Alarm.V_THD_ALARM,
                     Module2300Alarm.Enum2300Alarm.I_THD_ALARM,
                     Module2300Alarm.Enum2300Alarm.V_First_ALARM,
                     Module2300Alarm.Enum2300Alarm.I_First_ALARM
                    d &= "," & a.AlarmLevel.ToString
                Case Else
                    d &= ","
            End Select
            ''単位
            If m.IsLogic Then
                ' Logic members have no unit, so the field is empty.
                d &= ","
            Else
                d &= "," & m.UnitWithoutExp
            End If
            ''範囲　500を表示しない理由はVersion1.10のCSVデータ仕様
            ''範囲設定 手動復帰型積算を表示しない
            Select Case a.AlarmType
                ' Both cases add the same empty field, so the range column is always blank.
                Case Module2300Alarm.Enum2300Alarm.POWER_F_ALARM
                    d &= ","
                Case Else
                    d &= ","
            End Select

            ''警報種
            d &= "," & CInt(a.AlarmType).ToString

            ''警報チャンネル内ch
            Dim members() As ClassMeasMember = Me.RecMember(-1)
            ' Channel numbers are 1-based positions in the record members for the current mode; an
            ' unmatched member adds no field, and several matches add several.
            Dim chNo As Integer
            ' Other alarm types match the member by reference identity.
            If a.AlarmType <> Module2300Alarm.Enum2300Alarm.ManualCharMarkAdded Then
                For chNo = 0 To members.GetUpperBound(0)
                    If a.AlarmMember Is members(chNo) Then
                        d &= "," & (chNo + 1).ToString
                    End If
                Next
            Else
                ' Manual marks list every channel that shares the member's dependent channel
                ' index.
                Dim no As Integer = Class2321.GetDependentCHIndex(m)
                For chNo = 0 To members.GetUpperBound(0)
                    If Class2321.GetDependentCHIndex(members(chNo)) = no Then
                        d &= "," & (chNo + 1).ToString
                    End If
                Next
            End If
        End If
        Return d
    End Function

#End Region

#Region "Alarm"
    ''' <summary>
    ''' Copies each enabled PC alarm's limits and filter into its internal alarm, leaving disabled
    ''' entries untouched. It then applies the member settings and saves.
    ''' </summary>
    Public Overridable Sub CopyPCAlarmToIntAlarm()
        For Each ms As ModuleMeasMember.ClassMeasMemberSetting In Me.MeasMemberSetting
            ' A disabled PC alarm does not clear or disable its internal alarm.
            If ms.Alarm.Enabled = False Then Continue For
            With ms.Alarm
                ms.IntAlarm.Enabled = .Enabled
                ms.IntAlarm.HiValue = .HiValue
                ms.IntAlarm.LoValue = .LoValue
                ms.IntAlarm.FilterWidth = .FilterWidth
            End With
        Next
        ' For module types 5 and 13 the identity is set to version 230, which passes the 229 check
        ' in IsAlarmNewVersion.
        If Me.ModuleType = 5 Or
            Me.ModuleType = 13 Then
            Me.Identity.Version = 230  ''  実機設定優先
            Me.Identity.DataEnabled = True
        End If
        ' Applied before SaveFile, so the saved module includes the copied alarms.
        Me.SetMeasMember(Me.MeasMemberSetting)
        Me.SaveFile()
    End Sub

#End Region

#Region "[2300]一覧通知"

    ''' <summary>
    ''' The converted record always comes first, followed by the subclass settings in their order.
    ''' </summary>
    Public Function GetListOfModuleSettings() As List(Of I2300ClassData)
        Dim result As New List(Of I2300ClassData)
        result.Add(H2300.To2300Record(Me.Record))
        ' Subclass entries are appended after the record one by one.
        Dim ResultList As List(Of I2300ClassData) = Me._GetListOfModuleSettings
        For i As Integer = 0 To ResultList.Count - 1
            result.Add(ResultList(i))
        Next
        Return result
    End Function

    Protected MustOverride Function _GetListOfModuleSettings() As List(Of I2300ClassData)

    ''' <summary>
    ''' Both lists are replaced by new ones, so any lists the caller passed in are discarded.
    ''' </summary>
    Public Sub GetListOfModuleSettingsCommand(ByRef ClassIDList As List(Of Byte), ByRef InstIDList As List(Of Byte))
        ClassIDList = New List(Of Byte)
        InstIDList = New List(Of Byte)
        ' The fixed entry pair is first; subclass entries follow in
        ' _GetListOfModuleSettingsCommand order.
        ClassIDList.Add(102)
        InstIDList.Add(1)
        Me._GetListOfModuleSettingsCommand(ClassIDList, InstIDList)
    End Sub

    Protected MustOverride Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As List(Of Byte), ByVal InstIDList As List(Of Byte))

#End Region

    ''' <summary>
    ''' One loaded command: its display name, the byte arrays sent one by one, its load position and
    ''' its display position.
    ''' </summary>
    Public Class Class2300Command
        Implements IComparable(Of Class2300Command)
        ''データグリッドの設定用データ

        Public Shared Function DisplayMember() As String
            ' These return property names for a data-bound list: DisplayName is shown and
            ' DisplayIndex is the value.
            Return "DisplayName"
        End Function
        Public Shared Function ValueMember() As String
            Return "DisplayIndex"
        End Function

        Private _DisplayName As String
        Private _Commands As List(Of Byte())
        Private _CommandIndex As Integer
        Private _DispIndex As Integer

        Public ReadOnly Property DisplayName As String
            Get
                Return _DisplayName
            End Get
        End Property

        Public ReadOnly Property Commands As List(Of Byte())
            Get
                Return _Commands
            End Get
        End Property

        Public ReadOnly Property DisplayIndex As Integer
            Get
                Return _DispIndex
            End Get
        End Property
        Public ReadOnly Property CommandIndex As Integer
            Get
                Return _CommandIndex
            End Get
        End Property

        Public Sub New(ByVal DisplayName As String, ByVal CommandList As List(Of Byte()),
                       ByVal CommandIndex As Integer, ByVal DispIndex As Integer)
            Me._DisplayName = DisplayName
            Me._Commands = CommandList
            Me._CommandIndex = CommandIndex
            Me._DispIndex = DispIndex
        End Sub

        ''' <summary>
        ''' Sorts ascending by display index, as used by Get2300CommandListForDisplay.
        ''' </summary>
        Public Function CompareTo(ByVal other As Class_PowerLoggerBase.Class2300Command) As Integer Implements System.IComparable(Of Class_PowerLoggerBase.Class2300Command).CompareTo
            Return Me._DispIndex - other._DispIndex
        End Function

    End Class

End Class
