' Base class for logger modules that keeps a device record (Record) and an identity (Identity) and
' syncs them with the physical unit through the parent communication module. Sync starts with
' reading the identity, which sets the version. Most feature checks normalise that version and
' compare it with a threshold. Asynchronous binary commands are sent one at a time: CommRes_smcc
' and the stored callback mark a send in progress until SendCompleted clears them. A shared
' command list is loaded lazily from a tab-separated file for combo boxes. Alarm collection
' settings persist as an XML file per module, and alarm events are appended to per-day CSV files.
#Region "インポート"
Imports System.IO
#End Region

''' <summary>ロガーモジュールの基底クラス</summary>
Public MustInherit Class Class_LoggerBase
    Inherits ClassMeasModule

    ''' <summary>内部機器記録データ</summary>
    Protected Record As New H2300.ClassRecord
    ''' <summary>モジュール情報</summary>
    Protected Identity As New H2300.ClassModuleIdentity

    ''' <summary>非同期コマンド送信完了時のコールバック</summary>
    Private CallBackDelegate_Completed As Brilavel.SmartSite.Lib.ModuleSystem.Delegate_ArgumentIsInteger
    ''' <summary>非同期コマンド送信用の通信リソース</summary>
    Private CommRes_smcc As Object

    ''' <summary>
    ''' Size of the enabled-member bitmap returned by RecMemberEnabledInfo: 64 bytes give 512 bits,
    ''' one per member position.
    ''' </summary>
    Private Const MAX_INFO_BYTE As Integer = 64

    ''' <summary>
    ''' Alarm collection state, built in InitAlarmCollect and then replaced or persisted only
    ''' through AlarmCollectSetting and SaveAlarmCollectSetting.
    ''' </summary>
    Private m_AlarmCollectSetting As Module2300MeasModule.ClassAlarmCollectSetting
    ''' <summary>
    ''' Guards m_AlarmCollectSetting so the property setter's replace-and-serialize and the getter's
    ''' clone do not interleave.
    ''' </summary>
    Private ReadOnly m_AlarmCollectSettingLock As New Object

    ''' <summary>クラスID読み込み処理</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public MustOverride ReadOnly Property MonitorClassID As Integer

    ''' <summary>記録時データクラスIDを取得</summary>
    ''' <param name="RecordMode">記録モード</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public MustOverride ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer

    ''' <summary>即値記録モジュールだけか</summary>
    ''' <value></value>
    ''' <returns></returns>
    Public MustOverride ReadOnly Property IsRecModeInstOnly() As Boolean

    ''' <summary>
    ''' The base constructor runs first, so Parent, ID and RecordStartDate are already available
    ''' when InitAlarmCollect builds the settings file name and start time.
    ''' </summary>
    Public Sub New(ByVal Manager As ClassModuleManager, ByVal arg_ModuleType As Integer, ByVal arg_ModuleID As Integer, ByVal arg_ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        MyBase.New(Manager, arg_ModuleType, arg_ModuleID, arg_ComModule, fNewCreate)
        ' Keeps the upper 40 bits of the current timestamp and clears the low 24 bits, so two
        ' loggers created at nearly the same moment still differ through the bits added next.
        Identity.InternalID = Now.ToBinary And &HFFFFFFFFFF000000L
        ' Packs the communication ID, module ID and module type into the cleared low bytes.
        ' Example: ComID 2, ModuleID 3, ModuleType 5 adds 0x020305. Each value fits in its own
        ' byte only while it is below 256.
        Identity.InternalID += (arg_ComModule.ComID << 16) + (arg_ModuleID << 8) + arg_ModuleType
        ' fNewCreate decides whether an existing alarm settings file is read.
        InitAlarmCollect(fNewCreate)
    End Sub

    ''' <summary>
    ''' Drops the record and identity objects. Any later access to the properties that read them
    ''' would fail.
    ''' </summary>
    Protected Overrides Sub DisposeFunc()
        Record = Nothing
        Identity = Nothing
    End Sub

    ''' <summary>
    ''' Removes the per-module alarm settings XML when the module is removed, except inside the map
    ''' editor. A failed delete is only logged, so removal still goes ahead.
    ''' </summary>
    Protected Overrides Sub RemoveFunc()
        If Not SystemManager.InMapEditor Then
            Try
                IO.File.Delete(GetAlarmSettingFileName())
            Catch ex As Exception
                Brilavel.SmartSite.Lib.ModuleSystem.ClassLog.OutLog(GetAlarmSettingFileName() & ": " & ex.Message, 900)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sealed so that every logger reports the identity's ID, which the constructor derived from
    ''' time and address.
    ''' </summary>
    Public NotOverridable Overrides ReadOnly Property InternalID As Long
        Get
            Return Identity.InternalID
        End Get
    End Property

    ''' <summary>
    ''' Overwrites the ID generated in the constructor, for example when a stored module is
    ''' restored.
    ''' </summary>
    Public NotOverridable Overrides Sub SetInternalID(ByVal id As Long)
        Identity.InternalID = id
    End Sub

    ''' <summary>
    ''' Returns 0 until an identity has been read or written. Every version check in this class then
    ''' fails, because none of them accepts 0.
    ''' </summary>
    Public NotOverridable Overrides ReadOnly Property Version As Integer
        Get
            If Identity.DataEnabled Then
                Return Identity.Version
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loggers always report that settings must be sent.
    ''' </summary>
    Public NotOverridable Overrides ReadOnly Property IsNeedSendSetting As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Reads the identity as it stands and does not check DataEnabled, unlike Version.
    ''' </summary>
    Public ReadOnly Property ModelBranchNo As Integer
        Get
            Return Identity.ModelBranchNo
        End Get
    End Property

    ''' <summary>
    ''' Marks the identity valid so Version starts returning Ver, then persists the module.
    ''' </summary>
    Public Sub WriteVersion(ByVal Ver As Integer)
        Identity.Version = Ver
        Identity.DataEnabled = True
        SaveFile()
    End Sub

