' Keeps a PC-side copy of a measuring unit's record setting (Record) and identity (Identity), and
' keeps them in step with the real unit through a communication resource passed in by the caller.
' Every exchange with the unit reads the identity first and then reads, compares or sends the
' record. Each step stops as soon as a call returns a code other than 1. Binary commands go out
' one at a time through the parent Class235x, and SendCompleted ends each one by calling the
' caller's callback. The commands themselves come from a shared list that is loaded once from a
' tab-separated text file. Version-gated feature checks, record member lists and bitmaps, dummy
' data, the alarm collection setting file and daily alarm CSV files are all derived from the same
' Record, Identity and MeasMember state.
Imports System.IO
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge

''' <summary>
''' 2300，2304，2310，2321共通基底クラス
''' 2300モジュールで必要なもののみ実装
''' </summary>
''' <remarks></remarks>
Public MustInherit Class Class_PowerAnalyzerBase
    Inherits ClassMeasModule

    ''' <summary>
    ''' PC-side record setting. SendTo2300_Record sends it, and ToPCRecord and SetRecordSetting
    ''' overwrite it. SettingCheck compares it with the unit's record after converting it through
    ''' H2300.To2300Record.
    ''' </summary>
    Protected Record As New H2300.ClassRecord

    ''' <summary>
    ''' Unit identity with InternalID, Version, DataEnabled and ModelBranchNo. FuncSendSetting and
    ''' GetSettingFromRealModule fill it from the unit; SettingCheck overwrites it only when it
    ''' differs.
    ''' </summary>
    Protected Identity As New H2300.ClassModuleIdentity

    ''' <summary>
    ''' Size of the bitmap built by RecMemberEnabledInfo. 64 bytes hold 512 bits, which is why that
    ''' loop stops at entry 511.
    ''' </summary>
    Private Const MAX_INFO_BYTE As Integer = 64

    Public MustOverride ReadOnly Property MonitorClassID() As Integer

    ''' <summary>
    ''' RecordMode -1 means the current record mode. ChoiceRecMeasMember calls this without an
    ''' argument.
    ''' </summary>
    Public MustOverride ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer

    ''' <summary>
    ''' When True, record_mode is forced to 0 on every path that reads or sets it.
    ''' </summary>
    Public MustOverride ReadOnly Property IsRecModeInstOnly() As Boolean

    Public Sub New(ByVal Manager As ClassModuleManager, ByVal arg_ModuleType As Integer, ByVal arg_ModuleID As Integer, ByVal arg_ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        MyBase.New(Manager, arg_ModuleType, arg_ModuleID, arg_ComModule, fNewCreate)
        ' Keeps only bits 24 and up of the current time's binary form, because the mask clears the
        ' low 24 bits, so the ids can be added into those low bits.
        Identity.InternalID = Now.ToBinary() And &HFFFFFFFFFF000000L
        ' With ComID 2, ModuleID 3 and type 5, this adds &H020305. Each value lands in its own
        ' byte only while it is below 256.
        Identity.InternalID += (arg_ComModule.ComID << 16) + (arg_ModuleID << 8) + arg_ModuleType
        ' Runs after the base constructor, so Parent and ID can be used to build the alarm setting
        ' file name.
        InitAlarmCollect(fNewCreate)
    End Sub

    Protected Overrides Sub DisposeFunc()
        ' Drops both references. Members that read Record or Identity cannot be used after this.
        Record = Nothing
        Identity = Nothing
    End Sub

    Protected Overrides Sub RemoveFunc()
        ' The file is deleted only outside the map editor. A failure is logged with code 900 and
        ' is not passed on.
        If SystemManager.InMapEditor = False Then
            Try
                File.Delete(GetAlarmSettingFileName)
            Catch ex As Exception
                ClassLog.OutLog(GetAlarmSettingFileName() & ": " & ex.Message, 900)
            End Try
        End If
    End Sub

    Public NotOverridable Overrides ReadOnly Property InternalID() As Long
        Get
            Return Identity.InternalID
        End Get
    End Property

    Public NotOverridable Overrides Sub SetInternalID(ByVal id As Long)
        Identity.InternalID = id
    End Sub

    ''' <summary>
    ''' 現在のクラスの年月を取得します
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>fEnabled=Trueでのモジュールアイデンティティーを取得できない場合は、0を返します</remarks>
    Public NotOverridable Overrides ReadOnly Property Version() As Integer
        Get
            ' Returns 0 until an identity has been received or written. Every version-gated check
            ' below then normalizes 0 to 0 and returns False.
            If Identity.DataEnabled Then Return Identity.Version Else Return 0
        End Get
    End Property

    ''' <summary>
    ''' パソコン上で設定を更新して、モジュールに送信する必要があればTRUEを返します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public NotOverridable Overrides ReadOnly Property IsNeedSendSetting() As Boolean
        Get
            ' Always True, so the setting is always treated as needing a send.
            Return True
        End Get
    End Property
    ''' <summary>
    ''' モデル分岐No
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ModelBranchNo() As Integer
        Get
            Return Identity.ModelBranchNo
        End Get
    End Property

    ''' <summary>
    ''' Marks the identity valid and saves the module file, so Version stops returning 0.
    ''' </summary>
    Public Sub WriteVersion(ByVal Ver As Integer)
        Identity.Version = Ver
        Identity.DataEnabled = True
        Me.SaveFile()
    End Sub

    ''' <summary>
    ''' 実モジュールに設定を転送します
    ''' </summary>
    ''' <param name="CommRes"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        Dim Code As Integer
        ' Reads the unit's identity straight into Me.Identity, replacing the local one. The record
        ' is sent only if that read returned 1.
        Code = H2300.RecvFrom2300_ModuleIdentity(CType(Me, SysDefine.IModule), CommRes, Me.Identity)
        If Code <> 1 Then Return Code
        Code = Me.SendTo2300_Record(CommRes, Me.Record)
        Return Code
    End Function

    ''' <summary>
    ''' 実モジュールの設定とパソコンの設定が同じか調べます
    ''' </summary>
    ''' <param name="CommRes"></param>
    ''' <param name="fToPC">TRUEの場合、実モジュールにデータを書き込みます</param>
    ''' <param name="fResultSame">TRUEの場合、実モジュールとパソコンの値は同じでした</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
        Dim Code As Integer
        ' Set when the unit runs version 234 or later and its reserved1 field is 0. The local
        ' record is then written to the unit after the comparison.
        Dim fAlarmSave_vr234 As Boolean = False

        'バージョンチェック
        Dim RecvId As New H2300.ClassModuleIdentity
        ' The identity goes into a separate object, so the local identity changes only when the
        ' check below finds a difference.
        Code = H2300.RecvFrom2300_ModuleIdentity(CType(Me, SysDefine.IModule), CommRes, RecvId)
        If Code <> 1 Then Return Code

        ' No valid local identity, or a different version, means the unit's identity is adopted
        ' and saved. The record comparison goes on either way.
        If Me.Identity.DataEnabled = False OrElse Me.Identity.Version <> RecvId.Version Then
            'バージョン異常の場合は、データをPC側に記録する
            Me.Identity.CopyFrom2300(RecvId)
            Me.SaveFile()
        End If


        Dim StreamRec As New H2300.Class2300Record
        Code = Me.RecvFrom2300_Record(CommRes, StreamRec)
        If Code <> 1 Then Return Code

        ' Folds values of 900 and up down by 700, so that 934 compares as 234. Both ranges then
        ' share the same thresholds.
        Dim ver As Integer = Me.Identity.Version
        If ver >= 900 Then
            ver = ver - 700
        End If

        If ver >= 234 AndAlso StreamRec.reserved1 = 0 Then
            fAlarmSave_vr234 = True
        End If

        '記録スタート・ストップの時刻、記録状態は常に記録中で比較なし
        Dim RecRecord As H2300.Class2300Record = H2300.To2300Record(Me.Record)
        ' These four fields are copied from the local record into the received one, so CompMemory
        ' ignores them and compares only the remaining fields.
        StreamRec.start_time = RecRecord.start_time
        StreamRec.stop_time = RecRecord.stop_time
        StreamRec.rec_state = RecRecord.rec_state
        StreamRec.reserved1 = RecRecord.reserved1
        If H2300.CompMemory(StreamRec, RecRecord) = True Then
            fResultSame = True
        Else
            fResultSame = False
            ' fToPC True writes the local record to the unit and returns at once, skipping the
            ' reserved1 write below because the send already happened.
            If fToPC = True Then
                Code = Me.SendTo2300_Record(CommRes, Me.Record)
                Return Code
            Else
                ' Otherwise the unit's values replace the local record in memory. This method does
                ' not save them to a file.
                Me.ToPCRecord(StreamRec, Me.Record)
            End If
        End If

        If fAlarmSave_vr234 = True Then
            '2300側にビット0:1のアラームをセーブしない(1)がない場合は実機に書き込む
            Code = Me.SendTo2300_Record(CommRes, Me.Record)
            Return Code
        End If

        ' Code is 1 here, because every failure returned earlier.
        Return Code
    End Function

    ''' <summary>
    ''' Unlike SettingCheck, this always overwrites Identity. Record changes only when the record
    ''' read also returns 1.
    ''' </summary>
    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        Dim Code As Integer
        Code = H2300.RecvFrom2300_ModuleIdentity(CType(Me, SysDefine.IModule), CommRes, Me.Identity)
        If Code <> 1 Then Return Code

        Dim StreamRec As New H2300.Class2300Record
        Code = Me.RecvFrom2300_Record(CommRes, StreamRec)
        If Code = 1 Then Me.ToPCRecord(StreamRec, Me.Record)
        Return Code
    End Function

    ''' <summary>
    ''' Sends the given record object. The public overload below always sends Me.Record.
    ''' </summary>
    Protected Function SendTo2300_Record(ByVal CommRes As Object, ByVal SendRecord As H2300.ClassRecord) As Integer
        Return H2300.SendTo2300_Record(Me, CommRes, SendRecord)
    End Function
    Public Function SendTo2300_Record(ByVal CommRes As Object) As Integer
        Return H2300.SendTo2300_Record(Me, CommRes, Me.Record)
    End Function

    Protected Function RecvFrom2300_Record(ByVal CommRes As Object, ByRef r As H2300.Class2300Record) As Integer

        ' In simulation the local record comes back unchanged, so SettingCheck always finds the
        ' two records equal.
        If ModuleSystem.SIMULATION Then
            r = H2300.To2300Record(Me.Record)
            Return 1
        End If

        Dim Data As H2300.I2300ClassData = r
        ' Reads every attribute of this module's instance 1 through the parent. The parent must
        ' implement I2300ComModule, or the cast throws.
        Dim Code As Integer = CType(Me.Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, Data, Me.ModuleID, 1)
        If Code = 1 Then
            ' Data started as r and is assigned back, so an object that was filled or replaced
            ' reaches the caller.
            r = Data
            '瞬時のみはレコードモードは０に変更する。車室の変動なしは０で考える
            If IsRecModeInstOnly Then
                ' Matches the forcing done in ToPCRecord and SetRecordSetting, so record_mode
                ' never causes a mismatch for instant-only modules.
                r.record_mode = 0
            End If
        End If
        Return Code
    End Function

    Public Function SendMeasClearCommand(ByVal CallBackDelegate As ModuleSystem.Delegate_ArgumentIsInteger) As Boolean
        ' Sends this fixed three-byte command through the same single-command path as the
        ' registered commands.
        Return SendBinaryCommand(CallBackDelegate, New Byte() {5, &HAB, 1})
    End Function

    Public Function SendBinaryCommand(ByVal CallBackDelegate As ModuleSystem.Delegate_ArgumentIsInteger, ByVal Command As Byte()) As Boolean
        ' The parent must be a Class235x. Any other parent throws here.
        Dim Parent As Class235x = CType(Me.Parent, Class235x)
        ' Only one command may be in flight per module. A resource that is still open means
        ' SendCompleted has not run yet.
        If Me.CommRes_smcc IsNot Nothing Then Return False
        If CallBackDelegate Is Nothing Then Return False
        ' The system manager can refuse a new async exchange for this parent. The method then
        ' returns False and changes no state.
        If SystemManager.StartAsyncComm(Parent) = False Then Return False
        Me.CallBackDelegate_Completed = CallBackDelegate
        ' SendCompleted is registered as the completion handler. It closes this resource and calls
        ' the stored callback with the status.
        Me.CommRes_smcc = Parent.OpenComm(AddressOf SendCompleted)

        Parent.SendAny(CommRes_smcc, Me.ModuleID, Command)

        ' True means the send was started, not that it finished. The result arrives as the Status
        ' passed to the callback.
        Return True
    End Function

    ''' <summary>
    ''' Set by SendBinaryCommand and cleared by SendCompleted before it is invoked.
    ''' </summary>
    Private CallBackDelegate_Completed As ModuleSystem.Delegate_ArgumentIsInteger
    Private CommRes_smcc As Object
    ''' <summary>
    ''' First the resource and callback fields are cleared, then the async exchange is released, and
    ''' the callback runs last. This order lets the callback start a new command at once.
    ''' </summary>
    Private Sub SendCompleted(ByVal sender As Object, ByVal Args As Object, ByVal Status As Integer)
        Me.CloseComm(Me.CommRes_smcc)
        Me.CommRes_smcc = Nothing

        Dim CallBackDelegate_Completed As ModuleSystem.Delegate_ArgumentIsInteger = Me.CallBackDelegate_Completed
        Me.CallBackDelegate_Completed = Nothing

        SystemManager.CompletedAsyncComm(CType(Me.Parent, Class235x))

        CallBackDelegate_Completed.Invoke(Status)
    End Sub

    ''' <summary>
    ''' Shared by all instances. It is Nothing until InitCommandList first runs and stays empty
    ''' after a failed load. An empty list is not Nothing, so the load is never retried.
    ''' </summary>
    Private Shared CommandList As List(Of Class2300Command)

    Private Shared Sub InitCommandList()
        If CommandList IsNot Nothing Then Exit Sub

        CommandList = New List(Of Class2300Command)
        Dim fSuccess As Boolean = False

        Dim sr As StreamReader = Nothing
        Try
            Dim fLatestVer As Boolean = False
            ' The file is read as Shift_JIS. Its first line is a header whose first field must
            ' match this text, ignoring case.
            Dim FileName As String = AppPathYen & "DefineFiles\Command\2300BinCommand.txt"
            sr = New StreamReader(FileName, System.Text.Encoding.GetEncoding("shift_jis"))
            Dim buf As String() = Split(sr.ReadLine, vbTab)
            If String.Compare(buf(0), "2300 Binary Command File", True) <> 0 Then Exit Try
            ' A header with exactly two fields must name Ver2, which switches to the format with a
            ' display index column. A failed check leaves by Exit Try with fSuccess False.
            If buf.Length = 2 Then
                If String.Compare(buf(1), "Ver2", True) <> 0 Then Exit Try
                fLatestVer = True
            End If
            Dim Index As Integer = 0
            Dim DispIndex As Integer = 0
            Do Until sr.EndOfStream
                ' Old format uses name TAB bytes, with exactly two fields and the display index
                ' equal to the file order. Ver2 uses index TAB name TAB one or more byte fields.
                Dim line As String = sr.ReadLine()
                ' Lines starting with ' and empty lines are skipped.
                If line.Length = 0 OrElse line(0) = "'"c Then Continue Do

                '文字列を区切り文字で分ける。
                Dim CommandName As String
                Dim CmdList As New List(Of Byte())

                Dim retStrAry As String() = Split(line, vbTab)
                Dim start As Integer
                If fLatestVer = False Then
                    If retStrAry.Length <> 2 Then Exit Try
                    DispIndex = Index
                    CommandName = retStrAry(0)
                    start = 1
                Else
                    If retStrAry.Length < 3 Then Exit Try
                    ' In Ver2 the display index must parse as an integer, or the whole load fails.
                    If Integer.TryParse(retStrAry(0), DispIndex) = False Then Exit Try
                    CommandName = retStrAry(1)
                    start = 2
                End If

                For i As Integer = start To retStrAry.GetUpperBound(0)
                    ' Each field has its quotes trimmed and is split on single spaces. A Ver2 line
                    ' "2 TAB Name TAB "1 2" TAB "3"" gives two commands, {1,2} and {3}.
                    Dim CommByteStr As String() = Split(retStrAry(i).Trim(""""c), " "c)
                    Dim CommByte(CommByteStr.GetUpperBound(0)) As Byte
                    For ii As Integer = 0 To CommByteStr.GetUpperBound(0)
                        ' A token that is not a number from 0 to 255, including the empty token
                        ' from a doubled space, throws. The exception is logged and the list is
                        ' cleared.
                        CommByte(ii) = CByte(CommByteStr(ii))
                    Next
                    CmdList.Add(CommByte)
                Next
                ' Index counts accepted lines only, from 0, and becomes CommandIndex. That is the
                ' position used by Get2300CommandDisplayIndex and SendRegisteredCommand.
                CommandList.Add(New Class2300Command(CommandName, CmdList, Index, DispIndex))
                Index += 1
            Loop
            fSuccess = True
        Catch ex As Exception
            ClassLog.OutLog(ex.Message, 900)
        Finally
            If sr IsNot Nothing Then
                sr.Close()
                sr.Dispose()
            End If
        End Try

        ' Loading is all-or-nothing. One bad line discards every command read before it.
        If fSuccess = False Then CommandList.Clear()
    End Sub
    ''' <summary>
    ''' One named entry of the command file, holding one or more byte arrays that can each be sent
    ''' separately.
    ''' </summary>
    Public Class Class2300Command
        Implements IComparable(Of Class2300Command)
        Private _DisplayName As String
        Private _Commands As List(Of Byte())
        Private _CommandIndex As Integer
        Private _DispIndex As Integer

        ''' <summary>
        ''' These return property names for list binding: DisplayName is shown and DisplayIndex is
        ''' the value.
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

        Public Function CompareTo(ByVal other As Class2300Command) As Integer Implements IComparable(Of Class2300Command).CompareTo
            ' Sorts ascending by display index. Get2300CommandListForDisplay relies on this
            ' ordering.
            Return Me._DispIndex - other._DispIndex
        End Function
    End Class

    ''' <summary>
    ''' コマンドを送るたびに取得するのは煩雑なため保持して表示のたびに渡せるようにする
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Get2300CommandListForDisplay() As List(Of Class2300Command)
        InitCommandList()
        ' Sorts a copy, so the shared list stays in file order and positional lookups by
        ' CommandIndex stay valid.
        Dim ret As New List(Of Class2300Command)(CommandList.ToArray)
        ret.Sort()
        Return ret
    End Function

    Public Shared Function Get2300CommandDisplayIndex(ByVal CommandIndex As Integer) As Integer
        ' Does not load the list. It returns -1 when the list is not loaded or the position is out
        ' of range.
        If CommandList Is Nothing OrElse 0 > CommandIndex OrElse CommandIndex >= CommandList.Count Then Return -1
        Return CommandList(CommandIndex).DisplayIndex
    End Function

    Public Shared Function Get2300CommandCommandIndex(ByVal DisplayIndex As Integer) As Integer
        ' Does not load the list. Returns -1 when the list is not loaded or no command has that
        ' display index.
        If CommandList Is Nothing Then Return -1
        For Each CommandInf In CommandList
            If CommandInf.DisplayIndex = DisplayIndex Then Return CommandInf.CommandIndex
        Next

        Return -1
    End Function

    ''' <summary>
    ''' 登録されているコマンドを転送する
    ''' </summary>
    ''' <param name="CommandNo">コマンド設定番号（1～)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SendRegisteredCommand(ByVal CallBackDelegate As ModuleSystem.Delegate_ArgumentIsInteger, ByVal CommandNo As Integer, ByVal SendNo As Integer) As Boolean
        InitCommandList()
        ' CommandNo is 1-based over file order. CommandNo 2 selects the second accepted line, and
        ' SendNo 1 selects its first byte field. An empty list always gives False.
        If CommandNo < 1 OrElse CommandList.Count < CommandNo Then Return False
        If SendNo < 1 OrElse CommandList(CommandNo - 1).Commands.Count < SendNo Then Return False
        Return SendBinaryCommand(CallBackDelegate, CommandList(CommandNo - 1).Commands(SendNo - 1))
    End Function

    ''' <summary>
    ''' Send数を得る
    ''' </summary>
    ''' <param name="CommandNo">コマンド設定番号（1～)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetRegisteredCommandSendCount(ByVal CommandNo As Integer) As Integer
        InitCommandList()
        ' Returns 0 when the list is empty or the number is out of range, so a caller can loop
        ' from 1 to the count safely.
        If CommandNo < 1 OrElse CommandList.Count < CommandNo Then Return 0
        Return CommandList(CommandNo - 1).Commands.Count
    End Function


    ' 2300record　から　パソコン上のRecordへ変換
    Protected Sub ToPCRecord(ByVal Source As H2300.Class2300Record, ByVal Pc As H2300.ClassRecord)
        With Pc
            ' Start and stop times arrive in the unit's time form and are converted to Date by
            ' H2300.ToDate.
            .StartDate = H2300.ToDate(Source.start_time)
            .StopDate = H2300.ToDate(Source.stop_time)
            .rec_state = Source.rec_state
            .rec_interval = Source.rec_interval
            '瞬時のみはレコードモードは０に変更する。車室の変動なしは０で考える
            If IsRecModeInstOnly Then
                .record_mode = 0
            Else
                .record_mode = Source.record_mode
            End If
            .MemoryFullStop = H2300.ToVbBool(Source.memory_full)
            ' Bit 7 (value 128) of bit_field gives AlarmAtRecInterval.
            .AlarmAtRecInterval = (Source.bit_field And 128) <> 0
        End With
    End Sub

    ''' <summary>
    ''' 積算リセットをVersionによる設定を求められた時にYesを返す
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsEnabledIntegManualResetVersion() As Boolean
        Get

            ' Uses the same 900-and-up folding as the other version checks, so 938 becomes 238.
            Dim va As Integer = Me.Version
            If va >= 900 Then
                va = va - 700
            End If

            ' Types 3 and 5 need version 236 or later and type 13 needs 239 or later. Every other
            ' type returns False, as does a version of 0.
            If Me.ModuleType = 3 Then
                If va >= 236 Then
                    Return True
                Else
                    Return False
                End If
            End If
            If Me.ModuleType = 5 Then
                If va >= 236 Then
                    Return True
                Else
                    Return False
                End If
            End If
            If Me.ModuleType = 13 Then
                If va >= 239 Then
                    Return True
                Else
                    Return False
                End If
            End If
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property RecIntervalSec() As Integer
        Get
            ' rec_interval is a code, and H2300.GetIntervalSec turns it into seconds.
            ' MakeRecDummyData divides a day by this value.
            Return H2300.GetIntervalSec(Me.Record.rec_interval)
        End Get
    End Property

    ''' <summary>
    ''' レコードモード・0, 1, 3, 4
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RecordMode() As Integer
        Get
            Return Me.Record.record_mode
        End Get
    End Property
    ''' <summary>
    ''' アラームを記録するか
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsRecordSaveAlarm() As Boolean
        Get

            Dim Class2354 As Class2354 = TryCast(Me.Parent, Class2354)
            ' For module type 14 under a Class2354 parent, the parent's setting can turn saving on
            ' whatever SaveAlarm holds. Otherwise SaveAlarm decides.
            If Me.ModuleType = 14 AndAlso Class2354 IsNot Nothing AndAlso Class2354.Is2354AlarmDataSaveFor2321(False) Then
                Return True
            Else
                Return Me.Record.SaveAlarm
            End If
        End Get
    End Property

    ''' <summary>
    ''' レコードの各CH数：瞬時、最大、最小
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property RecClassSize(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            ' The size comes from the record class ID and the member count for the same mode,
            ' where -1 means the current mode.
            Return H2300.GetClassSize(Me.RecClassID(RecordMode), Me.RecMember(RecordMode).GetLength(0))
        End Get
    End Property
    Public NotOverridable Overrides Sub SetRecordSetting(ByVal s As ModuleRecord.ClassRecordSetting)
        Dim rs As ModuleRecord.ClassRecordSetting.StructSetting = s.Setting

        ' Interval and mode are applied only for a common setting. Dates, memory-full stop and
        ' alarm saving are applied every time.
        If rs.Common Then
            Me.Record.rec_interval = rs.CommonInterval
            '瞬時のみはレコードモードは０に変更する。車室の変動なしは０で考える
            If IsRecModeInstOnly Then
                Me.Record.record_mode = 0
            Else
                Me.Record.record_mode = rs.CommonRecMode
            End If
        End If
        Me.Record.StartDate = rs.RecStartDate
        Me.Record.StopDate = rs.RecStopDate
        Me.Record.MemoryFullStop = rs.MemoryFullStop
        ' Units below version 229 (after folding) always get False here, whatever the request.
        Me.Record.SaveAlarm = rs.SaveAlarm And Me.IsAlarmNewVersion
    End Sub

    Public Sub InitRecordSetting_StartStopDate()
        ' Clears both dates to DateTime.MinValue.
        Me.Record.StartDate = DateTime.MinValue
        Me.Record.StopDate = DateTime.MinValue
    End Sub

    '0:瞬時 1:瞬時 3:最大・最小 4:極値
    Protected Function GetRecModeGroupCount(ByVal mode As Integer) As Integer
        ' Indexed by mode: 0 gives 1 pass, 1 gives 3 and 2 gives 4. Any other value fails
        ' Trace.Assert, and the index after it throws IndexOutOfRangeException.
        Dim ModeCount As Integer() = New Integer() {1, 3, 4}
        If mode < 0 Or mode > ModeCount.GetUpperBound(0) Then
            Trace.Assert(False)
        End If
        Return ModeCount(mode)
    End Function

    ''' <summary>
    ''' レコード計測項目と計測データに付属する情報をセットする。計測項目の傾向表示では使わない
    ''' </summary>
    ''' <param name="MemberList">瞬時・最大最小・極値全ての計測項目を持つリスト</param>
    ''' <param name="AttrList">計測項目の属性を持つリスト：Inst, Max, Min</param>
    ''' <param name="rMode">レコードモード：0:瞬時のみ 3:最大最小 4:極値</param>
    ''' <remarks>3,4 なら Inst, Max/Min/, Max, Min/, Max, Min,…，4:Integ1, 5:Integ2の並びになる。</remarks>
    Protected Overrides Sub GetRecMember(ByVal MemberList As List(Of ClassMeasMember), _
                   ByVal AttrList As List(Of ClassMeasModule.EnumRecAttribute), _
                   ByVal rMode As Integer, _
                   Optional ByVal fEnabledOnly As Boolean = True)

        ' Instant-only modules always use mode 0. A mode of -1 means the current record mode.
        If Me.IsRecModeInstOnly Then
            rMode = 0
        ElseIf rMode = -1 Then
            rMode = Me.Record.record_mode
        End If

        Dim RecAttr As EnumRecAttribute
        ' Each pass appends every member again. Mode 1 with 4 enabled members gives 3 passes and
        ' 12 entries, with attributes following the pass number.
        For loop_mode As Integer = 0 To Me.GetRecModeGroupCount(rMode) - 1
            For i As Integer = 0 To Me.MeasMember.GetUpperBound(0)
                ' With fEnabledOnly False every channel is listed, which is how
                ' RecMemberEnabledInfo gets its full list.
                If fEnabledOnly And Me.MeasMember(i).Enabled = False Then Continue For
                MemberList.Add(Me.MeasMember(i))

                ' Logic members always get Logic, module type 3 always gets Integ, and mode 0 gets
                ' Inst. Otherwise the pass number is cast to the attribute.
                If Me.MeasMember(i).IsLogic Then
                    RecAttr = EnumRecAttribute.Logic
                ElseIf Me.ModuleType = 3 Then
                    RecAttr = EnumRecAttribute.Integ
                ElseIf rMode = 0 Then
                    RecAttr = EnumRecAttribute.Inst
                Else
                    RecAttr = CType(loop_mode, EnumRecAttribute)
                End If

                AttrList.Add(RecAttr)
            Next
        Next
    End Sub

    Public Overridable Function ChoiceRecMeasMember(ByVal MeasAssmbly As H2300.ClassMeasAssmbly) As Single()
        ' Data of any other class ID gives Nothing. The mode-specific class ID for the current
        ' mode is compared here.
        If MeasAssmbly.ClassID <> Me.RecClassID Then Return Nothing
        Dim ch(Me.RecMemberCount - 1) As Single
        Dim chIndex As Integer = 0
        For j As Integer = 0 To MeasAssmbly.Meas.GetUpperBound(0)
            ' j Mod member count maps each value back to its channel across the repeated groups.
            ' With 3 members, channel 1 disabled and 6 values, positions 0, 2, 3 and 5 are kept.
            If Me.MeasMember(j Mod Me.MeasMember.GetLength(0)).Enabled Then
                ch(chIndex) = MeasAssmbly.Meas(j)
                chIndex += 1
            End If
        Next
        Return ch
    End Function
    
    ''' <summary>
    ''' 計測データ値を文字列に変換する
    ''' </summary>
    ''' <param name="RecData"></param>
    ''' <returns></returns>
    ''' <remarks>シミュレーションで不正データを返すため例外時の対応を追加</remarks>
    Public NotOverridable Overrides Function FormatRecMember(ByVal RecData() As Single) As String()
        ' The output has one string per input value, and a failed conversion writes the fixed zero
        ' text instead.
        Dim A(RecData.GetUpperBound(0)) As String
        For i As Integer = 0 To A.GetUpperBound(0)
            Try
                A(i) = RecData(i).ToString
            Catch ex As Exception
                A(i) = "0.0000E+00"
            End Try
        Next
        Return A
    End Function


    ''' <summary>
    ''' ダミーデータの設定を作成します
    ''' </summary>
    ''' <param name="MakeDate"></param>
    ''' <param name="ForReport"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MakeRecDummyData(ByVal MakeDate As Date, ByVal ForReport As Boolean) As List(Of H2300.ClassMeasAssmbly)
        Dim rv As New List(Of H2300.ClassMeasAssmbly)

        ' One sample per record interval over a day. 3600 seconds gives 24 samples and 60 seconds
        ' gives 1440.
        Dim AssmblyCount As Integer = 24 * 60 * 60 \ Me.RecIntervalSec
        Dim MemberCount As Integer = Me.RecMemberCount
        If ForReport = False Then
            Dim cycle(MemberCount - 1) As Integer
            Dim phase(MemberCount - 1) As Single
            Dim AMP(MemberCount - 1) As Single

            Dim maxCycle As Integer = 20
            ' The cycle count is capped at one cycle per 12 samples and at most 20. With 24
            ' samples the cap is 2.
            If AssmblyCount \ 12 < maxCycle Then maxCycle = AssmblyCount \ 12
            For i As Integer = 0 To cycle.GetUpperBound(0)
                cycle(i) = CInt(Me.RndVal(1, maxCycle))
                phase(i) = Me.RndVal(0, 2 * Math.PI)
                AMP(i) = Me.RndVal(10, 30)
            Next

            For j As Integer = 0 To AssmblyCount - 1
                Dim ass As New H2300.ClassMeasAssmbly
                ReDim ass.Meas(MemberCount - 1)
                For i As Integer = 0 To ass.Meas.GetUpperBound(0)
                    ' Each member is its own sine wave: amplitude times sin(2π·cycle·j/N + phase),
                    ' where N is the sample count, so whole cycles fit in the day.
                    ass.Meas(i) = AMP(i) * CSng(Math.Sin((2 * Math.PI * cycle(i) * j) / AssmblyCount + phase(i)))
                Next
                rv.Add(ass)
            Next
        Else
            '1年間の日数に比例して値が1年単位で一周する
            Dim v As Integer
            ' The counter part of the value wraps every 24 samples for hourly data and every 48
            ' otherwise.
            If AssmblyCount = 24 Then
                v = 24
            Else
                v = 48
            End If
            ' Day of the year, where the first day of the year gives 1.
            Dim yearV As Integer = CInt((MakeDate - New Date(MakeDate.Year, 1, 1)).TotalDays) + 1
            For j As Integer = 0 To AssmblyCount - 1
                Dim ass As New H2300.ClassMeasAssmbly
                ReDim ass.Meas(MemberCount - 1)

                ' Mod binds before +. Day 60 in a year ending in 3 at j = 5 gives 300000 + 6000 +
                ' 5 = 306005. Member i then adds 50000·i.
                Dim base As Double = (MakeDate.Year Mod 10) * 100000 + yearV * 100 + j Mod v
                For i As Integer = 0 To ass.Meas.GetUpperBound(0)
                    ass.Meas(i) = CSng(base + 50000 * i)
                Next
                rv.Add(ass)
            Next
        End If

        Return rv
    End Function


    Private Function RndVal(ByVal Lower As Single, ByVal Upper As Single) As Single
        ' Rnd returns a value from 0 up to but not including 1, so the result runs from Lower up
        ' to but not including Upper + 1.
        Return (Upper - Lower + 1) * CSng(Rnd()) + Lower
    End Function

    ''' <summary>
    ''' 各計測項目が、 有効かどうか
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property RecMemberEnabledInfo(Optional ByVal RecordMode As Integer = -1) As Byte()
        Get
            Dim MemberList As New List(Of ClassMeasMember)
            Dim MemberList_AllCH As New List(Of ClassMeasMember)
            Dim AttrList As New List(Of EnumRecAttribute)

            ' Both calls use the same mode. The first, over all channels, fixes the bit positions;
            ' the second marks which ones are set.
            Me.GetRecMember(MemberList_AllCH, AttrList, RecordMode, False)
            Me.GetRecMember(MemberList, AttrList, RecordMode, True)

            '計測項目の状態をRecMeasClassフォーマット で書き込む
            Dim ret(Me.MAX_INFO_BYTE - 1) As Byte
            Dim ByteIndex As Integer
            Dim DataIndex As Integer = 0
            ' Builds a 64-byte bitmap (MAX_INFO_BYTE) over the all-channel list, capped at 512
            ' entries. Bit i is set when entry i is also in the enabled list. For example, entry
            ' 10 sets bit 2 of byte 1. The enabled list is an ordered subsequence of the
            ' all-channel list, so one DataIndex walking forward is enough. With no enabled
            ' member, all bits stay clear.
            If MemberList.Count = 0 Then Return ret
            For i As Integer = 0 To IIf(MemberList_AllCH.Count > 512, 511, MemberList_AllCH.Count - 1)
                If MemberList_AllCH(i).Equals(MemberList(DataIndex)) Then
                    ByteIndex = i \ 8
                    ret(ByteIndex) = CByte(CInt(ret(ByteIndex)) Or (1 << (i Mod 8)))
                    DataIndex += 1
                    If DataIndex > MemberList.Count - 1 Then Exit For
                End If
            Next

            Return ret
        End Get
    End Property



    ''' <summary>
    ''' 針付き版の2300 or 2304なら、trueを返します
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsAlarmNewVersion() As Boolean
        ' Version 929 folds to 229 and passes. A version of 0, meaning no identity, fails.
        Dim va As Integer = Me.Version
        If va >= 900 Then
            va = va - 700
        End If

        Return (va >= 229)
    End Function

    Public Function IsEnabledVersionReadAlarmInstID2() As Boolean
        ' Same folding as IsAlarmNewVersion, with a threshold of 238.
        Dim va As Integer = Me.Version
        If va >= 900 Then
            va = va - 700
        End If

        Return (va >= 238)
    End Function

    Public Function IsEnabledVersionAlarmAtRecInterval() As Boolean
        ' Same folding, with a threshold of 244.
        Dim va As Integer = Me.Version
        If va >= 900 Then
            va = va - 700
        End If

        Return (va >= 244)
    End Function

    Public ReadOnly Property IsEnabledVersionAlarmFilter16bit As Boolean
        Get
            ' Types 3 and 12 never support this. Other types need version 260 or later after
            ' folding.
            If Me.ModuleType = 3 Then Return False
            If Me.ModuleType = 3 OrElse Me.ModuleType = 12 Then Return False

            Dim va As Integer = Me.Version
            If va >= 900 Then
                va = va - 700
            End If
            Return (va >= 260)
        End Get
    End Property

#Region "自動設定モードによるアラームデータ収集機能の拡張に伴う変更"

    Private Sub InitAlarmCollect(ByVal fNewCreate As Boolean)
        ' A fresh setting is always created first, so m_AlarmCollectSetting is never Nothing after
        ' construction.
        m_AlarmCollectSetting = New ClassAlarmCollectSetting

        If fNewCreate = True Then Exit Sub

        ' An existing module starts from its record start date, in the unit's time form. A loaded
        ' file replaces this value.
        Dim tm As Integer = H2300.To2300Time(RecordStartDate)
        m_AlarmCollectSetting.CollectedAlarmTime = tm

        Dim fn As String = GetAlarmSettingFileName()

        If System.IO.File.Exists(fn) = False Then Exit Sub

        Try
            ' A settings file that exists replaces the whole object, seeded time included.
            Me.m_AlarmCollectSetting = CType(ModuleSystem.ObjectDeserialize(fn, m_AlarmCollectSetting.GetType, 3), ClassAlarmCollectSetting)
        Catch ex As Exception
            ' A failed load is logged, shown in a message box and replaced by an empty setting
            ' without the seeded time.
            fn = String.Format(My.Resources.Res_Class2300MeasModule.Res_ExistError, FullName) & ex.Message
            ClassLog.OutLog(fn, 900)
            AppMsgBox(fn, MsgBoxStyle.Exclamation)
            m_AlarmCollectSetting = New ClassAlarmCollectSetting
        End Try
    End Sub

    ''' <summary>
    ''' Read through AlarmCollectSetting under the lock below. The getter returns a clone, so
    ''' changes made by callers do not reach the stored object.
    ''' </summary>
    Dim m_AlarmCollectSetting As ClassAlarmCollectSetting
    Private ReadOnly m_AlarmCollectSettingLock As New Object

    ''' <summary>
    ''' アラーム収集情報へのアクセス
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AlarmCollectSetting() As ClassAlarmCollectSetting
        Get
            SyncLock m_AlarmCollectSettingLock
                Return m_AlarmCollectSetting.Clone
            End SyncLock
        End Get
        Set(ByVal value As ClassAlarmCollectSetting)
            SyncLock m_AlarmCollectSettingLock
                ' Replacing the setting and writing its file happen under one lock, so two writers
                ' cannot interleave.
                m_AlarmCollectSetting = value
                ModuleSystem.ObjectSerialize(GetAlarmSettingFileName(), m_AlarmCollectSetting, True)
            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' 記録に先行してアラーム収集設定を書き込む
    ''' </summary>
    ''' <remarks>まったく偶然に、CollectedAlarmTime は最初にアラームセーブを開始したときにセットされる。</remarks>
    Public Sub SaveAlarmCollectSetting()
        ' Writes the current in-memory setting to the same file that the property setter uses.
        ModuleSystem.ObjectSerialize(GetAlarmSettingFileName(), m_AlarmCollectSetting, True)
    End Sub
    
    ''' <summary>
    ''' アラーム収集設定のファイル名を取得する
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetAlarmSettingFileName() As String
        ' The parent ID appears twice, each time as three digits. Parent 7 with ID 2 gives
        ' A007_007_002.xml.
        Return SystemManager.GetAlarmSettingsPath(True) & "A" & Me.Parent.ID.ToString("000") & Me.Parent.ID.ToString("_000") & Me.ID.ToString("_000") & ".xml"
    End Function


    ''' <summary>
    ''' アラームデータの書き込み
    ''' </summary>
    ''' <param name="Alarm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SaveAlarmData(ByVal Alarm As List(Of Brilavel.SmartSite.Data.Class2300Alarm), Optional ByVal BaseHrpFolder As String = "") As Boolean

        ' An empty list, no base folder while not recording, or alarm saving off for types other
        ' than 14 all return True without writing.
        If Alarm.Count = 0 Then Return True

        If BaseHrpFolder = "" AndAlso Not Me.IsRecording Then Return True


        If ModuleType <> 14 AndAlso Me.IsRecordSaveAlarm = False Then Return True

        Dim rm As ClassRecordManager = SystemManager.GetRecordManager()
        Dim Folder As String
        Dim fn As String
        ' One file number serves every day file, and each one is closed before the next day's file
        ' is opened.
        Dim fileNumber As Integer = FreeFile()
        Dim RecYMD As Date = DateTime.MinValue
        Try
            For Each aa In Alarm
                Dim RecYMD2 As New Date(aa.AlarmDate.Year, aa.AlarmDate.Month, aa.AlarmDate.Day)
                ' Alarms are grouped by calendar day in list order. Alarms that are not in day
                ' order reopen a file that was already written, and it is appended to.
                If RecYMD <> RecYMD2 Then
                    '書き込みファイルを閉じる
                    If RecYMD <> DateTime.MinValue Then FileClose(fileNumber)
                    RecYMD = RecYMD2

                    If BaseHrpFolder = "" Then
                        Folder = rm.GetRecFolderEveryComModule(Me.Parent, rm.RecordDataPath(True))
                    Else
                        ' BaseHrpFolder is joined to the Y folder name without adding a separator.
                        Folder = BaseHrpFolder
                    End If
                    Folder &= "Y" & RecYMD2.Year.ToString("0000") & RecYMD2.Month.ToString("_00") & "\Alarm"
                    Try
                        Directory.CreateDirectory(Folder)
                    Catch ex As SystemException
                        ModuleApp.SystemError(ex)
                        Return False
                    End Try

                    ' Day 5, ComID 1 and ModuleID 3 give A05_01_03.csv inside the
                    ' Y<year>_<month>\Alarm folder.
                    fn = Folder & "\A" & RecYMD2.Day.ToString("00") & Me.ComID.ToString("_00") & Me.ModuleID.ToString("_00") & ".csv"
                    ' True when the file did not exist before opening, so only a new file gets the
                    ' format header line.
                    Dim fExist As Boolean = File.Exists(fn) = False

                    Try
                        ' Opened for appending, and other writers are locked out while it stays
                        ' open.
                        FileOpen(fileNumber, fn, OpenMode.Append, , OpenShare.LockWrite)
                        If fExist Then PrintLine(fileNumber, "BRILAVEL 2300s Alarm File Format Version,1")
                    Catch ex As SystemException
                        ModuleApp.SystemError(ex)
                        Return False
                    End Try
                End If

                'アラームデータの書き込み
                Dim fl As String = MakeCSVData(aa)
                Try
                    PrintLine(fileNumber, fl)
                Catch ex As SystemException
                    FileClose(fileNumber)
                    ModuleApp.SystemError(ex)
                    Return False
                End Try
            Next

        Finally
            ' Closes whichever day file is still open on every exit path.
            FileClose(fileNumber)
        End Try

        Return True
    End Function

    Private Function MakeCSVData(ByVal a As Brilavel.SmartSite.Data.Class2300Alarm) As String
        Dim fl As String
        Dim Member As ClassMeasMember = a.AlarmMember

        ' Communication error rows hold the time, 0, the module comment with a resource text, the
        ' power recovery date and time, and the type name.
        If a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.CommuError Then
            fl = a.AlarmDate.ToString("HH:mm:ss") & ",0," & Me.ModuleComment & My.Resources.Res_Class2300MeasModule.Res_CsvAlarmDataWithComma & _
                        a.PowerRecoveryDate.ToString(ModuleString.getDateFormat(False, True, True, False, "-", False)) & _
                        a.PowerRecoveryDate.ToString(" HH:mm:ss") & "," & a.AlarmType.ToString
        Else
            ' Other rows hold the time, the 1-based member index and the module and member
            ' comments, then the wave file column.
            fl = a.AlarmDate.ToString("HH:mm:ss") & "," & (Member.MeasMemberIndex + 1).ToString
            fl &= "," & Member.Parent.ModuleComment
            fl &= "," & Member.Comment

            fl &= "," & a.WaveFile

            Select Case a.AlarmType
                Case Data.Module2300Alarm.Enum2300Alarm.xPhaseOn
                    fl &= ","
                ' The value column is empty only for xPhaseOn.
                Case Else
                    fl &= "," & a.Value.ToString
            End Select

            ' These integration, weight and time types write AlarmLevel. A Class2342 parent with
            ' Terminal_Integ_Over writes an empty column instead.
            If a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.Terminal_Integ_Over OrElse _
                a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.Weight_Attenuation OrElse _
                    a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.Weight_Over OrElse _
                    a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.Time_Attenuation OrElse _
                    a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.Time_Over OrElse _
                    a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.Weight_Time_Over OrElse _
                    a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.Weight_Time_Under OrElse _
                    a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.Digital_Integ_Over OrElse _
                    a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.Digital_Integ_Under OrElse _
                    a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.Digital_Weight_Over OrElse _
                    a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.Digital_Weight_Under OrElse _
                    a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.Digital_Time_Over OrElse _
                    a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.Digital_Time_Under Then
                '2342の値terminalIntegOver は未定義
                If TypeOf (Member.Parent) Is Class2342 AndAlso a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.Terminal_Integ_Over Then
                    fl &= ","
                Else
                    fl &= "," & a.AlarmLevel.ToString
                End If
            Else
                fl &= ","
            End If

            ' A second level column, filled only for the digital, final calc and RCF over and
            ' under types.
            If a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.DigitalOver OrElse _
                a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.DigitalUnder OrElse _
                a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.FinalCalcOver OrElse _
                a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.FinalCalcUnder OrElse _
                a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.RCFOver OrElse _
                a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.RCFUnder Then
                fl &= "," & a.AlarmLevel.ToString
            Else
                fl &= ","
            End If

            ' Logic members have no unit, so their unit column is empty.
            If Member.IsLogic Then
                fl &= ","
            Else
                fl &= "," & Member.UnitWithoutExp
            End If

            ' This column is written empty for every alarm type.
            If a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.WavePeak Then
                fl &= ","
            Else
                fl &= ","
            End If

            fl &= "," & a.AlarmType.ToString

            ' Adds the 1-based position of every RecMember entry that matches, so one alarm can
            ' list several positions.
            Dim s As ClassMeasMember() = Me.RecMember
            If a.AlarmType <> Data.Module2300Alarm.Enum2300Alarm.WavePeak Then
                For i As Integer = 0 To s.GetUpperBound(0)
                    If a.AlarmMember Is s(i) Then
                        fl &= "," & (i + 1).ToString
                    End If
                Next
            Else
                ' A WavePeak alarm matches through the corresponding channel of each member rather
                ' than through the member object itself.
                Dim o As ClassMeasMember = ClassMeasModule.ChoiceCorrespondCH(Member)
                For i As Integer = 0 To s.GetUpperBound(0)
                    If ClassMeasModule.ChoiceCorrespondCH(s(i)) Is o Then
                        fl &= "," & (i + 1).ToString
                    End If
                Next
            End If
        End If
        Return fl
    End Function

#End Region

    Public Overridable Sub CopyPCAlarmToIntAlarm()

        'PC.Alarm -> 実機.Alarm.アラムース以外すべての設定
        For Each m As ModuleMeasMember.ClassMeasMemberSetting In Me.MeasMemberSetting
            ' Only members with the PC alarm enabled are copied. IntAlarm of disabled members
            ' keeps its old values.
            If m.Alarm.Enabled = False Then Continue For
            With m.Alarm
                m.IntAlarm.Enabled = .Enabled
                m.IntAlarm.HiValue = .HiValue
                m.IntAlarm.LoValue = .LoValue
                m.IntAlarm.FilterWidth = .FilterWidth
            End With
        Next

        '5,13の場合バージョンを2.30にして書き込む
        If Me.ModuleType = 5 Or Me.ModuleType = 13 Then
            ' Version 230 then passes IsAlarmNewVersion (229 and up) but fails the 236 and later
            ' checks.
            Me.Identity.Version = 230
            Me.Identity.DataEnabled = True
        End If

        ' The changed settings are applied and then written to the module file.
        Me.SetMeasMember(Me.MeasMemberSetting)
        Me.SaveFile()
    End Sub

    Public Function GetListOfModuleSettings() As List(Of H2300.I2300ClassData)
        Dim rv As New List(Of H2300.I2300ClassData)
        ' The record always comes first, ahead of the subclass's own class data.
        rv.Add(H2300.To2300Record(Me.Record))
        Dim listModule As List(Of H2300.I2300ClassData) = _GetListOfModuleSettings()
        For i As Integer = 0 To listModule.Count - 1
            rv.Add(listModule(i))
        Next
        Return rv
    End Function

    Protected MustOverride Function _GetListOfModuleSettings() As List(Of H2300.I2300ClassData)

    ''' <summary>
    ''' Both lists are created new here. They start with a fixed class and instance pair, and the
    ''' subclass appends its pairs in parallel.
    ''' </summary>
    Public Sub GetListOfModuleSettingsCommand(ByRef ClassIDList As List(Of Byte), ByRef InstIDList As List(Of Byte))
        ClassIDList = New List(Of Byte)
        InstIDList = New List(Of Byte)
        ClassIDList.Add(102)
        InstIDList.Add(1)
        _GetListOfModuleSettingsCommand(ClassIDList, InstIDList)
    End Sub
    Protected MustOverride Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As List(Of Byte), ByVal InstIDList As List(Of Byte))
End Class
