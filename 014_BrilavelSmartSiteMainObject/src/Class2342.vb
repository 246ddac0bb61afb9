' Drives an eight-channel output module whose channels are either switched on and off by the PC or
' set to watch a member of another module and alarm on it. The constructor loads saved settings,
' or builds defaults and may overlay values read from the module setting path through DLLDeclare.
' CHOut sends asynchronous on/off frames and keeps at most one in-flight and one reserved value
' per channel; CHOut_Completed closes the link, updates the predicted measured values and replays
' the reserved value. Alarm source modules are resolved and checked after manager initialization
' or com check, and their events are subscribed once per distinct module. Settings convert to and
' from one Io parameter object and eight Out parameter objects for sending, comparing and reading
' back.
Imports Brilavel.HiLogicMainObject
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.Lib

Public Class Class2342
    Inherits Class2300MeasModule

    ''' <summary>
    ''' Holds the module comment, the logger flag and the per-channel CH array. LoadFile, SetSetting
    ''' and the constructor replace it as a whole, and SaveFile persists it together with Record and
    ''' MeasMemberSetting.
    ''' </summary>
    Private Setting2342 As Module2342.ClassSetting2342
    ''' <summary>通信関数の戻り値</summary>
    Public Enum CommStatusEnum As Integer
        ''' <summary>
        ''' Communication helpers here compare their results with Success and pass any other code
        ''' back to the caller unchanged.
        ''' </summary>
        Success = CommDriver.COMM_OK
    End Enum

    'Handler DefineS
    Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, _
            ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        ' The three handlers are registered before any loading, so InitAlarmModule runs when the
        ' manager or com check finishes. DisposeFunc removes the same three.
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

        '--- Declare Handlers ---
        AddHandler MyManager.InitializeCompleted, AddressOf ModuleManager_InitializeCompleted
        AddHandler SystemManager.ComCheckCompleted, AddressOf SystemManager_ComCheckCompleted
        AddHandler Parent.Removing, AddressOf ParentComModule_Removing

        '--- Create Module Or Load Setting File ---
        If fNewCreate = False AndAlso MyManager.IsExistXmlSettingFile(Me) = True Then
            ' A good file ends construction here; LoadFile has already called SetMeasMember.
            If LoadFile() = True Then Exit Sub
            ' Forcing fNewCreate to True skips the import branch below, so a broken file ends in
            ' plain defaults.
            fNewCreate = True        '設定ファイルが壊れていた→新規デフォルト設定の生成へ
        End If

        '--- Create Default ---
        Setting2342 = New Module2342.ClassSetting2342
        ' Defaults are eight disabled logic members named CH1 to CH8.
        MeasMemberSetting = CreateMeasMemberSetting()
        If fNewCreate = False Then
            '--- Load From Module(Convert VB6 PC-Setting File) ---
            Dim fn As String = SystemManager.GetModuleSettingPath(False)
            ' Class ID 149 is the same value To2300IoParameter writes, so read and built
            ' parameters compare alike.
            Dim c2341 As New Module2341.Class2300IoParameter
            c2341.ch_class_id = 149
            ' One Out parameter per channel, indexes 0 to 7, matching the eight member settings.
            Dim cOut(7) As Module2342.Class2300OutParameter
            For i As Integer = 0 To cOut.GetUpperBound(0)
                cOut(i) = New Module2342.Class2300OutParameter
            Next
            Dim cRec As New H2300.Class2300Record  'Not Load
            ' Nothing is converted unless the read succeeds; on failure the defaults built above
            ' remain.
            If DLLDeclare.ReadStructFromDLL(fn, Parent.ComID, ModuleID, cRec, c2341, cOut) = True Then
                ToPCSetting(c2341, cOut, Setting2342, MeasMemberSetting)
                ToPCRecord(cRec, Record)

                ' The per-channel entries are read by channel index 0 to 7, so v6 needs at least
                ' eight entries when it is not Nothing.
                Dim v6 As DLLDeclare.CHSettingType() = DLLDeclare.ReadVB6PCSettingFile(fn, Parent.ComID, ModuleID)
                If v6 IsNot Nothing Then
                    For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
                        DLLDeclare.ToClassMeasMemberSetting(MeasMemberSetting(i), v6(i))
                        ' Enabled channels always get their internal alarm enabled, the same rule
                        ' ToPCSetting and SetSetting apply.
                        If MeasMemberSetting(i).Enabled = True Then
                            MeasMemberSetting(i).IntAlarm.Enabled = True
                        End If
                    Next
                End If
            End If
        End If
        ' Reached by both the default and the imported path, so the members always reflect
        ' MeasMemberSetting.
        SetMeasMember(MeasMemberSetting)
    End Sub

    ''' <summary>
    ''' Undoes every subscription this class made, both the constructor's three and the
    ''' per-alarm-module ones, before the base class disposes.
    ''' </summary>
    Protected Overrides Sub DisposeFunc()
        RemoveHandler MyManager.InitializeCompleted, AddressOf ModuleManager_InitializeCompleted
        RemoveHandler SystemManager.ComCheckCompleted, AddressOf SystemManager_ComCheckCompleted
        RemoveHandler Parent.Removing, AddressOf ParentComModule_Removing
        RemoveHandlerAlarmModule()
        MyBase.DisposeFunc()
    End Sub

    Protected Overrides Sub RemoveFunc()
        MyBase.RemoveFunc()
    End Sub

    Public Overrides ReadOnly Property ModuleComment() As String
        Get
            Return Setting2342.Comment
        End Get
    End Property
    Public Overrides ReadOnly Property MonitorClassID() As Integer
        Get
            Return 119
        End Get
    End Property

    Public ReadOnly Property IsEnabledVersionOutOneShot() As Boolean
        '1 shot out機能がサポートされているか
        Get
            ' Versions of 900 and up are shifted down by 700 before the check. For example, 250
            ' passes, 940 becomes 240 and fails, and 943 becomes 243 and passes.
            Dim v As Integer = Version
            If v >= 900 Then v -= 700   'CH-Adaptor経由対応
            Return (v >= 243)
        End Get
    End Property
    ''' <summary>
    ''' Default indexed property; ChIndex is not range-checked, so an index outside the CH array
    ''' raises an array index exception.
    ''' </summary>
    Default Public ReadOnly Property IsOneShotMode(ByVal ChIndex As Integer) As Boolean
        Get
            Return Setting2342.CH(ChIndex).OneShotMode
        End Get
    End Property

    ''' <summary>
    ''' Watch channels always read 0. A PC-controlled channel reads 1 or 0 from its stored OutValue.
    ''' </summary>
    Public Function Calc2342DebugValue(ByVal m As ClassMeasMember) As Single
        '2342の擬似測定値を返す。
        Dim i As Integer = m.MeasMemberIndex
        If Setting2342.CH(i).IsWatchModule = True Then
            Return 0.0F
        ElseIf Setting2342.CH(i).OutValue = True Then
            Return 1.0F
        Else
            Return 0.0F
        End If
    End Function

    ''' <summary>
    ''' Out-of-range indexes return False instead of throwing, and watch channels return False.
    ''' </summary>
    Public Function IsPcControlMode(ByVal CHIndex As Integer) As Boolean
        'PC制御モードか
        If CHIndex < 0 OrElse CHIndex > Setting2342.CH.GetUpperBound(0) Then
            Return False
        End If
        Return (Setting2342.CH(CHIndex).IsWatchModule = False)
    End Function

    ''' <summary>
    ''' A non-Nothing entry means an output frame for that channel is in flight. ReservedOutCHList
    ''' keeps only the latest value asked for during that time, because each new request overwrites
    ''' the previous one.
    ''' </summary>
    Dim OutCHList(7) As ClassOutCH
    Dim ReservedOutCHList(7) As ClassOutCH
    Private Class ClassOutCH    '処理中に出力（ON/OFF）された候補のクラス
        Public OutValue As Boolean      '出力された値
        ''' <summary>
        ''' CHOut_Completed finds the channel by reference identity of this object against the
        ''' completion sender.
        ''' </summary>
        Public CommRes As Object        '処理中の通信リソース
    End Class
    Public Sub CHOut(ByVal CHIndex As Integer, ByVal OnOff As Boolean)
        'CH出力を行う
        If CHIndex < 0 OrElse CHIndex > Setting2342.CH.GetUpperBound(0) Then
            Exit Sub
        End If
        If Setting2342.CH(CHIndex).IsWatchModule = True Then
            Exit Sub
        End If

        ' While a send is pending, the request is only recorded and no link is opened; the
        ' completion handler issues it later.
        If OutCHList(CHIndex) IsNot Nothing Then
            'OutCHジョブ実行中→予約する
            ReservedOutCHList(CHIndex) = New ClassOutCH
            ReservedOutCHList(CHIndex).OutValue = OnOff
        Else
            ' The parse is (MeasValue = 1.0F) = OnOff. With a valid value of 1.0 and OnOff True,
            ' or 0.0 and OnOff False, the call returns without sending.
            If MeasMember(CHIndex).IsMeasValueValid = True Then
                If MeasMember(CHIndex).MeasValue = 1.0F = OnOff Then
                    Exit Sub    '既に同じ状態→処理しない
                End If
            End If

            ' If StartAsyncComm refuses, the request is dropped without being reserved. A
            ' successful start is paired with CompletedAsyncComm in CHOut_Completed.
            If SystemManager.StartAsyncComm(Parent) Then
                ' The slot is filled before Send so the completion can match its sender to this
                ' channel.
                OutCHList(CHIndex) = New ClassOutCH
                OutCHList(CHIndex).CommRes = OpenComm(AddressOf CHOut_Completed)
                OutCHList(CHIndex).OutValue = OnOff

                ' Six-byte frame: module ID, 0x10, class 149, instance, 0x0D, then 1 or 0. The
                ' instance is the channel number 1 to 8, the same numbering
                ' SendTo2300_OutParameter uses.
                Dim Arg As New CommDriver.ClassSendArgs2300
                ReDim Arg.SendData(5)
                With Arg
                    .SendData(0) = CByte(ModuleID)
                    .SendData(1) = &H10
                    .SendData(2) = 149
                    .SendData(3) = CHIndex + 1  'Not 0 base
                    .SendData(4) = &HD
                    .SendData(5) = CByte(IIf(OnOff = True, 1, 0))
                End With

                Send(OutCHList(CHIndex).CommRes, Arg)
                ' The timestamp makes SetMeasValue hold back incoming values for two seconds, so
                ' the predicted state set on completion is not overwritten at once.
                LastOutCHDate = Now
            End If
        End If
    End Sub

    Private Sub CHOut_Completed(ByVal sender As Object, ByVal Args As Object, ByVal CommStatus As Integer)
        '出力(CHOut)通信完了
        Dim CHIndex As Integer
        ' If no entry matches, the For loop leaves CHIndex at upper bound plus one (8), which the
        ' next check detects.
        For CHIndex = 0 To OutCHList.GetUpperBound(0)
            If OutCHList(CHIndex) IsNot Nothing AndAlso OutCHList(CHIndex).CommRes Is sender Then Exit For
        Next
        If CHIndex = OutCHList.GetUpperBound(0) + 1 Then
            ModuleApp.BugMsgBox("Class2342.CHOut_Completed Bug")
            Exit Sub
        End If
        ' The link is closed whether or not the send succeeded.
        CloseComm(sender)

        If CommStatus = CommStatusEnum.Success Then
            '疑似測定値を更新(CHOut)
            Dim v(MeasMember.GetUpperBound(0)) As Single
            For i As Integer = 0 To v.GetUpperBound(0)
                v(i) = MeasMember(i).MeasValue
            Next
            v(CHIndex) = CSng(IIf(OutCHList(CHIndex).OutValue = True, 1, 0))
            'One Shot Modeで無い時のみ更新
            If Setting2342.CH(CHIndex).OneShotMode = False Then
                Setting2342.CH(CHIndex).OutValue = OutCHList(CHIndex).OutValue
                SaveFile()
            End If
            MyBase.SetMeasValue(v, Nothing)
        End If

        ' The slot is cleared and the async count released before the reserved replay, so the
        ' recursive CHOut sees the channel idle and StartAsyncComm can succeed again.
        OutCHList(CHIndex) = Nothing
        SystemManager.CompletedAsyncComm(Parent)    'ModuleSystem.CompletedAsyncComm()前に処理
        If ReservedOutCHList(CHIndex) IsNot Nothing Then
            '予約されていたOutCHを発行する
            Dim b As Boolean = ReservedOutCHList(CHIndex).OutValue
            ' The reservation is cleared before the call. The replayed value may still be skipped
            ' if it equals the state just set.
            ReservedOutCHList(CHIndex) = Nothing
            CHOut(CHIndex, b)
        End If
    End Sub

    ''' <summary>
    ''' Compared with Nothing, meaning the default Date value; only that value stands for no recent
    ''' output.
    ''' </summary>
    Private LastOutCHDate As Date       'Last OutCH Date for Decide SetMeasValue StatusChange
    ''' <summary>
    ''' Outside simulation, PC-controlled, non-one-shot channels take OutValue from the received
    ''' values, where any nonzero counts as on, and each change saves the file.
    ''' </summary>
    Public Overrides Sub SetMeasValue(ByVal MeasValue() As Single, Optional ByVal Args As Object = Nothing)
        '測定値更新処理
        'NOTE: 本来はデータを受信してから値を更新するが、遅れが目立つので、出力した時点で予測データを更新する
        If ModuleSystem.SIMULATION = False Then
            'シミュレーション時でない場合、受信データから設定データを更新
            For i As Integer = 0 To Setting2342.CH.GetUpperBound(0)
                If Setting2342.CH(i).IsWatchModule = False AndAlso Setting2342.CH(i).OneShotMode = False Then
                    Dim b As Boolean = CBool(MeasValue(i) <> 0.0F)
                    If Setting2342.CH(i).OutValue <> b Then
                        Setting2342.CH(i).OutValue = b
                        SaveFile()
                    End If
                End If
            Next
        End If
        ' For example, after an output at time t, values arriving at t+1.5 s are dropped, although
        ' the setting sync above still ran. The first value at t+2 s or later clears the stamp and
        ' passes through.
        If LastOutCHDate <> Nothing Then
            If (Now - LastOutCHDate).TotalSeconds < 2.0 Then
                '100ms間隔で来る測定値は合成されて1000ms間隔で更新される
                Exit Sub
            End If
            LastOutCHDate = Nothing
        End If
        MyBase.SetMeasValue(MeasValue, Nothing)
    End Sub

    '----------------------------------------
    'Allam Module Define
    Private Function InitAlarmModule() As Boolean
        '内部フィールドのアラームモジュールを初期化する
        Dim fOK As Boolean = True       '全て正常ならTrue
        Dim fSave As Boolean = False
        Dim ErrMsg As String = ""

        ' Each enabled watch channel has AlarmModuleID resolved in the parent and then checked for
        ' module type, monitor class ID and member index. The first failed check disables the
        ' channel through SetAlarmModuleError and clears fOK, and channels that are disabled or
        ' PC-controlled lose their AlarmModule reference.
        For CHIndex As Integer = 0 To Setting2342.CH.GetUpperBound(0)
            If MeasMemberSetting(CHIndex).Enabled = False OrElse Setting2342.CH(CHIndex).IsWatchModule = False Then
                Setting2342.CH(CHIndex).AlarmModule = Nothing   '無効化したCHは無効化
                Continue For
            End If
            With Setting2342.CH(CHIndex)
                '機器削除されていた時はのちのちの設定保存でOFF状態にしておく
                Dim m As ClassMeasModule = Parent.GetMeasModule(.AlarmModuleID)
                If m Is Nothing Then
                    .AlarmModule = Nothing
                Else
                    .AlarmModule = CType(m, Class2300MeasModule)
                End If

                'チェックOK
                If .AlarmModule Is Nothing Then
                    fOK = False
                    SetAlarmModuleError(ErrMsg, String.Format(My.Resources.Res_Class2342.Res_SetAlarmModuleError1, .AlarmModuleID.ToString()), CHIndex)
                ElseIf .AlarmModule.ModuleType <> .AlarmModuleType Then
                    fOK = False
                    SetAlarmModuleError(ErrMsg, String.Format(My.Resources.Res_Class2342.Res_SetAlarmModuleError2, _
                                                              MakeViewText(.AlarmModule), _
                                                              GetModuleModelNumber(.AlarmModuleType), _
                                                              GetModuleModelNumber(.AlarmModule.ModuleType)), _
                                        CHIndex)
                ElseIf .AlarmModule.MonitorClassID <> .AlarmMonitorClassID Then
                    fOK = False
                    SetAlarmModuleError(ErrMsg, String.Format(My.Resources.Res_Class2342.Res_SetAlarmModuleError3, _
                                                              MakeViewText(.AlarmModule)), _
                                        CHIndex)
                ' Logic sources (type 10) are selected by the AlarmMember2341 bit flags, not by
                ' AlarmMemberIndex, so the index check is skipped for them.
                ElseIf .AlarmModuleType = 10 Then
                    'アラームモジュールは正常→アラームモジュール内のメンバーの存在チェック
                    'ロジックならMember数は表示/非表示要素を含む全メンバー数
                ElseIf .AlarmMemberIndex > .AlarmModule.MeasMember.GetUpperBound(0) Then
                    'アラーム元のメンバー数が変更された
                    fOK = False
                    ' The index is checked against the source's current member count, which may
                    ' have shrunk since the setting was made.
                    SetAlarmModuleError(ErrMsg, String.Format(My.Resources.Res_Class2342.Res_SetAlarmModuleError3, _
                                                              MakeViewText(.AlarmModule)), _
                                        CHIndex)
                End If
            End With
        Next

        ' Saving persists the channels that were disabled above.
        If fOK = False OrElse fSave = True Then SaveFile()
        ' Subscribing after the checks means only modules that passed keep their events wired.
        AddHandlerAlarmModule()
        ' All failing channels are reported together in one message box.
        If ErrMsg <> "" Then
            ErrMsg = ErrMsg & ControlChars.NewLine & ControlChars.NewLine & My.Resources.Res_Class2342.Res_SettingAgain
            ModuleSystem.AppMsgBox(ErrMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End If
        Return fOK
    End Function

    ''' <summary>
    ''' The first error adds a header naming this module (map-editor view text or FullName) and a
    ''' blank line, and each error adds a line "CHn:  message". For example, failures on indexes 0
    ''' and 3 produce the header, then CH1 and CH4 lines. The channel is always switched to PC
    ''' control, disabled and renamed.
    ''' </summary>
    Private Sub SetAlarmModuleError(ByRef Dest As String, ByVal Msg As String, ByVal CHIndex As Integer)
        If Dest = "" Then
            If SystemManager.InMapEditor = True Then
                Dest = String.Format(My.Resources.Res_Class2342.Res_WatchSetting, MakeViewText(Me))
            Else
                Dest = String.Format(My.Resources.Res_Class2342.Res_WatchSetting, FullName)
            End If
            Dest = Dest & ControlChars.NewLine
        End If
        Dest = Dest & ControlChars.NewLine & "CH" & (CHIndex + 1).ToString() & ":  " & Msg

        Setting2342.CH(CHIndex).IsWatchModule = False
        Setting2342.CH(CHIndex).AlarmModule = Nothing
        MeasMemberSetting(CHIndex).Enabled = False      '無効化し、名前をCH〇とする
        MeasMemberSetting(CHIndex).Comment = "CH" & (CHIndex + 1).ToString()
    End Sub

    ''' <summary>
    ''' During com check nothing is done, since InitAlarmModule runs again when the check completes.
    ''' Only enabled channels bound to sender are handled: removal disables them, a changed module
    ''' ID is only copied, and a changed monitor class ID disables them.
    ''' </summary>
    Private Sub EventAlarmModule(ByVal sender As ClassMeasModule, ByVal fRemove As Boolean)
        '機器が変更/削除された
        If SystemManager.IsComChecking = True Then Exit Sub

        Dim fSave As Boolean = False
        Dim ErrMsg As String = ""

        'アラームモジュールは正常→アラームモジュール内のメンバーの存在チェック
        For CHIndex As Integer = 0 To Setting2342.CH.GetUpperBound(0)
            '有効かつアラームモジュールの場合のみ
            If MeasMemberSetting(CHIndex).Enabled = False Then Continue For
            ' Reference comparison, so only channels holding this exact module object react.
            If sender IsNot Setting2342.CH(CHIndex).AlarmModule Then Continue For
            If fRemove = True Then
                fSave = True
                SetAlarmModuleError(ErrMsg, String.Format(My.Resources.Res_Class2342.Res_AlarmModuleRemove, MakeViewText(sender)), CHIndex)
            Else
                With Setting2342.CH(CHIndex)
                    If .AlarmModuleID <> sender.ModuleID Then
                        fSave = True
                        .AlarmModuleID = sender.ModuleID
                    End If
                    If .AlarmMonitorClassID <> CType(sender, Class2300MeasModule).MonitorClassID Then
                        fSave = True
                        Dim s As String = My.Resources.Res_Class2342.Res_ClassIDChange
                        SetAlarmModuleError(ErrMsg, s, CHIndex)
                    End If
                End With
            End If
        Next

        If ErrMsg <> "" Then
            ' In the map editor the message has no trailing instruction and the file is not saved.
            If SystemManager.InMapEditor = False Then
                ErrMsg = ErrMsg & ControlChars.NewLine & ControlChars.NewLine & My.Resources.Res_Class2342.Res_SettingAgain
            End If
            ModuleSystem.AppMsgBox(ErrMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End If

        If fSave = True Then
            ' Resubscribes so that modules just cleared from channels no longer raise events here.
            AddHandlerAlarmModule()
            If SystemManager.InMapEditor = False Then SaveFile()
        End If
    End Sub

    ''' <summary>
    ''' Slot i holds a module only at the first channel that uses it, and later channels sharing it
    ''' leave their slot Nothing. Each module is therefore subscribed once, and
    ''' RemoveHandlerAlarmModule undoes exactly what was added.
    ''' </summary>
    Private AlarmModuleList(7) As ClassMeasModule       'A fields copy for set event
    Private Sub AddHandlerAlarmModule()
        ' Clearing first keeps repeated calls from stacking duplicate handlers.
        RemoveHandlerAlarmModule()
        '全CH内の使用されているアラームモジュールを取得
        For i As Integer = 0 To AlarmModuleList.GetUpperBound(0)
            With Setting2342.CH(i)
                If .AlarmModule Is Nothing Then Continue For

                '既に前CHIndexテーブルにある場合登録しない
                Dim j As Integer
                ' j reaches i only when no earlier slot holds the same module. For example, if CH1
                ' and CH3 both watch module M, slot 0 gets M and slot 2 stays Nothing.
                For j = 0 To i - 1
                    If AlarmModuleList(j) Is .AlarmModule Then Exit For
                Next
                If j = i Then
                    AddHandler .AlarmModule.UpdateSetting, AddressOf AlarmModule_UpdateSetting
                    AddHandler .AlarmModule.Removing, AddressOf AlarmModule_Removing
                    AlarmModuleList(i) = .AlarmModule
                End If
            End With
        Next
    End Sub

    Private Sub RemoveHandlerAlarmModule()
        ' Only slots filled by AddHandlerAlarmModule are touched, and each is reset to Nothing so
        ' a later add starts clean.
        For i As Integer = 0 To AlarmModuleList.GetUpperBound(0)
            If AlarmModuleList(i) Is Nothing Then Continue For
            RemoveHandler AlarmModuleList(i).UpdateSetting, AddressOf AlarmModule_UpdateSetting
            RemoveHandler AlarmModuleList(i).Removing, AddressOf AlarmModule_Removing
            AlarmModuleList(i) = Nothing
        Next
    End Sub

    Private Sub ModuleManager_InitializeCompleted(ByVal sender As ClassModuleManager)
        'モジュールロード中に来る
        InitAlarmModule()
    End Sub

    Private Sub SystemManager_ComCheckCompleted(ByVal sender As ClassSystemManager)
        'モジュールロード後に来る
        'NOTE: Module ComCheck中に追加されたらModuleManager.InitializeCompletedから、
        'ModuleComCheck後に実行された追加の場合SystemManager.AfterComCheckCompletedから呼ばれる
        InitAlarmModule()
    End Sub

    Private Sub AlarmModule_UpdateSetting(ByVal sender As ClassMeasModule, ByVal fMemberChanged As Boolean)
        EventAlarmModule(sender, False)
    End Sub
    ''' <summary>
    ''' Once the parent is being removed, removals of the watched modules no longer disable channels
    ''' or show messages.
    ''' </summary>
    Private Sub AlarmModule_Removing(ByVal sender As Object)
        If fRemovingSoon = False Then EventAlarmModule(CType(sender, ClassMeasModule), True)
    End Sub
    Private fRemovingSoon As Boolean = False
    ''' <summary>
    ''' Sets the flag that AlarmModule_Removing reads; nothing in this class resets it.
    ''' </summary>
    Private Sub ParentComModule_Removing(ByVal sender As Object)
        'PILOGと一緒に削除される時に来る
        fRemovingSoon = True
    End Sub

    ''' <summary>
    ''' Returns Nothing for an index out of range, no alarm module, or a logic source (type 10).
    ''' Otherwise AlarmMemberIndex is used without a range check here; InitAlarmModule checked it
    ''' when resolving.
    ''' </summary>
    Public Function GetAnalogMemberInWatchModule(ByVal CHIndex As Integer) As ClassMeasMember
        'アラーム元のアナログメンバーを返す
        'Nothingが返った場合はアラーム元用メンバーを取得できない意味
        If CHIndex < 0 OrElse CHIndex > MeasMember.GetUpperBound(0) Then
            Return Nothing
        End If
        Dim Module2341 As Class2300MeasModule = Setting2342.CH(CHIndex).AlarmModule
        If Module2341 Is Nothing OrElse Module2341.ModuleType = 10 Then
            Return Nothing  'ロジックはアナログ量のメンバーがない
        Else
            Return Module2341.MeasMember(Setting2342.CH(CHIndex).AlarmMemberIndex)
        End If
    End Function

    ''' <summary>
    ''' Bundles Identity, Setting2342, Record and the member settings into one StructSave2342 and
    ''' returns the serializer's result.
    ''' </summary>
    Public Overrides Function SaveFile() As Boolean
        Dim s As New Module2342.StructSave2342
        s.Identity = Identity
        s.Setting2342 = Setting2342
        s.Record = Record
        s.MemberSetting = MeasMemberSetting
        Return MyManager.SerializeSetting(Me, s)
    End Function

    Public Overrides Function LoadFile() As Boolean
        ' A Nothing result skips straight to the error message, the same as failed validation.
        Dim obj As Object = MyManager.DeserializeSetting(Me, GetType(Module2342.StructSave2342))
        If obj IsNot Nothing Then
            Try
                Dim s As Module2342.StructSave2342 = CType(obj, Module2342.StructSave2342)
                Identity = s.Identity
                Setting2342 = s.Setting2342
                Record = s.Record        'Record無効の結果になっても代入
                MeasMemberSetting = s.MemberSetting
                ' All four parts must be present and there must be exactly eight member settings
                ' (upper bound 7); anything else, or any exception, shows the error and returns
                ' False.
                If Identity IsNot Nothing AndAlso Record IsNot Nothing AndAlso Setting2342 IsNot Nothing AndAlso MeasMemberSetting IsNot Nothing AndAlso _
                            MeasMemberSetting.GetUpperBound(0) = 7 Then
                    '7 = MaxMeasMemberIndexは変えてはならない
                Else
                    GoTo ErrLoadFile
                End If
            Catch ex As Exception
                GoTo ErrLoadFile
            End Try

            SetMeasMember(MeasMemberSetting)
            Return True
        End If

ErrLoadFile:
        ' IDs are formatted with two digits, for example parent 3 and module 5 give "03" and
        ' "-05".
        MessageBox.Show(String.Format(My.Resources.Res_Class2342.Res_SettingFileError, Parent.ID.ToString("00"), ID.ToString("-00")))
        Return False
    End Function

    ''' <summary>
    ''' Returns clones, so a settings form can edit them freely until SetSetting applies them.
    ''' </summary>
    Public Sub GetSetting(ByRef r As H2300.ClassRecord, ByRef c As Module2342.ClassSetting2342, ByRef m() As ModuleMeasMember.ClassMeasMemberSetting)
        r = Record.Clone
        c = Setting2342.Clone
        Dim pm(MeasMemberSetting.GetUpperBound(0)) As ModuleMeasMember.ClassMeasMemberSetting
        For i As Integer = 0 To pm.GetUpperBound(0)
            pm(i) = MeasMemberSetting(i).Clone
        Next
        m = pm
    End Sub

    ''' <summary>
    ''' Applies clones of the edited values; m needs at least eight entries. Alarm handlers are
    ''' rewired from the new AlarmModule references without rerunning InitAlarmModule's checks.
    ''' </summary>
    Public Sub SetSetting(ByVal r As H2300.ClassRecord, ByVal c As Module2342.ClassSetting2342, ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, ByVal ModuleID As Integer)
        SetModuleID(ModuleID)

        Record = r.Clone()
        Setting2342 = c.Clone
        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            MeasMemberSetting(i) = m(i).Clone
            If MeasMemberSetting(i).Enabled = True Then MeasMemberSetting(i).IntAlarm.Enabled = True
        Next
        AddHandlerAlarmModule()         '= AddHandler設定している
        SetMeasMember(MeasMemberSetting)
    End Sub

    '-----------------------------------
    '設定画面
    Protected Overrides Function ShowSettingFormFunc() As System.Windows.Forms.DialogResult
        Return ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function

    '----------------------------------
    '通信処理
    Protected Overrides Function _GetListOfModuleSettings() As System.Collections.Generic.List(Of H2300.I2300ClassData)
        ' Order is the Io parameter and then channels 0 to 7, the same order as the class and
        ' instance list built by _GetListOfModuleSettingsCommand.
        Dim l As New List(Of H2300.I2300ClassData)
        l.Add(To2300IoParameter(Setting2342, MeasMemberSetting))
        For i As Integer = 0 To 7
            l.Add(To2300OutParameter(Setting2342, MeasMemberSetting, i))
        Next
        Return l
    End Function

    Protected Overrides Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As System.Collections.Generic.List(Of Byte), ByVal InstIDList As System.Collections.Generic.List(Of Byte))
        ' Class 147 instance 1 first, then class 149 with instances 1 to 8 for the channels.
        ClassIDList.Add(147)
        InstIDList.Add(1)
        For ioutCH As Integer = 0 To 7
            ClassIDList.Add(149)
            InstIDList.Add(CByte(ioutCH + 1))
        Next
    End Sub

    ''' <summary>
    ''' Base settings go first, and sending stops at the first failure, so later channels are not
    ''' sent.
    ''' </summary>
    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        Dim ret As Integer = MyBase.FuncSendSetting(CommRes)
        If ret <> CommStatusEnum.Success Then Return ret

        ret = SendTo2300_IoParameter(CommRes, Setting2342, MeasMemberSetting)
        If ret <> CommStatusEnum.Success Then Return ret
        For iCH As Integer = 0 To 7
            ret = SendTo2300_OutParameter(CommRes, Setting2342, MeasMemberSetting, iCH)
            If ret <> CommStatusEnum.Success Then Return ret
        Next
        Return CommStatusEnum.Success
    End Function

    ''' <summary>
    ''' With fToPC True, each part that differs is written to the module from the PC settings; with
    ''' fToPC False, the module's parameters are converted into the PC settings. Only a result of 1
    ''' lets each step continue.
    ''' </summary>
    Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
        'fToPC=False→コンパクトフラッシュ上のモジュール設定をPC設定に合わせる
        Dim ret As Integer = MyBase.SettingCheck(CommRes, fToPC, fResultSame)
        If ret <> 1 Then Return ret

        Dim fSame As Boolean = True
        Dim c2341 As New Module2341.Class2300IoParameter
        c2341.ch_class_id = 149
        ret = RecvFrom2300_IoParameter(CommRes, c2341)
        If ret <> 1 Then Return ret

        If CompMemory(c2341, To2300IoParameter(Setting2342, MeasMemberSetting)) = False Then
            fSame = False
            If fToPC = True Then
                ret = SendTo2300_IoParameter(CommRes, Setting2342, MeasMemberSetting)
                If ret <> 1 Then Return ret
            End If
        End If

        Dim c2323(7) As Module2342.Class2300OutParameter
        For iCH As Integer = 0 To c2323.GetUpperBound(0)
            c2323(iCH) = New Module2342.Class2300OutParameter
            ret = RecvFrom2300_OutParameter(CommRes, c2323(iCH), iCH)
            If ret <> 1 Then Return ret

            ' True is -1, so True - fToPC is 0 (False) when fToPC is True and -1 (True) when it is
            ' False, meaning the flag passed is Not fToPC.
            If c2323(iCH).Compare(To2300OutParameter(Setting2342, MeasMemberSetting, iCH), True - fToPC) = False Then
                fSame = False
                If fToPC = True Then
                    ret = SendTo2300_OutParameter(CommRes, Setting2342, MeasMemberSetting, iCH)
                    If ret <> 1 Then Return ret
                End If
            End If
        Next
        ' This method only ever sets fResultSame to False, so the caller has to start it True.
        If fSame = False Then
            fResultSame = False
            If fToPC = False Then
                ' Both the Io and Out parameters read above are converted, replacing the PC
                ' settings with the module's.
                ToPCSetting(c2341, c2323, Setting2342, MeasMemberSetting)
                SetMeasMember(MeasMemberSetting)
            End If
        End If

        Return CommStatusEnum.Success
    End Function

    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        ' The literal passed for the ByRef flag throws away the sameness result; only the
        ' read-back into the PC settings matters.
        Return SettingCheck(CommRes, False, False)
    End Function

    '---------------------------
    '以下全関数参照：HiLogicParameterS.txt

    Private Function SendTo2300_IoParameter(ByVal CommRes As Object, ByVal cPC As Module2342.ClassSetting2342, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Integer
        Dim c As Module2341.Class2300IoParameter = To2300IoParameter(cPC, Member)
        ' Io parameter goes to instance 1, matching the command list.
        Return CType(Parent, H2300.I2300ComModule).SetAttributeAll(CommRes, c, ModuleID, 1)

    End Function

    Private Function RecvFrom2300_IoParameter(ByVal CommRes As Object, ByRef c As Module2341.Class2300IoParameter) As Integer
        ' In simulation the current PC settings are returned, so a comparison finds no difference.
        If ModuleSystem.SIMULATION = True Then
            c = To2300IoParameter(Setting2342, MeasMemberSetting)
            Return CommStatusEnum.Success
        End If

        Dim cData As H2300.I2300ClassData = c
        Dim ret As Integer = CType(Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, cData, ModuleID, 1)
        If ret <> CommStatusEnum.Success Then Return ret
        c = CType(cData, Module2341.Class2300IoParameter)

        ' The module's stock comment string is replaced with the default module name before
        ' comparison or import.
        If c.Comment = "2342 OUTPUT MODULE" Then
            c.Comment = GetDefaultModuleName(ModuleType)
        End If
        Return CommStatusEnum.Success
    End Function

    Private Function SendTo2300_OutParameter(ByVal CommRes As Object, ByVal cPC As Module2342.ClassSetting2342, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting, ByVal CHIndex As Integer) As Integer
        Dim c As Module2342.Class2300OutParameter = To2300OutParameter(cPC, Member, CHIndex)
        ' Channel parameters use instance CHIndex + 1, the range 1 to 8.
        Return CType(Parent, H2300.I2300ComModule).SetAttributeAll(CommRes, c, ModuleID, CHIndex + 1)
    End Function

    Private Function RecvFrom2300_OutParameter(ByVal CommRes As Object, ByRef c As Module2342.Class2300OutParameter, ByVal CHIndex As Integer) As Integer
        ' Simulation returns the PC-side conversion, the same as the Io read.
        If ModuleSystem.SIMULATION = True Then
            c = To2300OutParameter(Setting2342, MeasMemberSetting, CHIndex)
            Return CommStatusEnum.Success
        Else
            Dim cData As H2300.I2300ClassData = c
            Dim ret As Integer = CType(Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, cData, ModuleID, CHIndex + 1)
            If ret <> CommStatusEnum.Success Then Return ret
            c = CType(cData, Module2342.Class2300OutParameter)
            Return CommStatusEnum.Success
        End If
    End Function

    '2342はレコーダー設定を持たない
    Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            ' 119 when the logic logger is enabled, otherwise 120.
            Return IIf(Setting2342.LogicLogger = True, CByte(119), CByte(120))
        End Get
    End Property
    Public Overrides Function IsMeasRecordModule() As Boolean
        'メモリー格納モジュールか
        Return Setting2342.LogicLogger
    End Function
    ''' <summary>
    ''' Left empty, so no member is added to the recorded lists.
    ''' </summary>
    Protected Overrides Sub GetRecMember( _
                        ByVal MemberList As System.Collections.Generic.List(Of ClassMeasMember), _
                        ByVal AttrList As System.Collections.Generic.List(Of ClassMeasModule.EnumRecAttribute), _
                        ByVal rMode As Integer, _
                        Optional ByVal fEnabledOnly As Boolean = True _
                        )
        '2342はレコーダー設定を持たない
    End Sub

    ''' <summary>
    ''' Builds eight disabled logic members named CH1 to CH8, with module alarm on and scaling and
    ''' module alarm output and filter off.
    ''' </summary>
    Public Function CreateMeasMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting()
        '2342の測定値メンバーデータを作成する。
        Dim v(7) As ModuleMeasMember.ClassMeasMemberSetting
        For iCH As Integer = 0 To v.GetUpperBound(0)
            v(iCH) = New ModuleMeasMember.ClassMeasMemberSetting
            With v(iCH)
                .Name = "CH" & (iCH + 1).ToString
                .Comment = .Name
                .IsLogic = True
                .Enabled = False
                .ScaleEnabled = False
                'PC Setting
                .ModuleScale = False
                .ModuleAlarmOut = False
                .ModuleAlarmFilter = False
                .ModuleAlarm = True
            End With
        Next
        Return v
    End Function
    ''' <summary>
    ''' Converts module-side parameters into the PC settings and member settings; Member and Out2300
    ''' are read by the same channel index, so both need matching length.
    ''' </summary>
    Private Sub ToPCSetting(ByVal Io2300 As Module2341.Class2300IoParameter, _
                            ByVal Out2300() As Module2342.Class2300OutParameter, _
                            ByVal Pc As Module2342.ClassSetting2342, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)
        Pc.Comment = Io2300.Comment
        Pc.LogicLogger = ToVbBool(Io2300.LogicLogger)
        For iCH As Integer = 0 To Member.GetUpperBound(0)
            Member(iCH).Enabled = ToVbBool(Out2300(iCH).Use)
            Member(iCH).Comment = Out2300(iCH).Comment
            Member(iCH).IntAlarm.Enabled = Member(iCH).Enabled      '無条件に有効
            With Pc.CH(iCH)
                .LogicActiveHi = ToVbBool(Out2300(iCH).LogicActiveHi)
                .UseLockResetSW = ToVbBool(Out2300(iCH).reset_lock_use)
                .IsWatchModule = ToVbBool(Out2300(iCH).alarm_watch)
                ' one_shot packs seconds in bits 0 to 6 and the power-on flag in bit 7. For
                ' example 0x85 gives 5 s with power-on, and 0 turns one-shot off, leaving
                ' OneShotSec as it was.
                .OneShotMode = (Out2300(iCH).one_shot <> 0)
                If .OneShotMode = True Then
                    .OneShotSec = Out2300(iCH).one_shot And &H7F
                    .OutOneShotPowerOn = ((Out2300(iCH).one_shot And &H80) <> 0)
                End If
                .OneShotDelay = Out2300(iCH).delay_time


                ' Disabled channels are forced to PC control; the PC order is read only for
                ' enabled PC-controlled channels.
                If Member(iCH).Enabled = False Then
                    .IsWatchModule = False      '無効CHは監視なしとする
                ElseIf .IsWatchModule = False Then
                    .OutValue = ToVbBool(Out2300(iCH).pc_order)
                Else
                    .AlarmModuleType = Out2300(iCH).watch_module
                    .AlarmModuleID = Out2300(iCH).alarm_watch_id
                    .AlarmMonitorClassID = Out2300(iCH).watch_classid


                    ' Logic sources always get monitor class 119, whatever the module reported.
                    If .AlarmModuleType = 10 Then
                        'ロジック
                        .AlarmMonitorClassID = 119
                        Dim MultiBit As Integer = 1
                        For i As Integer = 0 To .AlarmMember2341.GetUpperBound(0)
                            ' Each flag takes one bit of logic_comp_bit; for example 5 sets flags
                            ' 0 and 2.
                            .AlarmMember2341(i) = ((MultiBit And Out2300(iCH).logic_comp_bit) <> 0)
                            MultiBit <<= 1      '1ビット左(1→2→4→8)にシフト
                        Next
                    Else
                        '2341/2342
                        .AlarmMemberIndex = GetMemberIndexFromMonitorClassOffset(.AlarmModuleType, Out2300(iCH).data_offset)
                        .AlarmLoValueS = Out2300(iCH).alarm_lo_value
                        .AlarmHiValueS = Out2300(iCH).alarm_hi_value
                    End If
                    .AlarmOut = Out2300(iCH).alarm_out
                    .Alarm2341BitAND = ToVbBool(Out2300(iCH).and_or)
                    ' Combines the low byte and upper byte; for example 0x2C and 0x01 give 300.
                    .AlarmFilterWidth = CInt(Out2300(iCH).filter_width) Or (CInt(Out2300(iCH).filter_width_upper) << 8)
                    .AlarmRelateCH = Out2300(iCH).relate_ch

                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Only the comment and the logger flag are carried, with class ID 149.
    ''' </summary>
    Private Function To2300IoParameter(ByVal Pc As Module2342.ClassSetting2342, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Module2341.Class2300IoParameter
        Dim c2300 As New Module2341.Class2300IoParameter
        c2300.ch_class_id = 149
        With Pc
            c2300.Comment = .Comment
            c2300.LogicLogger = To2300Bool(.LogicLogger)
        End With
        Return c2300
    End Function

    ''' <summary>
    ''' Inverse of ToPCSetting for one channel. Alarm fields are filled only for enabled watch
    ''' channels whose source module still exists in the parent; otherwise alarm_watch goes out as
    ''' off.
    ''' </summary>
    Private Function To2300OutParameter(ByVal Pc As Module2342.ClassSetting2342, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting, ByVal CHIndex As Integer) As Module2342.Class2300OutParameter
        Dim c2300 As New Module2342.Class2300OutParameter
        c2300.Use = To2300Bool(Member(CHIndex).Enabled)
        c2300.Comment = Member(CHIndex).Comment

        With Pc.CH(CHIndex)
            c2300.LogicActiveHi = To2300Bool(.LogicActiveHi)
            c2300.reset_lock_use = To2300Bool(.UseLockResetSW)
            c2300.alarm_watch = To2300Bool(.IsWatchModule)
            If .OneShotMode = True Then
                ' Seconds plus 0x80 for power-on, so 5 s with power-on gives 0x85. ToPCSetting
                ' reads back only the low seven bits, so values from 0 to 127 survive the round
                ' trip.
                c2300.one_shot = CByte(.OneShotSec)
                If .OutOneShotPowerOn = True Then c2300.one_shot += CByte(&H80)
            Else
                c2300.one_shot = 0
            End If
            c2300.delay_time = CUShort(.OneShotDelay)


            ' Disabled channels are sent without watching, the same rule ToPCSetting applies on
            ' the way back.
            If Member(CHIndex).Enabled = False Then
                c2300.alarm_watch = To2300Bool(False)       '無効なら監視なしとする
            ElseIf .IsWatchModule = False Then
                'PC制御
                If .OneShotMode = True Then
                    ' A one-shot PC channel always sends order 0, whatever OutValue holds.
                    c2300.pc_order = 0
                Else
                    c2300.pc_order = To2300Bool(.OutValue)
                End If
            ElseIf CType(Parent.GetMeasModule(.AlarmModuleID), Class2300MeasModule) Is Nothing Then
                'アラームが存在しない
                c2300.alarm_watch = To2300Bool(False)
            Else
                ' Type, ID and class ID are narrowed to bytes for the module.
                c2300.watch_module = CByte(.AlarmModuleType)
                c2300.alarm_watch_id = CByte(.AlarmModuleID)
                c2300.watch_classid = CByte(.AlarmMonitorClassID)


                ' Logic sources are sent as data type 1, offset 0 and a bit mask built from
                ' AlarmMember2341.
                If .AlarmModuleType = 10 Then
                    '2328
                    c2300.data_type = 1
                    c2300.data_offset = 0
                    c2300.logic_comp_bit = 0
                    For i As Integer = 0 To .AlarmMember2341.GetUpperBound(0)
                        ' Flag i adds bit i, so flags 0 and 2 give 5.
                        If .AlarmMember2341(i) = True Then c2300.logic_comp_bit += CInt(1 << i)
                    Next
                Else
                    'その他アナログ
                    c2300.data_type = 0
                    ' Analog sources send data type 0, the member's offset within the monitor
                    ' class, and the low and high alarm values.
                    c2300.data_offset = CByte(GetMemberOffsetInMonitorClass(.AlarmModuleType, .AlarmMemberIndex))
                    c2300.alarm_lo_value = .AlarmLoValueS
                    c2300.alarm_hi_value = .AlarmHiValueS
                End If
                c2300.alarm_out = CByte(.AlarmOut)
                c2300.and_or = To2300Bool(.Alarm2341BitAND)
                ' Split into two bytes; for example 300 gives 0x2C and 0x01.
                c2300.filter_width = CByte(.AlarmFilterWidth And &HFF)
                c2300.filter_width_upper = CByte((.AlarmFilterWidth >> 8) And &HFF)
                c2300.relate_ch = CByte(.AlarmRelateCH)

            End If
        End With
        Return c2300
    End Function

End Class