#Region "呼び出し元から呼ばれる読み書き関数"

    ''' <summary>設定を実機に送信する</summary>
    ''' <param name="CommRes"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        ' Results follow the code's convention that 1 means success; any other value is passed
        ' back to the caller unchanged.
        Dim Result As Integer

        ' The device identity is read straight into Identity before the record is sent, so the
        ' local version always reflects the unit being configured.
        Result = H2300.RecvFrom2300_ModuleIdentity(CType(Me, SysDefine.IModule), CommRes, Identity)
        If Result <> 1 Then Return Result

        ' Sends the locally held record; the device values are not merged first.
        Result = SendTo2300_Record(CommRes, Record)

        Return Result
    End Function

    ''' <summary>設定値を比較</summary>
    ''' <param name="CommRes">通信パス</param>
    ''' <param name="fToPC">RECORDが異なっている場合、Trueなら実機へ送信し、FalseならPC側へ取り込む</param>
    ''' <param name="fResultSame">すべて設定比較の結果同じなら、true. 異なる設定があればfalse.</param>
    ''' <returns></returns>
    ''' <remarks>IDENTITY,RECORDを比較する。</remarks>
    Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
        ' Returns 1 on success; otherwise the first failing step's result. fResultSame is only
        ' assigned after both reads succeed.
        Dim Result As Integer
        Dim fEnableVer As Boolean = False

        ' Read into a separate object first, so the local identity is replaced and saved only when
        ' it is invalid or its version differs.
        Dim RealIdentity As New H2300.ClassModuleIdentity
        Result = H2300.RecvFrom2300_ModuleIdentity(CType(Me, SysDefine.IModule), CommRes, RealIdentity)
        If Result <> 1 Then Return Result

        '識別情報を比較
        If Identity.DataEnabled = False OrElse Identity.Version <> RealIdentity.Version Then
            ' Persisting here means a version change is remembered even if the record comparison
            ' below fails.
            Identity.CopyFrom2300(RealIdentity)
            SaveFile()
        End If

        ' Device-side record, compared with the local one after the run-state fields are aligned.
        Dim r As New H2300.Class2300Record
        Result = RecvFrom2300_Record(CommRes, r)
        If Result <> 1 Then Return Result

        ' Versions of 900 and above are shifted down by 700 before comparing, so 934 is treated as
        ' 234. The same normalisation appears in every version check below.
        Dim Version As Integer = Identity.Version
        If Version >= 900 Then
            Version -= 700
        End If
        If Version >= 234 Then
            If r.reserved1 = 0 Then
                fEnableVer = True
            End If
        End If

        '動作設定のみの比較を行うため、以下のパラメータについては機器内データをコピー
        Dim r2300 As H2300.Class2300Record = H2300.To2300Record(Record)
        ' Start time, stop time, record state and reserved1 are copied from the local record, so
        ' only operational settings take part in the byte comparison.
        r.start_time = r2300.start_time
        r.stop_time = r2300.stop_time
        r.rec_state = r2300.rec_state
        r.reserved1 = r2300.reserved1

        '配列を比較
        If H2300.CompMemory(r, r2300) Then
            ' Matching records leave the local record untouched; a resend can still happen through
            ' fEnableVer.
            fResultSame = True
        Else
            fResultSame = False

            ' When fToPC is True the local record wins and is pushed to the device, and the method
            ' returns that send's result without the fEnableVer step.
            If fToPC Then
                Return SendTo2300_Record(CommRes, Record)
            End If
            ' Otherwise the device's settings are imported into the local record. Because r now
            ' carries the local run-state fields, start, stop and state stay as they were locally.
            ToPCRecord(r, Record)
        End If

        ' Even after an import, the record is resent when the version rule above fired.
        If fEnableVer Then
            Return SendTo2300_Record(CommRes, Record)
        End If

        Return Result
    End Function

    ''' <summary>設定と実測値を実機より読み込む</summary>
    ''' <param name="CommRes">通信パス</param>
    ''' <returns></returns>
    ''' <remarks>IDENTITY,RECORDを読み込む。</remarks>
    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        ' Unlike SettingCheck, this overwrites Identity without saving and without comparing
        ' versions.
        Dim Result As Integer

        ' IDENTITYの読み込み
        Result = H2300.RecvFrom2300_ModuleIdentity(CType(Me, SysDefine.IModule), CommRes, Identity)
        ' On identity failure the record is not read at all.
        If Result <> 1 Then Return Result

        ' RECORDの読み込み実機 → PC
        Dim r As New H2300.Class2300Record
        ' The local record changes only when the read returns 1; a failed read leaves it as it
        ' was.
        Result = RecvFrom2300_Record(CommRes, r)
        ' Conversion through ToPCRecord applies the instantaneous-only rule for record_mode.
        If Result = 1 Then ToPCRecord(r, Record)

        Return Result
    End Function

    ''' <summary>レコードを実機に送信する</summary>
    ''' <param name="CommRes">通信パス</param>
    ''' <param name="SendRecord">送信レコード</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function SendTo2300_Record(ByVal CommRes As Object, ByVal SendRecord As H2300.ClassRecord) As Integer
        ' Sends whichever record the caller passes in, which need not be this module's own Record.
        Return H2300.SendTo2300_Record(Me, CommRes, SendRecord)
    End Function

    ''' <summary>レコードを実機に送信する</summary>
    ''' <param name="CommRes">通信パス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SendTo2300_Record(ByVal CommRes As Object) As Integer
        ' Public form that always sends this module's own Record.
        Return H2300.SendTo2300_Record(Me, CommRes, Record)
    End Function

    ''' <summary>実機より外部記録情報を読み込む</summary>
    ''' <param name="CommRes">通信パス</param>
    ''' <param name="r">記録情報</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function RecvFrom2300_Record(ByVal CommRes As Object, ByRef r As H2300.Class2300Record) As Integer
        ' In simulation mode no device is contacted: the local record is converted and reported as
        ' a success, so comparisons against it always match.
        Dim ParentComModule As H2300.I2300ComModule

        ' Result 1 here mimics a successful device read.
        If Brilavel.SmartSite.Lib.ModuleSystem.SIMULATION Then
            r = H2300.To2300Record(Record)
            Return 1
        End If

        ' Requires the parent to implement the communication interface; the cast fails otherwise.
        ParentComModule = CType(Parent, H2300.I2300ComModule)

        Dim ClassData As H2300.I2300ClassData = r
        ' Reads every attribute of the record class, instance 1, for this module ID through the
        ' parent.
        Dim RstTmp As Integer = ParentComModule.GetAttributeAll(CommRes, ClassData, ModuleID, 1)

        If RstTmp = 1 Then
            r = CType(ClassData, H2300.Class2300Record)
            ' Instantaneous-only modules get record_mode 0 whatever the device reports, so later
            ' comparisons do not see a mode difference.
            If IsRecModeInstOnly() Then
                r.record_mode = CType(0, H2300.EnumRecordMode)
            End If
        End If
        Return RstTmp
    End Function

    ''' <summary>測定クリアコマンドを送信する</summary>
    ''' <param name="CallBackDelegate">完了時に呼ばれるデリゲードメソッド</param>
    ''' <returns>送信できた場合true,既に送信中でできなかった場合false</returns>
    ''' <remarks>実行中のモジュールに対し測定クリアコマンドを送信する非同期処理<br></br>
    '''          CallBackDelegateは処理が完了した際に呼ばれる関数へのデリゲード<br></br>
    '''          この処理中は基本通信メソッド(GetAttributeなど）は使用できなくなります<br></br>
    '''          また、通信タイムアウト時間は通常通信の約４倍になります</remarks>
    Public Function SendMeasClearCommand(ByVal CallBackDelegate As Brilavel.SmartSite.Lib.ModuleSystem.Delegate_ArgumentIsInteger) As Boolean
        'コマンド：AB 01
        Dim Command() As Byte = {&H5, &HAB, &H1}
        ' The command bytes are passed through unchanged to SendBinaryCommand, which does the busy
        ' check and the callback wiring.
        Return SendBinaryCommand(CallBackDelegate, Command)
    End Function

    ''' <summary>指定されたバイナリコマンドを送信する</summary>
    ''' <param name="CallBackDelegate">完了時に呼ばれるデリゲードメソッド</param>
    ''' <param name="Command">送信するバイナリコマンド</param>
    ''' <returns>送信できた場合true,既に送信中でできなかった場合false</returns>
    ''' <remarks>実行中のモジュールにバイナリコマンドを送信する非同期処理<br></br>
    '''          CallBackDelegateは処理が完了した際に呼ばれる関数へのデリゲード<br></br>
    '''          この処理中は基本通信メソッド(GetAttributeなど）は使用できなくなります<br></br>
    '''          また、通信タイムアウト時間は通常通信の約４倍になります</remarks>
    Public Function SendBinaryCommand(ByVal CallBackDelegate As Brilavel.SmartSite.Lib.ModuleSystem.Delegate_ArgumentIsInteger, _
                                     ByVal Command() As Byte) As Boolean
        ' The parent must be a Class235x; the cast runs before any guard, so a different parent
        ' fails even when the send would be refused anyway.
        Dim ParentModule235x As Class235x = CType(Parent, Class235x)

        ' A non-Nothing resource means a send is still in progress; SendCompleted clears it, so
        ' only one command per module is in flight.
        If Not CommRes_smcc Is Nothing Then Return False
        If CallBackDelegate Is Nothing Then Return False
        ' The system manager must also grant asynchronous use of the parent. On refusal nothing is
        ' stored, so a later call can try again.
        If SystemManager.StartAsyncComm(ParentModule235x) = False Then Return False

        CallBackDelegate_Completed = CallBackDelegate
        ' SendCompleted is registered as the completion handler for the opened resource; the
        ' callback is stored first so it is present when completion fires.
        CommRes_smcc = ParentModule235x.OpenComm(AddressOf SendCompleted)
        'コマンド送信（通信リソースは、オープンしてあるものを使用する）
        ParentModule235x.SendAny(CommRes_smcc, ModuleID, Command)
        ' True only means the command was queued; the outcome arrives later as the Status passed
        ' to the callback.
        Return True
    End Function

    '****************************************************************
    '機能  ：非同期コマンド送信完了時
    '****************************************************************
    Private Sub SendCompleted(ByVal sender As Object, ByVal Args As Object, ByVal Status As Integer)
        ' Runs on the communication thread when the asynchronous send finishes, with Status being
        ' the value forwarded to the caller.
        Dim callback As Brilavel.SmartSite.Lib.ModuleSystem.Delegate_ArgumentIsInteger

        ' The resource is closed and cleared before the callback runs, so the callback can start
        ' another SendBinaryCommand straight away.
        Me.CloseComm(CommRes_smcc)
        CommRes_smcc = Nothing

        ' Copied to a local and cleared so the stored delegate is released even if the callback
        ' throws.
        callback = CallBackDelegate_Completed
        CallBackDelegate_Completed = Nothing
        ' Releases the async grant taken in SendBinaryCommand; without it, StartAsyncComm for this
        ' parent would keep refusing.
        SystemManager.CompletedAsyncComm(CType(Parent, Class235x))
        '結果をコールバック関数にて通知
        '(通信スレッドより呼ばれるので、フォーム側でInvokeRequire処理をしておく必要がある) 
        callback.Invoke(Status)
    End Sub

    '-------------------------------------------------------------------------
    ' コマンドリストの初期化と取得
    ' (非同期通信メソッドは別スレッドになるため、コンフリクトしないよう
    '　コマンドの送信は単一スレッドからの要求にする必要がある)
    '-------------------------------------------------------------------------
    ''' <summary>2300CommandListのコマンドリストを生成する</summary>
    ''' <remarks>2300CommandListのコマンドリスト、sort順序リストを生成する</remarks>
    Private Shared Sub InitCommandList()
        ' The list is built once per process. After a failed load it stays empty rather than
        ' Nothing, so the file is not read again.
        If Not CommandList Is Nothing Then Exit Sub '既に初期化済み

        ' Created before reading so the lookup functions see an empty list, not Nothing, during
        ' and after a failed load.
        CommandList = New List(Of Class2300Command)

        Dim fLoadSuccess As Boolean = False
        Dim sr As StreamReader = Nothing

        Try
            Dim fVer2 As Boolean = False
            Dim CommandFileName As String = Brilavel.SmartSite.Lib.ModuleSystem.AppPathYen & "DefineFiles" & "\Command\" & "2300BinCommand.txt"
            ' The file is read as Shift_JIS, so display names must be stored in that encoding.
            sr = New StreamReader(CommandFileName, System.Text.Encoding.GetEncoding("shift_jis"))
            ' The first tab field must be the header text (case-insensitive). With exactly two
            ' fields the second must be Ver2. With more than two, the file is read in the version
            ' 1 layout.
            Dim strArr() As String = Split(sr.ReadLine, vbTab)
            If String.Compare(strArr(0), "2300 Binary Command File", True) <> 0 Then
                Exit Try
            End If
            If strArr.Length = 2 Then
                If String.Compare(strArr(1), "Ver2", True) <> 0 Then
                    Exit Try
                Else
                    fVer2 = True
                End If
            End If
            Dim DefaultIndex As Integer = 0
            Dim DispIndex As Integer = 0

            ' Any malformed line leaves the Try early with fLoadSuccess still False, which
            ' discards everything read so far; one bad line empties the whole list.
            Do Until sr.EndOfStream = True
                Dim line As String = sr.ReadLine

                ' Empty lines and lines starting with an apostrophe are skipped and do not advance
                ' DefaultIndex.
                If line.Length > 0 AndAlso line.Chars(0) <> "'"c Then
                    Dim DispName As String
                    Dim Commands As New List(Of Byte())
                    strArr = Split(line, vbTab)
                    Dim startIndex As Integer
                    If Not fVer2 Then
                        If strArr.Length <> 2 Then Exit Try
                        DispIndex = DefaultIndex
                        DispName = strArr(0)
                        startIndex = 1
                    Else
                        If strArr.Length < 3 Then Exit Try
                        If Integer.TryParse(strArr(0), DispIndex) = False Then Exit Try
                        DispName = strArr(1)
                        startIndex = 2
                    End If

                    ' Each remaining field is one command: surrounding quotes are trimmed, values
                    ' are split on single spaces, and each value is converted with CByte. A value
                    ' outside 0–255 throws and empties the list.
                    For index2 As Integer = startIndex To strArr.GetUpperBound(0)
                        Dim Command As String = strArr(index2).Trim(""""c)
                        Dim CommandValues() As String = Split(Command, " ")
                        Dim ByteCommand(CommandValues.GetUpperBound(0)) As Byte
                        For index3 As Integer = 0 To CommandValues.GetUpperBound(0)
                            ByteCommand(index3) = CByte(CommandValues(index3))
                        Next
                        Commands.Add(ByteCommand)
                    Next
                    ' DefaultIndex, the zero-based position among accepted lines, becomes
                    ' CommandIndex; DispIndex only affects sorting.
                    CommandList.Add(New Class2300Command(DispName, Commands, DefaultIndex, DispIndex))

                    DefaultIndex += 1
                End If
            Loop
            ' Reached only when every line was accepted.
            fLoadSuccess = True
        Catch ex As Exception
            Brilavel.SmartSite.Lib.ModuleSystem.ClassLog.OutLog(ex.Message, 900)
        Finally
            If Not sr Is Nothing Then
                sr.Close()
                sr.Dispose()
            End If
        End Try
        ' All or nothing: partial results never stay in the list.
        If fLoadSuccess = False Then
            CommandList.Clear()
        End If
    End Sub

    ''' <summary>表示用2300CommandListのコマンドリストを取得</summary>
    ''' <returns></returns>
    ''' <remarks>2300コンボの表示用にソートされた2300CommandListのコマンドリストを取得する。
    ''' (戻りのListは操作しても、内部リストには反映されません)</remarks>
    Public Shared Function Get2300CommandListForDisplay() As List(Of Class2300Command)
        ' Loads the list on first use, unlike the two index lookups below.
        InitCommandList()
        Dim DisplayList As New List(Of Class2300Command)(CommandList.ToArray)
        ' Sorts by DisplayIndex through Class2300Command.CompareTo. The copy has its own order,
        ' but its items are the same objects held in the shared list.
        DisplayList.Sort()
        Return DisplayList
    End Function

    ''' <summary>表示用2300CommandListのコマンドリストに対応する件数のカウントを返す</summary>
    ''' <returns></returns>
    ''' <remarks>2300CommandListの表示順の件数と、カウント番号の対応を返す</remarks>
    Public Shared Function Get2300CommandDisplayIndex(ByVal CommandIndex As Integer) As Integer
        ' CommandIndex is zero-based here. -1 covers a list that is not yet loaded and any
        ' out-of-range index.
        If CommandList Is Nothing OrElse CommandIndex < 0 OrElse CommandList.Count <= CommandIndex Then
            Return -1
        End If
        Return CommandList(CommandIndex).DisplayIndex
    End Function

    ''' <summary>表示用2300CommandListのコマンドリストに対応する件数のカウントを逆引きする</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Get2300CommandCommandIndex(ByVal DisplayIndex As Integer) As Integer
        '逆引き
        If CommandList Is Nothing Then Return -1
        For Each C As Class2300Command In CommandList
            ' This lookup does not load CommandList; before it is loaded the result is -1.
            ' With duplicate display indexes, the first command in file order wins.
            If C.DisplayIndex = DisplayIndex Then
                ' The returned index is zero-based; SendRegisteredCommand expects it plus one.
                Return C.CommandIndex
            End If
        Next
        Return -1
    End Function

    ''' <summary>2300CommandListのコマンドを送信する</summary>
    ''' <param name="CallBackDelegate">完了時に呼ばれるデリゲードメソッド</param>
    ''' <param name="CommandNo">コマンドリストのコマンドインデックス</param>
    ''' <param name="SendNo">コマンドリストのコマンド内送信インデックス</param>
    ''' <returns></returns>
    ''' <remarks>実行中のモジュールに2300CommandListに記録されたコマンドを送信する非同期処理<br></br>
    '''          CallBackDelegateは処理が完了した際に呼ばれる関数へのデリゲード<br></br>
    '''          この処理中は基本通信メソッド(GetAttributeなど）は使用できなくなります<br></br>
    '''          また、通信タイムアウト時間は通常通信の約４倍になります</remarks>
    Public Function SendRegisteredCommand(ByVal CallBackDelegate As Brilavel.SmartSite.Lib.ModuleSystem.Delegate_ArgumentIsInteger, _
                                          ByVal CommandNo As Integer, ByVal SendNo As Integer) As Boolean
        ' CommandNo and SendNo are both one-based. Example: CommandNo 2, SendNo 1 sends the first
        ' command of the second entry in file order. Out-of-range values return False without
        ' touching communication.
        InitCommandList()
        ' An empty list, from a failed load, rejects every number.
        If CommandNo < 1 OrElse CommandNo > CommandList.Count Then Return False
        If SendNo < 1 OrElse SendNo > CommandList(CommandNo - 1).Commands.Count Then Return False
        Return Me.SendBinaryCommand(CallBackDelegate, CommandList(CommandNo - 1).Commands(SendNo - 1))
    End Function

    ''' <summary>2300CommandListの登録数を返す</summary>
    ''' <param name="CommandNo">コマンドリストのコマンドインデックス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetRegisteredCommandSendCount(ByVal CommandNo As Integer) As Integer
        ' Returns 0 both for an unknown command number and for an empty list.
        InitCommandList()
        If CommandNo < 1 OrElse CommandNo > CommandList.Count Then Return 0
        Return CommandList(CommandNo - 1).Commands.Count
    End Function

    ''' <summary>実機記録情報をPC記録情報に変換</summary>
    ''' <param name="Source">実機記録情報</param>
    ''' <param name="Pc">PC記録情報</param>
    ''' <remarks></remarks>
    Protected Sub ToPCRecord(ByVal Source As H2300.Class2300Record, ByVal Pc As H2300.ClassRecord)
        '2300用からPC用に拡張
        With Pc
            ' Device time fields are converted to dates; every other field copies across, except
            ' record_mode, which is forced to 0 for instantaneous-only modules.
            .StartDate = H2300.ToDate(Source.start_time)
            .StopDate = H2300.ToDate(Source.stop_time)
            .rec_state = Source.rec_state
            .rec_interval = Source.rec_interval
            If IsRecModeInstOnly() Then
                .record_mode = CType(0, H2300.EnumRecordMode)
            Else
                .record_mode = CType(Source.record_mode, H2300.EnumRecordMode)
            End If
            .MemoryFullStop = H2300.ToVbBool(Source.memory_full)
            ' Bit 7 (value 128) of bit_field carries the alarm-at-record-interval flag. For
            ' example, bit_field 0x81 sets it and 0x01 does not.
            .AlarmAtRecInterval = (Source.bit_field And 128) <> 0
        End With
    End Sub

    ''' <summary>内蔵メモリが空き容量不足時 手動クリア機能 対応バージョンか</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsEnabledIntegManualResetVersion() As Boolean
        Get
            ' After normalisation, types 3 and 5 need 236 and type 13 needs 239. Example: Version
            ' 939 becomes 239, which qualifies a type 13 module. All other types never qualify.
            Dim Ver As Integer = Version
            If Ver >= 900 Then
                Ver -= 700
            End If

            ' Each supported type falls through to True once its threshold is met.
            Select Case ModuleType
                Case 3
                    If Ver < 236 Then Return False
                Case 5
                    If Ver < 236 Then Return False
                Case 13
                    If Ver < 239 Then Return False
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

#End Region

#Region "記録開始までの設定関連"

    ''' <summary>記録時間隔</summary>
    ''' <returns>秒</returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property RecIntervalSec() As Integer
        Get
            ' Converts the stored interval code into seconds; MakeRecDummyData divides a day by
            ' this value.
            Return H2300.GetIntervalSec(Record.rec_interval)
        End Get
    End Property

    ''' <summary>記録モード</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RecordMode() As Integer
        Get
            Return Record.record_mode
        End Get
    End Property

    ''' <summary>アラームデータを保存するか</summary>
    ''' <returns></returns>
    ''' <remarks>Record.SaveAlarmの値を基本値とする</remarks>
    Public ReadOnly Property IsRecordSaveAlarm() As Boolean
        Get
            ' A ModuleType 14 logger under a ModuleType 16 parent defers to the parent's answer
            ' and ignores its own SaveAlarm flag; every other case returns the record's flag.
            If ModuleType = 14 _
                AndAlso Parent.ModuleType = 16 Then
                ' 2321DAEXが2354に挿されている時、外部記録中の2354にアラーム保存機能が無い場合、
                ' 2321はアラームデータを保存するかを2354に依存する
                Dim parent2354 As Class2354 = CType(Parent, Class2354)
                If parent2354.Is2354AlarmDataSaveFor2321(False) = True Then                             '外部記録中の2354のアラーム有無
                    Return True
                Else
                    Return False
                End If
            End If
            Return Record.SaveAlarm
        End Get
    End Property

    ''' <summary>記録クラスサイズ</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RecClassSize(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            ' Size comes from the class ID for the mode plus the number of rows in that mode's
            ' member comment table; -1 passes through to both members.
            Return H2300.GetClassSize(RecClassID(RecordMode), RecMemberComment(RecordMode).GetLength(0))
        End Get
    End Property

    ''' <summary>記録設定</summary>
    ''' <param name="s">記録設定</param>
    ''' <remarks></remarks>
    Public NotOverridable Overrides Sub SetRecordSetting(ByVal s As ModuleRecord.ClassRecordSetting)
        ' Interval and mode are applied only for common settings. Dates, memory-full stop and
        ' alarm saving are always applied.
        With s.Setting
            If .Common Then
                Record.rec_interval = .CommonInterval

                If IsRecModeInstOnly() Then
                    Record.record_mode = CType(0, H2300.EnumRecordMode)
                Else
                    Record.record_mode = CType(.CommonRecMode, H2300.EnumRecordMode)
                End If
            End If

            Record.StartDate = .RecStartDate
            Record.StopDate = .RecStopDate

            Record.MemoryFullStop = .MemoryFullStop
            ' Alarm saving is stored as False on firmware below normalised version 229, whatever
            ' the request.
            Record.SaveAlarm = .SaveAlarm And IsAlarmNewVersion()
        End With
    End Sub

    ''' <summary>記録設定の開始日時、停止日時を初期化する</summary>
    ''' <remarks></remarks>
    Public Sub InitRecordSetting_StartStopDate()
        ' MinValue is the value these fields hold when no start or stop date is set.
        Record.StartDate = DateTime.MinValue
        Record.StopDate = DateTime.MinValue
    End Sub

#End Region

#Region "記録開始中の処理"

    ''' <summary>
    ''' Maps record mode to the number of attribute groups: mode 0 gives 1, mode 1 gives 3, mode 2
    ''' gives 4. GetRecMember repeats the member list once per group.
    ''' </summary>
    Protected Function GetRecModeGroupCount(ByVal mode As Integer) As Integer
        Dim modeArr() As Integer =
            New Integer() {1, 3, 4}
        ' An out-of-range mode raises an assertion; if execution continues, the array index then
        ' throws.
        If mode < 0 Or mode > modeArr.GetUpperBound(0) Then
            Trace.Assert(False)
        End If

        Return modeArr(mode)
    End Function

    ''' <summary>測定・演算メンバーリスト取得関数</summary>
    ''' <param name="MemberList">測定・演算メンバーリスト</param>
    ''' <param name="AttrList">集計モード毎の表示属性</param>
    ''' <param name="rMode">記録モード</param>
    ''' <param name="fEnabledOnly">有効メンバーのみを返す場合、True</param>
    ''' <remarks></remarks>
    Protected Overloads Overrides Sub GetRecMember(ByVal MemberList As List(Of ClassMeasMember), ByVal AttrList As List(Of EnumRecAttribute), ByVal rMode As Integer, Optional ByVal fEnabledOnly As Boolean = True)
        'リストをクリアし,測定・演算リストを作成する
        'ロガーモジュールは,測定・演算をn倍して,
        'その結果に対して,瞬間値,ヒストリカル,積分,平均をメンバーに持っている

        If IsRecModeInstOnly() Then
            ' Instantaneous-only modules always use mode 0 (one group); otherwise -1 means the
            ' mode stored in the record.
            rMode = 0
        ElseIf rMode = -1 Then
            rMode = Record.record_mode
        End If

        ' The lists are appended to, not cleared, so callers pass fresh lists. Example: mode 2
        ' with 5 enabled members adds 20 entries, attributes 0 to 3 each repeated across the 5
        ' members, and the same member objects appear in every group.
        Dim tAttr As EnumRecAttribute
        For Attr As Integer = 0 To GetRecModeGroupCount(rMode) - 1
            '測定・演算,チャンネル順 にAttrListを登録
            For index As Integer = 0 To MeasMember.GetUpperBound(0)
                If fEnabledOnly = True And MeasMember(index).Enabled = False Then Continue For
                MemberList.Add(MeasMember(index))
                ' Attribute priority: logic members are always Logic, a type 3 module is always
                ' Integ, mode 0 is Inst; otherwise the group number is cast to the attribute.
                If MeasMember(index).IsLogic Then
                    tAttr = EnumRecAttribute.Logic
                ElseIf ModuleType = 3 Then
                    tAttr = EnumRecAttribute.Integ
                ElseIf rMode = 0 Then
                    tAttr = EnumRecAttribute.Inst
                Else
                    tAttr = CType(Attr, EnumRecAttribute)
                End If
                AttrList.Add(tAttr)
            Next
        Next
    End Sub

    ''' <summary>記録の測定値データを選択する</summary>
    ''' <param name="MeasAssmbly">測定値アセンブリ</param>
    ''' <returns>記録できる測定値データ群</returns>
    ''' <remarks></remarks>
    Public Overridable Function ChoiceRecMeasMember(ByVal MeasAssmbly As H2300.ClassMeasAssmbly) As Single()
        ' Returns Nothing when the data block was recorded with a different class ID than the
        ' current mode expects.
        If MeasAssmbly.ClassID <> RecClassID() Then Return Nothing
        Dim MemberBuf() As Single
        ' Sized to the current enabled-member count, which must match the number of enabled
        ' positions in the incoming block.
        ReDim MemberBuf(RecMemberCount() - 1)
        Dim MemberBufIndex As Integer = 0
        For index As Integer = 0 To MeasAssmbly.Meas.GetUpperBound(0)
            ' Meas is laid out group by group, so index Mod member count finds the owning member.
            ' Example: 3 members with the second disabled and 9 values keeps positions 0, 2, 3, 5,
            ' 6 and 8.
            If Me.MeasMember(index Mod Me.MeasMember.GetLength(0)).Enabled = False Then Continue For
            MemberBuf(MemberBufIndex) = MeasAssmbly.Meas(index)
            MemberBufIndex += 1
        Next
        Return MemberBuf
    End Function

    ''' <summary>総合書式に合わせてデータ変換</summary>
    ''' <param name="RecData">記録時データ</param>
    ''' <returns></returns>
    ''' <remarks>すべてのデータはStringとして扱われる</remarks>
    Public NotOverridable Overrides Function FormatRecMember(ByVal RecData() As Single) As String()
        ' Each value becomes text through its default conversion; if the conversion throws, the
        ' fixed zero string is used and the loop keeps going.
        Dim result(RecData.GetUpperBound(0)) As String
        'エラーの例：
        'Overflow 定格を超える被測定値が入力された場合
        'A/D Run ゼロアジャストの実行中
        For index As Integer = 0 To result.GetUpperBound(0)
            Try
                result(index) = RecData(index).ToString
            Catch ex As Exception
                result(index) = "0.0000E+00" '速度重視のエラー処理
            End Try
        Next
        Return result
    End Function

    ''' <summary>記録時データのダミーを作成</summary>
    ''' <param name="MakeDate">作成ダミー日付</param>
    ''' <param name="ForReport">ダミーデータを総合帳票出力用に作成するか(日付に依存し、値が異なる)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MakeRecDummyData(ByVal MakeDate As DateTime, ByVal ForReport As Boolean) As List(Of H2300.ClassMeasAssmbly)
        ' Builds one day of synthetic samples, one block per record interval.
        Dim Result As New List(Of H2300.ClassMeasAssmbly)
        ' Samples per day; a 60-second interval gives 1440 and a 3600-second interval gives 24.
        Dim Num As Integer = 86400 \ RecIntervalSec
        Dim NumChInstVal As Integer = RecMemberCount()

        If ForReport = False Then
            'ランダムな周期のサイン波生成
            Dim Period() As Integer
            ReDim Period(NumChInstVal - 1)
            Dim SinOffs() As Single
            ReDim SinOffs(NumChInstVal - 1)
            Dim Amp() As Single
            ReDim Amp(NumChInstVal - 1)

            ' The number of whole sine cycles per day is capped at 20 and at Num \ 12. Example: 24
            ' samples allow at most 2 cycles; with fewer than 12 samples the cap is 0.
            Dim PeriodDivNum As Integer = 20
            If Num \ 12 < PeriodDivNum Then PeriodDivNum = Num \ 12
            For index As Integer = 0 To Period.GetUpperBound(0)
                ' Cycles per channel are random from 1 up to the cap, the phase is random over one
                ' turn, and the amplitude is random from 10 to just under 31.
                Period(index) = CInt(RndVal(1, PeriodDivNum))
                SinOffs(index) = RndVal(0, CSng(2 * Math.PI))
                Amp(index) = RndVal(10, 30)
            Next

            For index As Integer = 0 To Num - 1
                Dim MeasAssmbly As New H2300.ClassMeasAssmbly
                ReDim MeasAssmbly.Meas(NumChInstVal - 1)
                For index2 As Integer = 0 To MeasAssmbly.Meas.GetUpperBound(0)
                    ' Sample value is amplitude × sin(2π × cycles × sample index / samples per day
                    ' + phase), so each channel completes whole cycles over the day.
                    MeasAssmbly.Meas(index2) = Amp(index2) * CSng(Math.Sin(2 * Math.PI * Period(index2) * index / Num + SinOffs(index2)))
                Next
                Result.Add(MeasAssmbly)
            Next
        Else
            'チャンネル毎に値の内容が異なる
            Dim OffsetNum As Integer = 0
            ' Report values repeat every 24 samples for hourly data and every 48 otherwise.
            If Num = 24 Then OffsetNum = 24 Else OffsetNum = 48

            ' One-based day of year: the first of January gives 1.
            Dim DayOfYear As Integer = CInt((MakeDate - New Date(MakeDate.Year, 1, 1)).TotalDays) + 1
            For index As Integer = 0 To Num - 1
                Dim MeasAssmbly As New H2300.ClassMeasAssmbly
                ReDim MeasAssmbly.Meas(NumChInstVal - 1)
                ' Deterministic report value. Example: year digit 3, day 45, sample 50 with
                ' OffsetNum 48 gives 300000 + 4500 + 2 = 304502; channel 1 adds 50000 for 354502.
                Dim Base As Double = CDbl((MakeDate.Year Mod 10) * 100000 + DayOfYear * 100 + index Mod OffsetNum)
                For index2 As Integer = 0 To MeasAssmbly.Meas.GetUpperBound(0)
                    MeasAssmbly.Meas(index2) = CSng(Base + 50000 * index2)
                Next
                Result.Add(MeasAssmbly)
            Next
        End If
        Return Result
    End Function
    '擬似的なランダム値をだす
    Private Function RndVal(ByVal Lower As Single, ByVal Upper As Single) As Single
        ' Rnd returns values in [0, 1), so the result lies in [Lower, Upper + 1). For example,
        ' RndVal(10, 30) gives 10 up to just under 31.
        Return CSng((Upper - Lower + 1) * Rnd() + Lower)
    End Function

    ''' <summary>記録測定メンバー有効チェック</summary>
    ''' <param name="RecordMode">記録モード</param>
    ''' <value></value>
    ''' <returns>多バイトデータ</returns>
    ''' <remarks>各メンバーに対し、区切り文字は入れたくなかったため</remarks>
    Public ReadOnly Property RecMemberEnabledInfo(Optional ByVal RecordMode As Integer = -1) As Byte()
        Get
            ' Rlist holds enabled members in record order; MeasMemberList holds all members in the
            ' same order, so a single forward walk can pair them.
            Dim Rlist As New List(Of ClassMeasMember)
            Dim MeasMemberList As New List(Of ClassMeasMember)
            Dim AttrList As New List(Of EnumRecAttribute)
            Dim rbuf() As Byte
            Dim index As Integer
            Dim count As Integer 'RecList用のカウンタ

            'MeasMemberListからEnabled=Trueの要素を抜き出したものをRlistと比較
            GetRecMember(MeasMemberList, AttrList, RecordMode, False)
            GetRecMember(Rlist, AttrList, RecordMode, True)

            ' Always 64 bytes; with no enabled members every byte stays zero.
            ReDim rbuf(MAX_INFO_BYTE - 1)
            If Rlist.Count = 0 Then Return rbuf

            ' At most 512 positions are encoded, one bit each.
            For index = 0 To CInt(IIf(MeasMemberList.Count > 512, 511, MeasMemberList.Count - 1))
                If MeasMemberList(index).Equals(Rlist(count)) Then
                    '有効データに一致している場合、Bitの対応番号を算出
                    Dim baseBit As Integer = CInt(index \ 8)
                    rbuf(baseBit) = CByte(rbuf(baseBit) Or 1 << (index Mod 8))
                    count += 1
                    If count > Rlist.Count - 1 Then Exit For
                End If
            Next
            Return rbuf
        End Get
    End Property

    ''' <summary>アラーム/スキップ機能を持つバージョンか</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsAlarmNewVersion() As Boolean
        ' Threshold 229 gates alarm saving in SetRecordSetting. Example: Version 929 becomes 229
        ' and qualifies.
        Dim Ver As Integer = Version
        If Ver >= 900 Then
            Ver -= 700
        End If
        Return Ver >= 229
    End Function

    ''' <summary>セカンドの先頭アクセス時刻が読み出し可能となるバージョンか</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsEnabledVersionReadAlarmInstID2() As Boolean
        Dim Ver As Integer = Version
        If Ver >= 900 Then
            Ver -= 700
        End If
        Return Ver >= 238
    End Function

    ''' <summary>記録間隔時データを確認に使用するバージョンか</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsEnabledVersionAlarmAtRecInterval() As Boolean
        Dim Ver As Integer = Version
        If Ver >= 900 Then
            Ver -= 700
        End If
        Return Ver >= 244
    End Function

    ''' <summary>記録時フィルタ幅16bit対応バージョンか</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>(記録設定の際は、現在のバージョンでサポートしている機能に沿った案内を行います)</remarks>
    Public ReadOnly Property IsEnabledVersionAlarmFilter16bit() As Boolean
        Get
            ' Types 3 and 12 never support 16-bit filter widths; other types need normalised
            ' version 260.
            If Me.ModuleType = 3 Then Return False
            Select Case Me.ModuleType
                Case 3, 12
                    Return False
                Case Else
                    Dim Ver As Integer = Version
                    If Ver >= 900 Then
                        Ver -= 700
                    End If
                    Return Ver >= 260
            End Select
        End Get
    End Property

#End Region

#Region "アラーム全件データ"

    ''' <summary>
    ''' Called from the constructor. New modules start with empty settings; existing ones take the
    ''' collected-alarm time from the record start date, then replace the whole object from the XML
    ''' file if it exists.
    ''' </summary>
    Private Sub InitAlarmCollect(ByVal fNewCreate As Boolean)
        m_AlarmCollectSetting = New Module2300MeasModule.ClassAlarmCollectSetting()
        If fNewCreate = True Then
            '新規モジュールの場合は設定を読み込まない
            Exit Sub
        End If

        '新規モジュールでない(PC-BRILAVEL2300SS上に存在していたモジュールの場合)、設定ファイルを読み込む
        Dim dt As Integer = H2300.To2300Time(Me.RecordStartDate)
        ' Only survives when no settings file exists; a loaded file supplies its own value.
        m_AlarmCollectSetting.CollectedAlarmTime = dt

        '全件読み込み済みならロードする
        Dim fileName As String = GetAlarmSettingFileName()
        ' A missing file is normal for an existing module and keeps the start-date default.
        If IO.File.Exists(fileName) = False Then
            Exit Sub
        End If
        Try
            ' A failed load is logged and shown to the user, then replaced by a fresh object that
            ' does not carry the start-date time set above.
            m_AlarmCollectSetting = CType(Brilavel.SmartSite.Lib.ModuleSystem.ObjectDeserialize(fileName, m_AlarmCollectSetting.GetType, 3), Module2300MeasModule.ClassAlarmCollectSetting)
        Catch ex As Exception
            Dim msg As String = String.Format(My.Resources.Res_Class2300MeasModule.Res_ExistError, Me.FullName) & ex.Message
            Brilavel.SmartSite.Lib.ModuleSystem.ClassLog.OutLog(msg, 900)
            Brilavel.SmartSite.Lib.ModuleSystem.AppMsgBox(msg, MsgBoxStyle.Exclamation)

            '初期化
            m_AlarmCollectSetting = New Module2300MeasModule.ClassAlarmCollectSetting
        End Try
    End Sub

    ''' <summary>
    ''' Setting replaces the shared object and writes it to disk under the lock. Getting returns a
    ''' clone, so changes made by the caller take effect only when the clone is assigned back.
    ''' </summary>
    Public Property AlarmCollectSetting() As Module2300MeasModule.ClassAlarmCollectSetting
        Set(ByVal value As Module2300MeasModule.ClassAlarmCollectSetting)
            SyncLock m_AlarmCollectSettingLock
                m_AlarmCollectSetting = value
                Brilavel.SmartSite.Lib.ModuleSystem.ObjectSerialize(GetAlarmSettingFileName(), m_AlarmCollectSetting, True)
            End SyncLock
        End Set
        Get
            ' Clone inside the lock so a concurrent set cannot swap the object mid-copy.
            SyncLock m_AlarmCollectSettingLock
                ' CloneがSyncLockの外側でされると、その間に値が書き換えられる可能性がある
                Return m_AlarmCollectSetting.Clone()
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Writes the current object to the same file the setter uses, without replacing it.
    ''' </summary>
    Public Sub SaveAlarmCollectSetting()
        Brilavel.SmartSite.Lib.ModuleSystem.ObjectSerialize(GetAlarmSettingFileName(), m_AlarmCollectSetting, True)
    End Sub

    ''' <summary>
    ''' The name is built from the parent ID (used twice) and this module's ID, so it is stable
    ''' across runs and RemoveFunc can find it.
    ''' </summary>
    Private Function GetAlarmSettingFileName() As String
        ' Example: parent ID 2 and module ID 7 give A002_002_007.xml under the alarm settings
        ' path.
        Return SystemManager.GetAlarmSettingsPath(True) & "A" + Parent.ID.ToString("000") + Parent.ID.ToString("_000") + ID.ToString("_000") + ".xml"
    End Function

    ''' <summary>アラームCSVデータをファイルに出力する</summary>
    ''' <param name="Alarm">アラームデータ</param>
    ''' <param name="BaseHrpFolder">書き込み先のベースフォルダ</param>
    ''' <returns>成功するとTrue</returns>
    ''' <remarks>ロガー設定にアラームが有効設定されている場合、<br></br>
    ''' AddAlarmから呼ばれる。<br></br>
    ''' アラーム取込機能から呼ばれる</remarks>
    Public Function SaveAlarmData(ByVal Alarm As List(Of Data.Class2300Alarm), Optional ByVal BaseHrpFolder As String = "") As Boolean
        ' Returns True for an empty list, for skipped saves and when all lines are written; False
        ' on any folder, file or write error, after reporting it.
        If Alarm.Count = 0 Then Return True

        ' With no base folder, the save is skipped when the module is not recording, or when a
        ' non-type-14 module has alarm saving off. An explicit base folder bypasses both checks.
        If BaseHrpFolder = "" Then
            'モジュールが計測中かどうかで処理を変える
            If Me.IsRecording = False Then
                Return True
            End If
            If Me.ModuleType <> 14 Then
                If IsRecordSaveAlarm = False Then
                    Return True
                End If
            End If
        End If

        ' FreeFile reserves one file number, reused for each day's file in turn.
        Dim RecMan As ClassRecordManager = SystemManager.GetRecordManager
        Dim filename, folder As String
        Dim file_id As Integer = FreeFile()
        ' MinValue marks that no file is open yet.
        Dim strDate As DateTime = DateTime.MinValue
        Try
            For Each item As Data.Class2300Alarm In Alarm
                Dim DateNoAlarm As New DateTime(item.AlarmDate.Year, item.AlarmDate.Month, item.AlarmDate.Day)
                ' A new file is opened whenever the calendar day changes from the previous alarm,
                ' so unsorted input reopens and appends to files rather than losing data.
                If strDate <> DateNoAlarm Then
                    'ファイルを新しく作成、既存ファイルへの追記
                    If strDate <> DateTime.MinValue Then
                        'ファイルを閉じる
                        FileClose(file_id)
                    End If
                    ' The folder uses the record start's year and month, not the alarm's, so a
                    ' recording that crosses a month boundary keeps all alarm files under its
                    ' start month.
                    strDate = DateNoAlarm

                    '書き込み先フォルダ決定
                    If BaseHrpFolder = "" Then
                        'HrpPath
                        folder = RecMan.GetRecFolderEveryComModule(Me.Parent, RecMan.RecordDataPath(True))
                    Else
                        'RecFolder取得
                        folder = BaseHrpFolder
                    End If

                    '開始時刻からフォルダを作成する
                    folder &= "Y" & Me.RecordStartDate.Year.ToString("0000") & Me.RecordStartDate.Month.ToString("_00")
                    '::Alarm
                    folder &= "\Alarm"

                    Try
                        ' CreateDirectory also succeeds when the folder already exists.
                        IO.Directory.CreateDirectory(folder)
                    Catch ex As Exception
                        Call LibBridge.ModuleApp.SystemError(ex)
                        Return False
                    End Try
                    ' Example: an alarm on day 9 for ComID 1, ModuleID 4 goes to A09_01_04.csv.
                    filename = folder & "\A" & item.AlarmDate.Day.ToString("00") & Me.ComID.ToString("_00") & Me.ModuleID.ToString("_00") & ".csv"
                    ' fExist is True when the file does not exist yet, which triggers the header
                    ' line below.
                    Dim fExist As Boolean = Not IO.File.Exists(filename)
                    Try
                        ' Append mode keeps earlier alarms of the same day; LockWrite stops other
                        ' writers while the file is open.
                        FileOpen(file_id, filename, OpenMode.Append, , OpenShare.LockWrite)
                        If fExist = True Then
                            'ファイル先頭情報の書き込み
                            PrintLine(file_id, "BRILAVEL 2300s Alarm File Format Version,1")
                        End If
                    Catch ex As Exception
                        Call LibBridge.ModuleApp.SystemError(ex)
                        Return False
                    End Try
                End If

                ' Each alarm becomes one CSV line in the same column layout.
                Dim AlarmData As String = MakeCSVData(item)
                Try
                    PrintLine(file_id, AlarmData)
                Catch ex As Exception
                    FileClose(file_id)
                    Call LibBridge.ModuleApp.SystemError(ex)
                    Return False
                End Try
            Next
        Finally
            ' Closes the last day's file on every exit path, including the early returns.
            FileClose(file_id)
        End Try
        Return True
    End Function

    ''' <summary>データテーブル用にCSVデータとして統一フォーマット化する</summary>
    ''' <param name="AlarmItem">アラームデータ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeCSVData(ByVal AlarmItem As Data.Class2300Alarm) As String
        ' Returns one CSV row for the alarm. The column order here must match what readers of the
        ' alarm file expect.
        Dim ClassAlarmMember As ClassMeasMember = AlarmItem.AlarmMember
        ' Power-stop alarms use a short layout: time, 0, module comment, a resource text, the
        ' recovery date and time, and the alarm type name.
        If AlarmItem.AlarmType = Data.Module2300Alarm.Enum2300Alarm.PowerStop Then
            'モジュールが応答がなかった場合、停電と判断する
            '停電用データのフォーマット整理
            Return _
                AlarmItem.AlarmDate.ToString("HH:mm:ss") & ",0," & ModuleComment _
                & My.Resources.Res_Class2300MeasModule.Res_CsvAlarmDataWithComma _
                & AlarmItem.PowerRecoveryDate.ToString(Brilavel.SmartSite.Lib.ModuleString.getDateFormat(False, True, True, False, "-", False)) _
                & AlarmItem.PowerRecoveryDate.ToString(" HH:mm:ss") & "," & AlarmItem.AlarmType.ToString
        End If

        Dim Result As String

        'データテーブルに表示するための基本フォーマットを使用する
        Result = AlarmItem.AlarmDate.ToString("HH:mm:ss")

        ' Column 2 is the one-based member index.
        Result &= "," & CStr(ClassAlarmMember.MeasMemberIndex + 1)

        Result &= "," & ClassAlarmMember.Parent.ModuleComment
        Result &= "," & ClassAlarmMember.Comment
        Result &= "," & AlarmItem.WaveFile

        '一部のアラームの値には、値は出力しない
        Select Case AlarmItem.AlarmType
            ' These three types write an empty value column.
            Case Data.Module2300Alarm.Enum2300Alarm.SupplyRest, Data.Module2300Alarm.Enum2300Alarm.DelayAccessIR, Data.Module2300Alarm.Enum2300Alarm.DelayAccessBOOT
                Result &= ","
            Case Else
                Result &= "," & AlarmItem.Value.ToString
        End Select

        '一部のアラームの値には、アラームレベルは出力しない
        Select Case AlarmItem.AlarmType
            ' Integration, memory and HighHigh alarms get a level column, except a StopIntegTime
            ' alarm from a Class2342 member, which writes it empty.
            Case Data.Module2300Alarm.Enum2300Alarm.IntegHoldRequest, Data.Module2300Alarm.Enum2300Alarm.MemoryFull, Data.Module2300Alarm.Enum2300Alarm.IntegStop, _
                Data.Module2300Alarm.Enum2300Alarm.StartIntegTime, Data.Module2300Alarm.Enum2300Alarm.StopIntegTime, Data.Module2300Alarm.Enum2300Alarm.StartIntegExternalInput, _
                Data.Module2300Alarm.Enum2300Alarm.StopIntegExternalInput, Data.Module2300Alarm.Enum2300Alarm.StartIntegComm, Data.Module2300Alarm.Enum2300Alarm.StopIntegComm, _
                Data.Module2300Alarm.Enum2300Alarm.ResumeIntegTime, Data.Module2300Alarm.Enum2300Alarm.ResumeIntegExternalInput, Data.Module2300Alarm.Enum2300Alarm.ResumeIntegComm, _
                Data.Module2300Alarm.Enum2300Alarm.SwitchOverIntegPattern, Data.Module2300Alarm.Enum2300Alarm.DCOffset, Data.Module2300Alarm.Enum2300Alarm.HighHigh
                '2342外部制御アラームの場合、レベル情報なしとする
                If TypeOf ClassAlarmMember.Parent Is Class2342 AndAlso AlarmItem.AlarmType = Data.Module2300Alarm.Enum2300Alarm.StopIntegTime Then
                    Result &= ","
                Else
                    Result &= "," & AlarmItem.AlarmLevel.ToString
                End If
            Case Else
                Result &= ","
        End Select
        Select Case AlarmItem.AlarmType
            Case Data.Module2300Alarm.Enum2300Alarm.HighValue, Data.Module2300Alarm.Enum2300Alarm.LowValue, Data.Module2300Alarm.Enum2300Alarm.HighHigh, _
                Data.Module2300Alarm.Enum2300Alarm.Higher, Data.Module2300Alarm.Enum2300Alarm.Lower, Data.Module2300Alarm.Enum2300Alarm.LowLow
                ' Threshold alarms add a second level column. HighHigh is in both lists, so its
                ' level appears twice.
                Result &= "," & AlarmItem.AlarmLevel.ToString
            Case Else
                Result &= ","
        End Select

        '演算メンバーでは単位は出力しない(異なる単位のものが混同する為)
        If ClassAlarmMember.IsLogic Then
            Result &= ","
        Else
            Result &= "," & ClassAlarmMember.UnitWithoutExp
        End If
        'DCフラグ
        If AlarmItem.AlarmType = Data.Module2300Alarm.Enum2300Alarm.DCOffset Then
            Result &= ","
        Else
            Result &= ","
        End If
        Result &= "," & AlarmItem.AlarmType.ToString

        ' Ordinary alarms list every one-based position of the alarm's member in RecMember,
        ' matched by reference, so a member repeated across attribute groups yields several
        ' positions.
        If AlarmItem.AlarmType <> Data.Module2300Alarm.Enum2300Alarm.DCOffset Then
            Dim MeasMemberList() As ClassMeasMember = Me.RecMember '微妙に記録時と変わる可能性有
            ' Example: a member found at zero-based positions 2 and 7 appends ,3,8.
            For RealChIndexBox As Integer = 0 To MeasMemberList.GetUpperBound(0)
                If AlarmItem.AlarmMember Is MeasMemberList(RealChIndexBox) Then
                    Result &= "," & (RealChIndexBox + 1).ToString
                End If
            Next
        Else
            ' DC offset alarms instead list every position whose member shares the same dependent
            ' channel index.
            Dim CurrentDependentCHIndex As Integer = Class2321.GetDependentCHIndex(ClassAlarmMember)
            Dim MeasMemberList() As ClassMeasMember = Me.RecMember '微妙に記録時と変わる可能性有
            For RealChIndexBox As Integer = 0 To MeasMemberList.GetUpperBound(0)
                If Class2321.GetDependentCHIndex(MeasMemberList(RealChIndexBox)) = CurrentDependentCHIndex Then
                    Result &= "," & (RealChIndexBox + 1).ToString
                End If
            Next
        End If

        Return Result
    End Function

#End Region

#Region "アラーム入力(ロガーの場合測定メンバーの上限下限を書き込む)"

    ''' <summary>
    ''' Copies only enabled PC-side alarms into the internal alarm settings; disabled ones leave the
    ''' internal values as they were.
    ''' </summary>
    Public Overridable Sub CopyPCAlarmToIntAlarm()
        For Each MemberSetting As ModuleMeasMember.ClassMeasMemberSetting In Me.MeasMemberSetting
            If MemberSetting.Alarm.Enabled = True Then
                With MemberSetting.Alarm
                    MemberSetting.IntAlarm.Enabled = .Enabled
                    MemberSetting.IntAlarm.HiValue = .HiValue
                    MemberSetting.IntAlarm.LoValue = .LoValue
                    MemberSetting.IntAlarm.FilterWidth = .FilterWidth
                End With
            End If
        Next
        ' For types 5 and 13 the identity is forced to version 230 and marked valid, so
        ' IsAlarmNewVersion (229 or later) becomes True.
        If Me.ModuleType = 5 _
            Or Me.ModuleType = 13 Then
            Identity.Version = 230
            Identity.DataEnabled = True
        End If
        ' Applies the updated member settings and persists the module, including any forced
        ' identity version.
        SetMeasMember(MeasMemberSetting)
        SaveFile()
    End Sub

#End Region

#Region "設定内容"
    ''' <summary>すべてのモジュールにある共通設定内容を取得</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetListOfModuleSettings() As List(Of H2300.I2300ClassData)
        ' The record is always first, followed by the subclass's items. The order matches
        ' GetListOfModuleSettingsCommand position by position.
        Dim lstClassData As New List(Of H2300.I2300ClassData)

        Dim clsData As H2300.I2300ClassData
        ' The PC record is converted to the device layout before it is listed.
        clsData = H2300.To2300Record(Record)
        lstClassData.Add(clsData)

        ' Items from the subclass are appended after the record.
        Dim dlst As List(Of H2300.I2300ClassData) = Me._GetListOfModuleSettings()
        For i As Integer = 0 To dlst.Count - 1
            lstClassData.Add(dlst(i))
        Next

        Return lstClassData
    End Function
    ''' <summary>共通設定内容のクラスID、インスタンスIDのリストを取得</summary>
    ''' <param name="ClassIDList"></param>
    ''' <param name="InstIDList"></param>
    ''' <remarks></remarks>
    Public Sub GetListOfModuleSettingsCommand(ByRef ClassIDList As List(Of Byte), ByRef InstIDList As List(Of Byte))
        ' Both lists are recreated, so any lists the caller passed in are replaced, not extended.
        ClassIDList = New List(Of Byte)
        InstIDList = New List(Of Byte)

        ' The record entry (instance 1) comes first, matching the first item of
        ' GetListOfModuleSettings.
        ClassIDList.Add(H2300.EnumClassID.Record)
        InstIDList.Add(1)

        ' Subclasses append to both lists in step, so each class ID stays paired with its instance
        ' ID.
        Me._GetListOfModuleSettingsCommand(ClassIDList, InstIDList)
    End Sub
    ''' <summary>
    ''' Must return items in the same order as the class and instance IDs added by
    ''' _GetListOfModuleSettingsCommand.
    ''' </summary>
    Protected MustOverride Function _GetListOfModuleSettings() As List(Of H2300.I2300ClassData)
    Protected MustOverride Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As List(Of Byte), ByVal InstIDList As List(Of Byte))
#End Region

#Region "2300バイナリコマンドコンボ用補助クラス"
    ''' <summary>2300バイナリコマンドコンボ用補助クラス<br></br>
    ''' バイナリコマンドリストと対応する表示用文字列・コマンドID<br></br>
    ''' 描画用インデックスを保持し、比較して順序付けを行う</summary>
    ''' <remarks></remarks>
    Public Class Class2300Command
        Implements System.IComparable(Of Class2300Command)
        ''' <summary>
        ''' All fields are set only by the constructor.
        ''' </summary>
        Private _DisplayName As String
        Private _Commands As List(Of Byte())
        Private _CommandIndex As Integer
        Private _DispIndex As Integer

        'DataSourceメンバー名取得用
        Public Shared Function DisplayMember() As String
            ' These names are the property names a bound combo box uses for display text and
            ' selected value.
            Return "DisplayName"
        End Function
        'SelectedValueメンバー名取得用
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
                Return Me._DispIndex
            End Get
        End Property
        Public ReadOnly Property CommandIndex() As Integer
            Get
                Return Me._CommandIndex
            End Get
        End Property

        ''' <summary>
        ''' CommandIndex is the zero-based position among accepted lines; DispIndex is the sort key.
        ''' The command list is stored as passed.
        ''' </summary>
        Public Sub New(ByVal DisplayName As String, ByVal CommandList As List(Of Byte()), ByVal CommandIndex As Integer, ByVal DispIndex As Integer)
            Me._DisplayName = DisplayName
            Me._Commands = CommandList
            Me._CommandIndex = CommandIndex
            Me._DispIndex = DispIndex
        End Sub


        Public Function CompareTo(ByVal other As Class2300Command) As Integer Implements System.IComparable(Of Class2300Command).CompareTo
            ' Subtraction orders by ascending display index. Example: 3 against 5 gives -2, so 3
            ' sorts first; equal indexes compare as 0.
            Return Me._DispIndex - other._DispIndex
        End Function
    End Class

    ''' <summary>
    ''' Shared by all loggers: Nothing until the first InitCommandList, then never reloaded, and
    ''' empty after a failed load.
    ''' </summary>
    Private Shared CommandList As List(Of Class2300Command)
#End Region

End Class
