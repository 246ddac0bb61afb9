' Keeps the PC copy of a 2300-series module's record (band) settings and identity, and moves them
' to and from the real module through the H2300 helpers over the parent communication module.
' Sending, comparing and importing settings each read the module identity first, stop on any
' result other than 1, and only then handle the record. It also sends one raw binary command at a
' time asynchronously, and loads a shared list of named commands from a text file. It builds the
' recorded member list and attributes from the record mode, and makes dummy record data.
' Alarm-collection state persists to XML and alarm events go to daily CSV files; version checks
' fold versions of 900 and above down by 700 before comparing.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Text

Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite.LibBridge
Imports System.IO

Public MustInherit Class Class2300MeasModule
    Inherits ClassMeasModule

    ''' <summary>ModuleType の別名(警報出力 2342、16bit警報 2341、湿度 2301)</summary>
    Public Enum EnumModuleType As Integer
        AlarmOut = SysDefine.MODULE_2342
        Alarm16Bit = SysDefine.MODULE_2341
        Humidity = SysDefine.MODULE_2301
    End Enum

    'Wrapper2300のコンストラクタで作成されるので初期値の無い変数を追加することができない
    Protected Record As New H2300.ClassRecord
    ''' <summary>
    ''' Identity read from the module; its version counts only while DataEnabled is True, because
    ''' Version returns 0 otherwise.
    ''' </summary>
    Protected Identity As New H2300.ClassModuleIdentity

    'Identity.DataEnabledのTrueへの設定．IdentityがNewされてDataEnabledがFalseのものは
    'WrapperModuleが保持していないことになり，DataEnabledをTrueにする処理が必要かが分かるため

    'ConverterID :FLOAT型でなくLONG型で保持する
    Public MustOverride ReadOnly Property MonitorClassID As Integer

    'MeasBase.ClassRecordSetting.ModeをインデックスにしたClassIDを返す
    'インデックスがパラメータに付いているプロパティはC#では使えないようだ
    'Private_Class2300BaseModuleでは2種類の0による区別が必要なため，デフォルトを使っている
    Public MustOverride ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer

    '記録モードが瞬時のみしか無いモジュールでTrueを返す．瞬時のみの場合Record.record_modeは無視する．
    Public MustOverride ReadOnly Property IsRecModeInstOnly() As Boolean

    ''' <summary>
    ''' Subclass hook whose entries GetListOfModuleSettings appends after the record.
    ''' </summary>
    Protected MustOverride Function _GetListOfModuleSettings() As System.Collections.Generic.List(Of H2300.I2300ClassData)
    ''' <summary>
    ''' Subclass hook that appends class and instance IDs to the two lists
    ''' GetListOfModuleSettingsCommand starts.
    ''' </summary>
    Protected MustOverride Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As List(Of Byte), ByVal InstIDList As List(Of Byte))

    ''' <summary>
    ''' fNewCreate True makes InitAlarmCollect skip the record start time and the saved alarm file.
    ''' </summary>
    Public Sub New(ByVal Manager As ClassModuleManager, _
                   ByVal arg_ModuleType As Integer, _
                   ByVal arg_ModuleID As Integer, _
                   ByVal arg_ComModule As ClassComModule, _
                   ByVal fNewCreate As Boolean)
        MyBase.New(Manager, arg_ModuleType, arg_ModuleID, arg_ComModule, fNewCreate)

        ' Now.ToBinary() is a Long and &HFF000000 is an Integer literal that sign-extends when
        ' widened, so the And keeps the timestamp bits from bit 24 upward and clears the low 24
        ' bits.
        Identity.InternalID = Now.ToBinary() And &HFF000000
        ' The low 24 bits then take ComID, ModuleID and ModuleType one byte each; for example
        ' ComID 1, ModuleID 2 and ModuleType 3 give 0x010203, as long as each value is below 256.
        Identity.InternalID += (arg_ComModule.ComID << 16) + (arg_ModuleID << 8) + arg_ModuleType
        ' From here on every instance has an alarm-collection setting, whether new or loaded.
        InitAlarmCollect(fNewCreate)
    End Sub

    Protected Overrides Sub DisposeFunc()
        ' Drops both references; any later member that reads Record or Identity on this instance
        ' will throw.
        Record = Nothing
        Identity = Nothing
    End Sub

    Protected Overrides Sub RemoveFunc()
        ' The alarm-collection file is deleted only outside the map editor; File.Delete does not
        ' throw for a missing file, and other failures are only logged so removal goes on.
        If Not SystemManager.InMapEditor Then
            Try
                File.Delete(GetAlarmSettingFileName)
            Catch ex As Exception
                ClassLog.OutLog(GetAlarmSettingFileName & ": " & ex.Message, 900)
            End Try
        End If
    End Sub

    Public NotOverridable Overrides ReadOnly Property InternalID() As Long
        Get
            Return Me.Identity.InternalID
        End Get
    End Property

    ''' <summary>
    ''' Overwrites the value composed in the constructor.
    ''' </summary>
    Public NotOverridable Overrides Sub SetInternalID(ByVal id As Long)
        Me.Identity.InternalID = id
    End Sub

    Public NotOverridable Overrides ReadOnly Property Version() As Integer
        Get
            ' An identity not yet filled from a module, by WriteVersion or by
            ' CopyPCAlarmToIntAlarm reports version 0, which fails every version threshold in this
            ' class.
            If Me.Identity.DataEnabled Then
                Return Me.Identity.Version
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>Version with 900 and above folded down by 700, as the version checks compare it.</summary>
    Protected Function VersionForCheck() As Integer
        Dim v As Integer = Version
        ' Example: 940 becomes 240, while 899 stays 899.
        If v >= 900 Then v -= 700
        Return v
    End Function

    Public NotOverridable Overrides ReadOnly Property IsNeedSendSetting() As Boolean
        Get
            ' Always True for every subclass, since the property is NotOverridable.
            Return True
        End Get
    End Property

    '機種の枝番
    Public ReadOnly Property ModelBranchNo() As Integer
        Get
            Return Me.Identity.ModelBranchNo
        End Get
    End Property

    'バージョンの書き込み．Writerから呼ばれる．
    Public Sub WriteVersion(ByVal Ver As Integer)
        ' Marks the identity valid so Version stops returning 0, then saves the module file.
        Identity.Version = Ver
        Identity.DataEnabled = True
        SaveFile()
    End Sub

    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        Dim Result As Integer
        ' Reads the module's identity into Identity first; 1 is the success code, and any other
        ' result is returned unchanged without sending the record.
        Result = H2300.RecvFrom2300_ModuleIdentity(CType(Me, SysDefine.IModule), CommRes, Identity)
        If Result <> 1 Then Return Result
        Result = SendTo2300_Record(CommRes, Record)
        Return Result
    End Function

    '設定の再送確認のための比較
    Public Overrides Function SettingCheck(ByVal CommRes As Object, _
                                           ByVal fToPC As Boolean, _
                                           ByRef fResultSame As Boolean) As Integer
        Dim fIsNeedResend As Boolean = False
        ' A separate object, so the stored identity is replaced only when it has no data or the
        ' module reports another version.
        Dim NewIdentity As New H2300.ClassModuleIdentity
        Dim Result As Integer
        Result = H2300.RecvFrom2300_ModuleIdentity(CType(Me, SysDefine.IModule), CommRes, NewIdentity)
        If Result <> 1 Then Return Result
        If Me.Identity.DataEnabled = False OrElse Me.Identity.Version <> NewIdentity.Version Then
            Identity.CopyFrom2300(NewIdentity)
            '内部情報はPCからモジュールに戻さないので，必ずPCにコピーする
            Me.SaveFile()
        End If
        Dim Band As New H2300.Class2300Record  '比較時には必ずバンド情報あり
        ' Reads the module's record band; a failure returns before any comparison.
        Result = RecvFrom2300_Record(CommRes, Band)
        If Result <> 1 Then Return Result
        ' Uses the version just copied from the module when it differed. Versions of 900 and above
        ' fold down by 700, so 934 becomes 234 and, with reserved1 of 0, marks the record for
        ' resending.
        Dim ver As Integer = Me.Identity.Version
        If ver >= &H384 Then
            ver -= &H2BC
        End If
        If ver >= 234 AndAlso Band.reserved1 = 0 Then
            fIsNeedResend = True    'バージョン8.00/8.10の2321/2343/2326の積算リセット時間の補正
        End If
        ' Start time, stop time, rec_state and reserved1 are copied from the PC form into the band
        ' before comparing, so those four never count as a difference and only the remaining bytes
        ' decide.
        Dim ForCompBand As H2300.Class2300Record = H2300.To2300Record(Me.Record)
        Band.start_time = ForCompBand.start_time
        Band.stop_time = ForCompBand.stop_time
        Band.rec_state = ForCompBand.rec_state
        Band.reserved1 = ForCompBand.reserved1
        ' When they differ, fToPC True sends the PC record to the module and returns that result
        ' at once, skipping the resend step; False copies the module band into Record, and because
        ' of the copied fields the PC keeps its own start, stop and state.
        If H2300.CompMemory(Band, ForCompBand) Then
            fResultSame = True
        Else
            fResultSame = False
            If fToPC Then
                Return SendTo2300_Record(CommRes, Record)
            Else
                Me.ToPCRecord(Band, Record)
            End If
        End If
        ' Reached when the records matched or were copied to the PC; the PC record is then pushed
        ' even though the comparison alone did not ask for it.
        If fIsNeedResend Then
            Return SendTo2300_Record(CommRes, Record)
        End If
        Return Result
    End Function

    'モジュールから設定を取り込む．ModuleHelpFromModuleから呼ばれる．
    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        Dim Result As Integer
        ' Reads straight into Identity, without the version comparison or SaveFile that
        ' SettingCheck does.
        Result = H2300.RecvFrom2300_ModuleIdentity(CType(Me, SysDefine.IModule), CommRes, Identity)
        If Result <> 1 Then Return Result
        Dim Band As New H2300.Class2300Record
        Result = RecvFrom2300_Record(CommRes, Band)
        ' Record changes only on a successful band read; otherwise the PC settings stay as they
        ' were and the error code is returned.
        If Result = 1 Then
            Me.ToPCRecord(Band, Me.Record)
        End If
        Return Result
    End Function

    '記録部分だけ設定
    Protected Function SendTo2300_Record(ByVal CommRes As Object, ByVal SendRecord As H2300.ClassRecord) As Integer
        ' Both overloads go through H2300.SendTo2300_Record; this one lets the setting exchanges
        ' pass the record explicitly.
        Return H2300.SendTo2300_Record(Me, CommRes, SendRecord)
    End Function

    '記録部分だけ設定
    Public Function SendTo2300_Record(ByVal CommRes As Object) As Integer
        Return H2300.SendTo2300_Record(Me, CommRes, Me.Record)
    End Function

    Protected Function RecvFrom2300_Record(ByVal CommRes As Object, ByRef r As H2300.Class2300Record) As Integer
        ' In simulation the band is made from the PC record and reported as success without any
        ' communication.
        If SIMULATION Then
            r = H2300.To2300Record(Me.Record)
            Return 1
        End If
        ' This local Record hides the field of the same name for the rest of the method; it wraps
        ' r as the interface type GetAttributeAll takes.
        Dim Record As H2300.I2300ClassData = r
        ' The parent communication module must implement H2300.I2300ComModule, or the CType
        ' throws.
        Dim Result As Integer = CType(Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, Record, ModuleID, 1)
        If Result = 1 Then
            r = CType(Record, H2300.Class2300Record)
            'Log RecModeをCopyFrom2300で暗黙にコピーした場合にのみ生じる補完作業
            If IsRecModeInstOnly Then
                r.record_mode = Module2300Survey.EnumRecMode.Inst
            End If
        End If
        Return Result
    End Function

    Public Function SendMeasClearCommand(ByVal CallBackDelegate As Delegate_ArgumentIsInteger) As Boolean
        ' Fixed three-byte command sent through the same single-slot path as SendBinaryCommand, so
        ' it returns False while another command is pending.
        Return SendBinaryCommand(CallBackDelegate, New Byte() {&H5, &HAB, &H1})
    End Function

    '-------------------------------------------------------------------------------
    '　 機能： データ取得用の任意のバイナリコマンドを送信する
    '
    '　 引数： ARG1 - (I ) サブルーチン指定用デリゲート
    '       ： ARG2 - (I ) 2300のバイナリコマンド
    '
    '　戻り値： True  - 開始
    '　　　　： False - 何らかの理由で開始できなかった
    '
    '　 機能詳細：コマンドの送信は 1 回のみ
    '-------------------------------------------------------------------------------
    Private CallBackDelegate_Completed As Delegate_ArgumentIsInteger
    ''' <summary>
    ''' Non-Nothing while a command is in flight; SendBinaryCommand refuses a second command until
    ''' SendCompleted clears it.
    ''' </summary>
    Private CommRes_smcc As Object

    Public Function SendBinaryCommand(ByVal CallBackDelegate As Delegate_ArgumentIsInteger, ByVal Command As Byte()) As Boolean
        ' The parent must be a Class235x; the cast runs before the checks, so another parent type
        ' throws instead of returning False.
        Dim com As Class235x = CType(Parent, Class235x)

        'エラー検索
        If CommRes_smcc IsNot Nothing Then Return False
        If CallBackDelegate Is Nothing Then Return False
        ' The asynchronous slot is claimed only after both cheap checks pass, and SendCompleted
        ' releases it with CompletedAsyncComm.
        If SystemManager.StartAsyncComm(com) = False Then Return False

        ' Stored before the channel opens, since SendCompleted reads it on completion.
        CallBackDelegate_Completed = CallBackDelegate
        CommRes_smcc = com.OpenComm(AddressOf SendCompleted)
        ' The result of SendAny is not checked; True only means the send was started.
        com.SendAny(CommRes_smcc, ModuleID, Command)
        Return True
    End Function
    '-------------------------------------------------------------------------------
    '　 機能： 任意のバイナリコマンドの送信に完了した
    '　 引数： ARG2 - (I ) SendComplで設定した情報
    '　 　　： ARG3 - (I ) スレッドの送信完了ステータス
    '　 機能詳細：
    '-------------------------------------------------------------------------------
    Private Sub SendCompleted(ByVal sender As Object, ByVal Args As Object, ByVal Status As Integer)
        ' Both fields are cleared and the asynchronous slot released before the callback runs, so
        ' the callback itself may start the next command through SendBinaryCommand.
        CloseComm(CommRes_smcc)
        CommRes_smcc = Nothing
        Dim CallBackfunc As Delegate_ArgumentIsInteger = CallBackDelegate_Completed
        CallBackDelegate_Completed = Nothing

        SystemManager.CompletedAsyncComm(CType(Parent, Class235x))

        ' The callback receives the thread's completion status unchanged.
        CallBackfunc.Invoke(Status)
    End Sub

    '' 2300internal_communication.doc 第1.6版 2013/02/22
    Public Class Class2300Command
        Implements IComparable(Of Class2300Command)
        Private _DisplayName As String
        ''' <summary>
        ''' Each entry is one complete byte command; a Ver2 line may list several, sent one at a
        ''' time by SendRegisteredCommand.
        ''' </summary>
        Private _Commands As List(Of Byte())
        ''' <summary>
        ''' Position of the entry in file order, which equals its index in the shared CommandList.
        ''' </summary>
        Private _CommandIndex As Integer
        ''' <summary>
        ''' Sort key; equals CommandIndex for first-format files and comes from the first column in
        ''' Ver2 files.
        ''' </summary>
        Private _DispIndex As Integer
        ''' <summary>
        ''' Name of the property shown when the list is bound to a list control.
        ''' </summary>
        Public Shared Function DisplayMember() As String
            Return "DisplayName"
        End Function

        ''' <summary>
        ''' Name of the property used as the bound value, so a selection yields DisplayIndex, not
        ''' CommandIndex.
        ''' </summary>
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

        '	ソート順はDisplayIndexを使用
        Public Overloads Function CompareTo(ByVal other As Class2300Command) As Integer Implements IComparable(Of Class2300Command).CompareTo
            ' Subtraction gives the order; equal display indexes compare as equal, so List.Sort
            ' may place them either way.
            Return _DispIndex - other._DispIndex
        End Function
    End Class

    ''' <summary>
    ''' Shared by all modules and loaded once; after the first attempt it is never Nothing again,
    ''' even when empty, so a failed or empty file is not retried.
    ''' </summary>
    Private Shared CommandList As List(Of Class2300Command)
    Private Shared Sub InitCommandList()
        If CommandList Is Nothing Then
            CommandList = New List(Of Class2300Command)
            Dim fInitialized As Boolean = False

            Dim CifReader As StreamReader = Nothing
            Try
                Dim fMaybeNewVersionFile As Boolean = False
                ' Path under the application folder; the file is read as Shift_JIS.
                Dim CifPath As String = AppPathYen & "DefineFiles\Command\2300BinCommand.txt"
                CifReader = New StreamReader(CifPath, Encoding.GetEncoding("shift_jis"))
                ' The header name must match case-insensitively, and an optional second column of
                ' Ver2 selects the numbered format; a header with three or more columns is read as
                ' the first format.
                Dim TabChar As String() = Split(CifReader.ReadLine, vbTab)

                ' GoTo skips fInitialized = True, so any format breach ends with an empty list.
                If String.Compare(TabChar(0), "2300 Binary Command File", True) <> 0 Then GoTo ExitTryReadCif '書式違反

                If TabChar.Length = 2 Then
                    If String.Compare(TabChar(1), "Ver2", True) <> 0 Then GoTo ExitTryReadCif
                    fMaybeNewVersionFile = True     'Classが一致しない場合にエラーにはしない
                End If

                Dim DefaultIndex As Integer = 0
                Dim DispIndex As Integer = 0
                Do While CifReader.EndOfStream = False
                    Dim Line As String = CifReader.ReadLine()
                    ' Lines starting with an apostrophe and empty lines are skipped.
                    If Line.Length = 0 OrElse Line(0) = "'"c Then Continue Do
                    Dim BinCommandList As New List(Of Byte())
                    Dim DisplayName As String
                    TabChar = Split(Line, vbTab)
                    Dim DataStartIndex As Integer
                    ' First format: exactly a name and one command per line, and the display index
                    ' is the line's order.
                    If Not fMaybeNewVersionFile Then
                        If TabChar.Length <> 2 Then GoTo ExitTryReadCif '書式違反

                        DispIndex = DefaultIndex
                        DisplayName = TabChar(0)
                        DataStartIndex = 1
                    Else
                        ' Ver2: display index, name, then one or more command columns; a
                        ' non-integer index ends the load.
                        If TabChar.Length < 3 Then GoTo ExitTryReadCif '書式違反
                        If Not Integer.TryParse(TabChar(0), DispIndex) Then GoTo ExitTryReadCif   '書式違反

                        DisplayName = TabChar(1)
                        DataStartIndex = 2
                    End If
                    ' Example Ver2 line with tab-separated 5, Name, "1 2 3" and "4 5" gives
                    ' DispIndex 5 with two commands, {1,2,3} and {4,5}; surrounding quotes are
                    ' trimmed and bytes are separated by single spaces.
                    For i As Integer = DataStartIndex To TabChar.GetUpperBound(0)
                        Dim StrBin() As String = Split(TabChar(i).Trim(New Char() {""""c}), " ")
                        Dim BinCommand(StrBin.GetUpperBound(0)) As Byte
                        For n As Integer = 0 To StrBin.GetUpperBound(0)
                            ' CByte throws on a token above 255, a non-number, or an empty token
                            ' from doubled spaces; the Catch logs it and the whole list is
                            ' cleared.
                            BinCommand(n) = CByte(StrBin(n))
                        Next
                        BinCommandList.Add(BinCommand)
                    Next
                    ' CommandIndex is the running count of accepted lines, so it equals the
                    ' entry's index in CommandList.
                    CommandList.Add(New Class2300Command(DisplayName, BinCommandList, DefaultIndex, DispIndex))
                    DefaultIndex += 1
                Loop

                fInitialized = True
ExitTryReadCif:
            Catch ex As Exception
                ' This also covers a missing file; the message is logged and the list ends up
                ' empty.
                ClassLog.OutLog(ex.Message, 900)
            Finally
                If CifReader IsNot Nothing Then
                    CifReader.Close()
                    CifReader.Dispose()
                End If
            End Try

            ' Partial results never survive: the list is all or nothing.
            If fInitialized = False Then CommandList.Clear()
        End If
    End Sub

    Public Shared Function [Get2300CommandListForDisplay]() As List(Of Class2300Command)
        InitCommandList()
        ' Sorts a copy by DisplayIndex; the shared list keeps file order so CommandIndex stays its
        ' index.
        Dim Result As New List(Of Class2300Command)(CommandList.ToArray())
        Result.Sort()
        Return Result
    End Function

    Public Shared Function Get2300CommandDisplayIndex(ByVal CommandIndex As Integer) As Integer
        ' Does not load the list; returns -1 before any load or for an index outside the list.
        If CommandList Is Nothing Then Return -1
        If (CommandIndex < 0) OrElse (CommandIndex >= CommandList.Count()) Then Return -1
        Return CommandList(CommandIndex).DisplayIndex
    End Function

    Public Shared Function Get2300CommandCommandIndex(ByVal DisplayIndex As Integer) As Integer
        ' This one does not call InitCommandList; before the list is loaded the result is -1.
        If CommandList Is Nothing Then Return -1
        For Each cmd As Class2300Command In CommandList
            ' The first entry with that display index wins if several share it.
            If cmd.DisplayIndex = DisplayIndex Then Return cmd.CommandIndex
        Next
        Return -1
    End Function


    Public Function SendRegisteredCommand(ByVal CallBackDelegate As Delegate_ArgumentIsInteger, ByVal CommandNo As Integer, ByVal SendNo As Integer) As Boolean
        InitCommandList()
        ' CommandNo and SendNo are 1-based: CommandNo 2 with SendNo 1 sends Commands(0) of
        ' CommandList(1). Out-of-range numbers, including every number when the list failed to
        ' load, return False without sending.
        If (CommandNo < 1) OrElse (CommandNo > CommandList.Count()) Then Return False
        If (SendNo < 1) OrElse (SendNo > CommandList(CommandNo - 1).Commands.Count()) Then Return False
        Return SendBinaryCommand(CallBackDelegate, CommandList(CommandNo - 1).Commands(SendNo - 1))
    End Function

    Public Shared Function GetRegisteredCommandSendCount(ByVal CommandNo As Integer) As Integer
        InitCommandList()
        ' Gives the highest SendNo that SendRegisteredCommand accepts for that command; 0 when
        ' CommandNo is out of range.
        If (CommandNo < 1) OrElse (CommandNo > CommandList.Count()) Then Return 0
        Return CommandList(CommandNo - 1).Commands.Count()
    End Function

    '-------------------------------------------------------------------------------
    '　 機能： Class2300Record形式のバンド設定をClassRecordにコピーする
    '　 引数： ARG1 - (O ) 変換先
    '　 　　： ARG2 - (I ) 変換元
    '　 機能詳細：　日付変換と反転のみ
    '-------------------------------------------------------------------------------
    Protected Sub ToPCRecord(ByVal Source As H2300.Class2300Record, ByVal Pc As H2300.ClassRecord)
        ' Copies the band into the PC record field by field; times go through H2300.ToDate.
        With Pc
            .StartDate = H2300.ToDate(Source.start_time)    '別処理
            .StopDate = H2300.ToDate(Source.stop_time)      '別処理
            .rec_state = Source.rec_state                   '別処理
            .rec_interval = Source.rec_interval
            ' Modules with only instantaneous recording get Inst whatever the band's record_mode
            ' says.
            If Me.IsRecModeInstOnly Then
                .record_mode = Module2300Survey.EnumRecMode.Inst
            Else
                .record_mode = Source.record_mode
            End If
            .MemoryFullStop = H2300.ToVbBool(Source.memory_full)
            ' Bit 7 of bit_field alone sets AlarmAtRecInterval: &H80 or &H81 give True, &H7F gives
            ' False.
            .AlarmAtRecInterval = ((Source.bit_field And &H80) <> 0)
        End With
    End Sub

    Public ReadOnly Property IsEnabledIntegManualResetVersion() As Boolean
        Get
            Dim ver As Integer = Me.Version
            If ver >= &H384 Then 'バージョン8.00/8.10の場合も瞬時データのみのモジュールのリセット時間補正が必要 2009/07/28
                ver -= &H2BC
            End If
            ' AndAlso binds tighter than OrElse, so each type pairs with its own threshold: after
            ' folding, type 3 or 5 needs 236 and type 13 needs 239. Version 937 folds to 237,
            ' enough for type 3 but not 13; other types are always False.
            If Me.ModuleType = 3 AndAlso ver >= 236 OrElse _
               Me.ModuleType = 5 AndAlso ver >= 236 OrElse _
               Me.ModuleType = 13 AndAlso ver >= 239 Then 'Mod 2009/07/29
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property RecIntervalSec() As Integer
        Get
            ' Converts the stored interval code to seconds through H2300; MakeRecDummyData divides
            ' a day by this value.
            Return H2300.GetIntervalSec(Me.Record.rec_interval)
        End Get
    End Property

    Public ReadOnly Property RecordMode() As Integer
        Get
            Return Me.Record.record_mode
        End Get
    End Property

    Public ReadOnly Property IsRecordSaveAlarm() As Boolean
        Get
            ' Type 14 under a type-16 parent whose Is2354AlarmDataSaveFor2321(False) holds saves
            ' alarms regardless of the record's SaveAlarm flag.
            If ModuleType = 14 AndAlso _
               Parent.ModuleType = 16 AndAlso _
               CType(Parent, Class2354).Is2354AlarmDataSaveFor2321(False) Then
                Return True
            Else
                Return Me.Record.SaveAlarm
            End If
        End Get
    End Property

    Public ReadOnly Property RecClassSize(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            ' RecordMode passes through unchanged to RecClassID and RecMember.
            Return H2300.GetClassSize(Me.RecClassID(RecordMode), Me.RecMember(RecordMode).GetLength(0))
        End Get
    End Property

    Public NotOverridable Overrides Sub SetRecordSetting(ByVal s As ModuleRecord.ClassRecordSetting)
        With s.Setting
            ' Interval and mode are taken only from a common setting; the dates, memory-full stop
            ' and alarm saving are always taken.
            If .Common Then
                Me.Record.rec_interval = .CommonInterval
                '瞬時のみしか無い場合は常に瞬時
                If Me.IsRecModeInstOnly Then
                    Me.Record.record_mode = Module2300Survey.EnumRecMode.Inst
                Else
                    Me.Record.record_mode = .CommonRecMode
                End If
            End If
            Me.Record.StartDate = .RecStartDate
            Me.Record.StopDate = .RecStopDate
            Me.Record.MemoryFullStop = .MemoryFullStop
            ' SaveAlarm is kept only when IsAlarmNewVersion holds; with no valid identity Version
            ' is 0, so it is forced False.
            Me.Record.SaveAlarm = .SaveAlarm And IsAlarmNewVersion() 'mod 20150525

        End With
    End Sub

    Public Sub InitRecordSetting_StartStopDate()
        ' Date.MinValue marks both dates as unset.
        Me.Record.StartDate = Date.MinValue
        Me.Record.StopDate = Date.MinValue
    End Sub

    '記録グループ数を返す．
    Protected Function GetRecModeGroupCount(ByVal mode As Integer) As Integer
        ' Group counts by mode: mode 0 has 1 group, mode 1 has 3, mode 2 has 4.
        Dim ModeCount As Integer() = {1, 3, 4}
        ' Out-of-range modes raise an assertion, and if execution goes on the array index throws.
        If (mode < 0) Or (mode > ModeCount.GetUpperBound(0)) Then
            Trace.Assert(False)
        End If
        Return ModeCount(mode)
    End Function

    Protected Overrides Sub GetRecMember(ByVal MemberList As List(Of ClassMeasMember), ByVal AttrList As List(Of EnumRecAttribute), ByVal rMode As Integer, Optional ByVal fEnabledOnly As Boolean = True)
        ' Modules with only instantaneous recording always use mode 0; -1 means the record's
        ' current mode.
        If Me.IsRecModeInstOnly Then
            rMode = 0
        ElseIf rMode = -1 Then
            rMode = Me.Record.record_mode
        End If
        Dim rRec As EnumRecAttribute

        ' The member list repeats once per group in the same member order, and AttrList grows in
        ' step, so index n of both lists describes the same recorded item.
        For iRecMul As Integer = 0 To GetRecModeGroupCount(rMode) - 1
            For i As Integer = 0 To Me.MeasMember.GetUpperBound(0)
                ' With fEnabledOnly False disabled members are listed too, which
                ' RecMemberEnabledInfo needs for bit positions.
                If fEnabledOnly And Me.MeasMember(i).Enabled = False Then Continue For
                MemberList.Add(Me.MeasMember(i))
                If Me.MeasMember(i).IsLogic Then
                    rRec = EnumRecAttribute.Logic

                ElseIf Me.ModuleType = 3 Then
                    ' Type 3 marks every non-logic member Integ in all groups.
                    rRec = EnumRecAttribute.Integ

                Else
                    If rMode = 0 Then
                        rRec = EnumRecAttribute.Inst
                    Else
                        ' In a multi-group mode the attribute is the enum value equal to the group
                        ' index; mode 1 with two enabled non-logic members gives six entries with
                        ' attribute values 0, 0, 1, 1, 2, 2.
                        rRec = CType(iRecMul, EnumRecAttribute)
                    End If
                End If
                AttrList.Add(rRec)
            Next
        Next
    End Sub

    '　 機能詳細：　GetPcAttributeの返す値に従って，PcMeasに含まれるMemberだけを取り出す
    Public Overridable Function ChoiceRecMeasMember(ByVal MeasAssmbly As H2300.ClassMeasAssmbly) As Single()
        ' Data of any other record class is rejected with Nothing.
        If MeasAssmbly.ClassID <> Me.RecClassID(-1) Then Return Nothing
        ' Result length is RecMemberCount(-1).
        Dim FiltedMeasData(Me.RecMemberCount(-1) - 1) As Single
        Dim iFilt As Integer = 0
        For i As Integer = 0 To MeasAssmbly.Meas.GetUpperBound(0)
            ' Meas is read as repeated groups of all members, so index i maps to member i Mod
            ' count; with three members and the middle one disabled, indexes 0, 2, 3, 5, 6 and 8
            ' are kept from a nine-value block.
            If Me.MeasMember(i Mod Me.MeasMember.GetLength(0)).Enabled Then
                FiltedMeasData(iFilt) = MeasAssmbly.Meas(i)
                iFilt += 1
            End If
        Next
        Return FiltedMeasData
    End Function

    Public NotOverridable Overrides Function FormatRecMember(ByVal RecData As Single()) As String()
        Dim MemberData(RecData.GetUpperBound(0)) As String
        For ch As Integer = 0 To MemberData.GetUpperBound(0)
            Try
                ' A failed conversion falls back to the zero text for that value only, so the rest
                ' still convert.
                MemberData(ch) = RecData(ch).ToString
            Catch ex As Exception
                MemberData(ch) = "0.0000E+00"
            End Try
        Next
        Return MemberData
    End Function

    '記録データのダミーを作成する
    Public Function MakeRecDummyData(ByVal MakeDate As Date, _
                                          ByVal ForReport As Boolean _
                                          ) As List(Of H2300.ClassMeasAssmbly)
        Dim RecordData As New List(Of H2300.ClassMeasAssmbly)

        ' One day of rows: a 60 second interval gives 86400 \ 60 = 1440 rows; a zero interval
        ' throws on the integer division.
        Dim BlockItemCount As Integer = 86400 \ Me.RecIntervalSec
        Dim MemberCount As Integer = Me.RecMemberCount(-1)
        If ForReport = False Then
            Dim iHz(MemberCount - 1) As Integer
            Dim iDst(MemberCount - 1) As Single
            Dim iAmp(MemberCount - 1) As Single

            Dim HiLimitHz As Integer = 20
            ' Caps the cycle count at 20 or a twelfth of the row count, whichever is smaller: with
            ' 24 rows the cap is 2.
            If BlockItemCount \ 12 < HiLimitHz Then
                HiLimitHz = BlockItemCount \ 12
            End If
            For i As Integer = 0 To iHz.GetUpperBound(0)
                ' CInt rounds the drawn value to a whole cycle count.
                iHz(i) = CInt(RndVal(1, HiLimitHz))
                iDst(i) = RndVal(0, 2 * CSng(Math.PI))
                iAmp(i) = RndVal(10, 30)
            Next

            For i As Integer = 0 To BlockItemCount - 1
                Dim Buf As New H2300.ClassMeasAssmbly
                ReDim Buf.Meas(MemberCount - 1)
                For k As Integer = 0 To Buf.Meas.GetUpperBound(0)
                    ' Each member gets iHz whole sine cycles across the day, shifted by its phase
                    ' and scaled by its amplitude.
                    Buf.Meas(k) = iAmp(k) * CSng(Math.Sin(2 * Math.PI * iHz(k) * i / BlockItemCount + iDst(k)))
                Next
                RecordData.Add(Buf)
            Next
        Else
            Dim ItemsPerHour As Integer
            ' Report data is deterministic: the row id cycles with period 24 for a 24-row day and
            ' 48 otherwise.
            If BlockItemCount = 24 Then
                ItemsPerHour = 24
            Else
                ItemsPerHour = 48
            End If
            Dim DayOfYear As Integer = CInt((MakeDate - New DateTime(MakeDate.Year, 1, 1)).TotalDays) + 1
            For id As Integer = 0 To BlockItemCount - 1
                Dim Buf As New H2300.ClassMeasAssmbly
                ReDim Buf.Meas(MemberCount - 1)
                ' Mod binds tighter than +. Example: year ending in 4, day of year 61 and row 50
                ' with period 48 give 400000 + 6100 + 2 = 406102 for member 0, and each further
                ' member adds 50000.
                Dim Base As Double = (MakeDate.Year Mod 10) * 100000 + DayOfYear * 100 + id Mod ItemsPerHour
                For k As Integer = 0 To Buf.Meas.GetUpperBound(0)
                    Buf.Meas(k) = CSng(Base + 50000 * k)
                Next
                RecordData.Add(Buf)
            Next
        End If
        Return RecordData
    End Function

    Private Function RndVal(ByVal Lower As Single, ByVal Upper As Single) As Single
        ' Rnd returns a value in [0, 1), so the result spans Lower up to just below Upper + 1.
        Return (Upper - Lower + 1) * Rnd() + Lower
    End Function

    ''' <summary>
    ''' 64 bytes hold 512 one-bit flags, one per recorded position.
    ''' </summary>
    Private Const MAX_INFO_BYTE As Integer = 64

    '記録されるメンバーのうちEnabled=TrueであるもののIndex
    Public ReadOnly Property RecMemberEnabledInfo(Optional ByVal RecordMode As Integer = -1) As Byte()
        Get
            Dim EnabledMembers As New List(Of ClassMeasMember)
            Dim AllMembers As New List(Of ClassMeasMember)
            Dim Attributes As New List(Of EnumRecAttribute)
            ' Both calls use the same mode, so the full and enabled lists come in the same order;
            ' Attributes is filled by both and not read.
            Me.GetRecMember(AllMembers, Attributes, RecordMode, False)
            Me.GetRecMember(EnabledMembers, Attributes, RecordMode, True)
            Dim Info(MAX_INFO_BYTE - 1) As Byte
            Dim i As Integer
            Dim iMemberInfo As Integer = 0
            ' No enabled members gives an all-zero bitmap.
            If EnabledMembers.Count = 0 Then Return Info
            ' Positions past 511 are not scanned, since the bitmap has no room for them.
            For iMember As Integer = 0 To CInt(IIf(AllMembers.Count > 512, 511, AllMembers.Count() - 1))
                ' Walks all positions with a cursor in the enabled list; a match sets bit iMember
                ' Mod 8 of byte iMember \ 8. Three positions with the middle one disabled set bits
                ' 0 and 2, so Info(0) is 5.
                If AllMembers(iMember).Equals(EnabledMembers(iMemberInfo)) Then
                    i = iMember \ 8
                    Info(i) = Info(i) Or CByte(1 << (iMember Mod 8))
                    iMemberInfo += 1
                    ' Stops once every enabled member is placed, so the cursor never runs past the
                    ' enabled list.
                    If iMemberInfo > EnabledMembers.Count - 1 Then Exit For
                End If
            Next
            Return Info
        End Get
    End Property

#Region "アラーム"
    'V2.28以降
    Public Function IsAlarmNewVersion() As Boolean
        Dim ver As Integer = Me.Version
        If ver >= &H384 Then 'バージョン8.00/8.10の場合も新しいアラーム対象となる
            ver -= &H2BC
        End If
        ' Every module type falls into Case Else: version 229 or higher after folding, so 929
        ' qualifies and 228 does not.
        Select Case Me.ModuleType
            Case Else
                Return (ver >= 229)
        End Select
    End Function

    Public Function IsEnabledVersionReadAlarmInstID2() As Boolean
        Dim ver As Integer = Me.Version
        If ver >= &H384 Then 'バージョン8.00/8.10の場合も新しいアラーム対象となる
            ver -= &H2BC
        End If
        ' Needs 238 after folding; 938 qualifies.
        Return ver >= 238
    End Function

    'Ver 2.41からの動作_警報の発生間隔設定 Start 2009/07/24
    Public Function IsEnabledVersionAlarmAtRecInterval() As Boolean
        Dim ver As Integer = Me.Version
        If ver >= &H384 Then 'バージョン8.00/8.10の場合も新しいアラーム対象となる
            ver -= &H2BC
        End If
        ' Needs 244 after folding, so both 244 and 944 qualify.
        Return ver >= 244
    End Function
    'End

    'Ver 6.00からの動作_HiZ警報フィルタ幅 Start 2015/03/10
    Public ReadOnly Property IsEnabledVersionAlarmFilter16bit() As Boolean
        Get
            ' Types 3 and 12 never qualify; the early type-3 return and the Select give the same
            ' answer for 3.
            If Me.ModuleType = 3 Then Return False
            Select Case Me.ModuleType
                Case 3, 12
                    Return False

                Case Else
                    Dim ver As Integer = Me.Version
                    If ver >= &H384 Then 'バージョン8.00/8.10の場合も新しいアラーム対象となる
                        ver -= &H2BC
                    End If
                    ' Other types need 260 after folding; 960 qualifies.
                    Return ver >= 260

            End Select

        End Get
    End Property
    'End

    Private Sub InitAlarmCollect(ByVal fNewCreate As Boolean)
        ' A fresh setting exists even for new modules; only existing modules look at the record
        ' start and the saved file.
        m_AlarmCollectSetting = New ClassAlarmCollectSetting
        If fNewCreate Then Exit Sub

        Dim BandStartTime As Integer = H2300.To2300Time(RecordStartDate)
        ' The record start in 2300 time is the collection point kept when no file exists.
        m_AlarmCollectSetting.CollectedAlarmTime = BandStartTime

        Dim AlarmFileName As String = GetAlarmSettingFileName()

        If File.Exists(AlarmFileName) Then
            Try
                ' A saved file replaces the whole object, including the CollectedAlarmTime set
                ' above.
                m_AlarmCollectSetting = CType(ObjectDeserialize(AlarmFileName, m_AlarmCollectSetting.GetType(), 3), ClassAlarmCollectSetting)
            Catch ex As Exception
                Dim Msg As String = String.Format(My.Resources.Res_Class2300MeasModule.Res_ExistError, FullName) & ex.Message
                ClassLog.OutLog(Msg, 900)
                AppMsgBox(Msg, MsgBoxStyle.Exclamation)
                ' After a read error the user is warned and a blank setting is used, which does
                ' not carry the record start time set above.
                m_AlarmCollectSetting = New ClassAlarmCollectSetting
            End Try
        End If
    End Sub

    ''' <summary>各モジュールのアラーム収集状態を記録するためのオブジェクト</summary>
    Private m_AlarmCollectSetting As ClassAlarmCollectSetting
    ''' <summary>
    ''' Guards the field inside the property; SaveAlarmCollectSetting writes without taking it.
    ''' </summary>
    Private ReadOnly m_AlarmCollectSettingLock As New Object
    Public Property AlarmCollectSetting() As ClassAlarmCollectSetting
        Get
            SyncLock m_AlarmCollectSettingLock
                ' Callers get the result of Clone rather than the stored object itself.
                Return m_AlarmCollectSetting.Clone
            End SyncLock
        End Get
        Set(ByVal Value As ClassAlarmCollectSetting)
            SyncLock m_AlarmCollectSettingLock
                m_AlarmCollectSetting = Value
                ' Assigning replaces the setting and writes the file at once, under the same lock.
                ObjectSerialize(GetAlarmSettingFileName, m_AlarmCollectSetting, True)
            End SyncLock
        End Set
    End Property

    Public Sub SaveAlarmCollectSetting()
        ObjectSerialize(GetAlarmSettingFileName, m_AlarmCollectSetting, True)
    End Sub

    Private Function GetAlarmSettingFileName() As String
        ' The name is A, the parent ID in three digits, the parent ID again after an underscore,
        ' then this module's ID: parent 7 and ID 2 give A007_007_002.xml under the alarm settings
        ' path.
        Return String.Concat( _
                 SystemManager.GetAlarmSettingsPath(True), _
                 "A", _
                 Parent.ID.ToString("000"), _
                 Parent.ID.ToString("_000"), _
                 ID.ToString("_000"), ".xml" _
               )
    End Function

    Public Function SaveAlarmData(ByVal Alarm As List(Of Data.Class2300Alarm), _
                                  Optional ByVal BaseHrpFolder As String = "" _
                                 ) As Boolean
        ' 2354のアラームを引き上げる場合には内部IDのセットされたモジュールオブジェクトを使うこと
        ' （IsRecordSaveAlarm()）
        ' 再生時からならBaseHrpFolderの指定によって保存先フォルダは任意に設定できる

        If Alarm.Count() = 0 Then Return True
        ' Without an explicit folder, alarms are written only while recording; with one, the
        ' recording state is ignored.
        If BaseHrpFolder = "" AndAlso Me.IsRecording = False Then Return True
        ' Type 14 always saves; other types need IsRecordSaveAlarm.
        If Me.ModuleType <> 14 AndAlso Me.IsRecordSaveAlarm = False Then Return True 'mod 20150525

        Dim ClassRecMan As ClassRecordManager = SystemManager.GetRecordManager
        Dim CurrentFolder As String
        Dim FileName As String
        ' One file number is reused: each change of calendar day closes the previous file and
        ' opens the next.
        Dim hFile As Integer = FreeFile()
        Dim CurrentDateTime As DateTime = DateTime.MinValue
        For Each a As Data.Class2300Alarm In Alarm
            Dim AlarmDate As New DateTime(a.AlarmDate.Year, a.AlarmDate.Month, a.AlarmDate.Day)
            ' Runs of alarms on the same day share one open file; if days alternate in the list,
            ' each change reopens in append mode.
            If CurrentDateTime <> AlarmDate Then
                If CurrentDateTime <> DateTime.MinValue Then
                    FileClose(hFile)
                End If
                CurrentDateTime = AlarmDate
                If BaseHrpFolder = "" Then
                    CurrentFolder = ClassRecMan.GetRecFolderEveryComModule(Parent, ClassRecMan.RecordDataPath(True))
                Else
                    CurrentFolder = BaseHrpFolder
                End If
                ' One folder per month: Y, the four-digit year, an underscore and two-digit month,
                ' then Alarm.
                CurrentFolder &= "Y" & AlarmDate.Year.ToString("0000") & AlarmDate.Month.ToString("_00") & "\Alarm"
                Try
                    Directory.CreateDirectory(CurrentFolder)
                Catch ex As Exception
                    ModuleApp.SystemError(ex)
                    Return False
                End Try
                ' One file per day, ComID and ModuleID: day 5 with ComID 1 and ModuleID 2 gives
                ' A05_01_02.csv.
                FileName = CurrentFolder & "\A" & AlarmDate.Day.ToString("00") & ComID.ToString("_00") & ModuleID.ToString("_00") & ".csv"
                ' Only a newly created file gets the format header line.
                Dim bFirst As Boolean = Not File.Exists(FileName)
                Try
                    ' Append keeps earlier alarms of the same day; LockWrite keeps others from
                    ' writing while it is open.
                    FileOpen(hFile, FileName, OpenMode.Append, , OpenShare.LockWrite)
                    If bFirst Then
                        PrintLine(hFile, "BRILAVEL 2300s Alarm File Format Version,1")
                    End If
                Catch ex As Exception
                    ModuleApp.SystemError(ex)
                    Return False
                End Try
            End If
            Dim CSVData As String = MakeCSVData(a)
            Try
                PrintLine(hFile, CSVData)
            Catch ex As Exception
                ' A write error closes the file before returning False; lines already written
                ' stay.
                FileClose(hFile)
                ModuleApp.SystemError(ex)
                Return False
            End Try
        Next
        ' Closes the last day's file; one is always open here, since the list is not empty and
        ' every open failure returned earlier.
        FileClose(hFile)

        Return True
    End Function

    Private Function MakeCSVData(ByVal a As Data.Class2300Alarm) As String
        Dim Member As ClassMeasMember = CType(a.AlarmMember, ClassMeasMember)
        Dim CSVData As String
        ' Power-off recovery rows hold time, 0, module comment, a resource text, the recovery date
        ' and time, and the alarm type number.
        If a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.PowerOffRecovery Then
            CSVData = String.Concat(a.AlarmDate.ToString("HH:mm:ss"), ",0,", ModuleComment, _
                    My.Resources.Res_Class2300MeasModule.Res_CsvAlarmDataWithComma, _
                    a.PowerRecoveryDate.ToString(ModuleString.getDateFormat(False, True, True, False, "-", False)), _
                    a.PowerRecoveryDate.ToString(" HH:mm:ss"), ",", _
                    CInt(a.AlarmType).ToString())
        Else
            ' Other rows: time and 1-based member index, module comment, member comment, wave
            ' file, value, second level, first level, unit, trigger factor, type number and
            ' recorded positions; every column is written even when blank.
            CSVData = a.AlarmDate.ToString("HH:mm:ss") & "," _
                    & (Member.MeasMemberIndex + 1).ToString
            'Module2326ALT220.btm67.2
            CSVData &= "," & Member.Parent.ModuleComment
            CSVData &= "," & Member.Comment
            CSVData &= "," & a.WaveFile

            Select Case (a.AlarmType) '警報種別毎の判定をすべて排除
                ' Sensor, communication and wave-trigger alarms leave the value column blank.
                Case Data.Module2300Alarm.Enum2300Alarm.SensorError, _
                     Data.Module2300Alarm.Enum2300Alarm.CommError, _
                     Data.Module2300Alarm.Enum2300Alarm.WaveTriggered
                    CSVData &= ","
                Case Else
                    CSVData &= "," & a.Value.ToString
            End Select

            Select Case (a.AlarmType)
                Case Data.Module2300Alarm.Enum2300Alarm.HiLimit2, _
                     Data.Module2300Alarm.Enum2300Alarm.LoLimit2, _
                     Data.Module2300Alarm.Enum2300Alarm.LogicOff2, _
                     Data.Module2300Alarm.Enum2300Alarm.LogicOn2, _
                     Data.Module2300Alarm.Enum2300Alarm.LogicStatus0, _
                     Data.Module2300Alarm.Enum2300Alarm.LogicStatus1, _
                     Data.Module2300Alarm.Enum2300Alarm.LogicStatus2, _
                     Data.Module2300Alarm.Enum2300Alarm.LogicStatus3, _
                     Data.Module2300Alarm.Enum2300Alarm.LogicStatus4, _
                     Data.Module2300Alarm.Enum2300Alarm.LogicStatus5, _
                     Data.Module2300Alarm.Enum2300Alarm.LogicStatus6, _
                     Data.Module2300Alarm.Enum2300Alarm.LogicStatus7, _
                     Data.Module2300Alarm.Enum2300Alarm.LogicStatus8, _
                     Data.Module2300Alarm.Enum2300Alarm.LogicStatus9
                    ' LoLimit2 from a Class2342 module leaves the second level blank; all other
                    ' listed types write the level.
                    If TypeOf Member.Parent Is Class2342 AndAlso a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.LoLimit2 Then
                        CSVData &= "," '不要項目なので常に空白,
                    Else
                        CSVData &= "," & a.AlarmLevel.ToString
                    End If
                Case Else
                    CSVData &= ","
            End Select

            Select Case (a.AlarmType)
                ' First-stage and pre-limit types fill the first level column instead; the two
                ' type sets do not overlap, so a row fills at most one level column.
                Case Data.Module2300Alarm.Enum2300Alarm.HiLimit1, _
                     Data.Module2300Alarm.Enum2300Alarm.LoLimit1, _
                     Data.Module2300Alarm.Enum2300Alarm.LogicOff1, _
                     Data.Module2300Alarm.Enum2300Alarm.LogicOn1, _
                     Data.Module2300Alarm.Enum2300Alarm.PreHiLimit, _
                     Data.Module2300Alarm.Enum2300Alarm.PreLoLimit
                    CSVData &= "," & a.AlarmLevel.ToString
                Case Else
                    CSVData &= ","
            End Select

            ' Logic members have no unit.
            If Member.IsLogic Then
                CSVData &= ","
            Else
                CSVData &= "," & Member.UnitWithoutExp
            End If

            Dim TempTriggerFactor As String 'mod 20141202 
            If a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.WaveTriggered Then
                ' Only wave-triggered alarms reach this cast, which needs this module to be a
                ' Class2321.
                TempTriggerFactor = CType(Me, Class2321).GetTriggerTypeString(a.WaveTriggerType, True, Member.MeasMemberIndex, FLT_MAX)
                CSVData &= "," & TempTriggerFactor
            Else
                CSVData &= ","
            End If

            CSVData &= "," & CInt(a.AlarmType).ToString

            Select Case a.AlarmType '0xffを上記の類の条件抑止に利用してはいけない
                Case Data.Module2300Alarm.Enum2300Alarm.WaveTriggered '20140703 
                    ' Appends the 1-based position of every recorded member sharing the trigger
                    ' member's dependent channel index, so one row can list several positions.
                    Dim MemberIndexList As ClassMeasMember() = Me.RecMember(-1)
                    Dim TriggerChDependentIndex As Integer = Class2321.GetDependentCHIndex(Member)
                    For iRec As Integer = 0 To MemberIndexList.GetUpperBound(0)
                        If Class2321.GetDependentCHIndex(MemberIndexList(iRec)) = TriggerChDependentIndex Then
                            CSVData &= "," & (iRec + 1).ToString
                        End If
                    Next
                Case Else
                    Dim MemberIndexList As ClassMeasMember() = Me.RecMember(-1)
                    For iRec As Integer = 0 To MemberIndexList.GetUpperBound(0)
                        ' Matches by reference and appends every position where the alarm member
                        ' occurs.
                        If a.AlarmMember Is MemberIndexList(iRec) Then
                            CSVData &= "," & (iRec + 1).ToString
                        End If
                    Next
            End Select
        End If

        Return CSVData
    End Function
#End Region

    Public Overridable Sub CopyPCAlarmToIntAlarm()

        For Each Setting As ModuleMeasMember.ClassMeasMemberSetting In Me.MeasMemberSetting
            ' Only members whose PC alarm is enabled overwrite their internal alarm; the others
            ' keep their internal alarm unchanged.
            If Setting.Alarm.Enabled Then
                With Setting.Alarm
                    Setting.IntAlarm.Enabled = .Enabled
                    Setting.IntAlarm.HiValue = .HiValue
                    Setting.IntAlarm.LoValue = .LoValue
                    Setting.IntAlarm.FilterWidth = .FilterWidth

                End With
            End If
        Next

        '2260シリーズは警報対象バージョンが別の値 
        If Me.ModuleType = 5 Or _
           Me.ModuleType = 13 Then
            ' &HE6 is 230, which passes IsAlarmNewVersion's 229 threshold, and DataEnabled makes
            ' Version report it.
            Identity.Version = &HE6
            Identity.DataEnabled = True
        End If


        ' Applies the changed settings, then saves the module file.
        Me.SetMeasMember(Me.MeasMemberSetting)

        Me.SaveFile()
    End Sub

#Region "設定の捨て撃ち実装"
    Public Function GetListOfModuleSettings() As List(Of H2300.I2300ClassData)
        Dim DataList As New List(Of H2300.I2300ClassData)
        ' The record always comes first, converted to the module form, followed by whatever the
        ' subclass returns.
        DataList.Add(H2300.To2300Record(Record))
        Dim InList As List(Of H2300.I2300ClassData) = Me._GetListOfModuleSettings()
        For index As Integer = 0 To InList.Count - 1
            DataList.Add(InList(index))
        Next
        Return DataList
    End Function

    Public Sub GetListOfModuleSettingsCommand(ByRef ClassIDList As List(Of Byte), ByRef InstIDList As List(Of Byte))
        ClassIDList = New List(Of Byte)
        InstIDList = New List(Of Byte)
        ' The lists are replaced, not appended to; they start with class &H66 and instance 1, and
        ' the subclass hook adds its entries after.
        ClassIDList.Add(&H66)
        InstIDList.Add(&H1)
        Me._GetListOfModuleSettingsCommand(ClassIDList, InstIDList)
    End Sub
#End Region

End Class
