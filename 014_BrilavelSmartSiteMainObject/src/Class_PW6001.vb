' Models a power analyzer module by keeping a PC-side low-power settings object and an array of
' per-channel measurement-member settings, and converting them to and from the device-side
' structure exchanged through the parent communication module. The constructor either restores
' everything from the XML settings file through LoadFile or builds defaults: it converts a blank
' device structure with ToPCLowPower, then applies system-manager defaults. Sending, checking and
' reading settings all pass through To2300LowPower and ToPCLowPower. Before any device structure
' is created, the channel count is copied into the module-level mod_CH_COUNT_PW6001.
' Firmware-dependent features are gated on Version, after any value of 900 or more is reduced by
' 700.
Imports Brilavel.SmartSite.[Lib]

Public Class Class_PW6001
    Inherits Class_PowerAnalyzerBase

    '低速モジュール
    Private LowPower As _Module_PW6001.ClassLowPower_PW6001


    'チャンネル数
    Private m_CH_COUNT_PW6001 As Integer = 1
    ''' <summary>
    ''' The setter writes the count to three places: the module-level count that sizes device
    ''' structures, the system manager's record for this ComID and ModuleID, and the field. Assign
    ''' through the property rather than the field so the three stay in step.
    ''' </summary>
    Private Property CH_COUNT_PW6001 As Integer
        Get
            Return m_CH_COUNT_PW6001
        End Get
        Set(ByVal value As Integer)
            _Module_PW6001.mod_CH_COUNT_PW6001 = value
            SystemManager.SetChCountModel(ComID, ModuleID, value)
            m_CH_COUNT_PW6001 = value
        End Set
    End Property
    Private m_ModelName As String
    ''' <summary>
    ''' Model and Serial are filled from the system manager in SetDefaultValue.
    ''' </summary>
    Property Model() As String
        Get
            Return m_ModelName
        End Get
        Set(ByVal value As String)
            m_ModelName = value
        End Set
    End Property

    Private m_Serial As String
    Property Serial() As String
        Get
            Return m_Serial
        End Get
        Set(ByVal value As String)
            m_Serial = value
        End Set
    End Property
    '------------------------------------------------------------------------------------------------------------
    '　関数名 　　：New
    Public Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

        ' The channel count must be known before any settings array is built, because
        ' CreateMeasMemberSetting and every device structure are sized from it.
        CH_COUNT_PW6001 = Manager.GetSystemManager.GetChCountModel(ComModule.ComID, ModuleID)

        ' An existing module that loads its file successfully skips all default setup. A failed
        ' load sets fNewCreate to True and falls through to build defaults. When no file exists,
        ' the defaults are built with fNewCreate left False.
        If fNewCreate = False Then
            If MyManager.IsExistXmlSettingFile(Me) Then
                If LoadFile() Then Exit Sub
                fNewCreate = True
            End If
        End If
        ' A freshly constructed device structure is converted through ToPCLowPower, so LowPower
        ' and the members take whatever an untouched device structure maps to, including display
        ' defaults.
        LowPower = New _Module_PW6001.ClassLowPower_PW6001
        Dim LowPw As New _Module_PW6001.ClassPW6001LowPower '本体値
        MeasMemberSetting = CreateMeasMemberSetting()
        ToPCLowPower(LowPw, LowPower, MeasMemberSetting)
        ' SetDefaultValue then overwrites comments, names, units and alarms with values from the
        ' system manager.
        SetDefaultValue(Manager, ModuleType, ModuleID, ComModule, fNewCreate)
        SetMeasMember(MeasMemberSetting) 'V12.00
    End Sub
    '------------------------------------------------------------------------------------------------------------
    '　関数名 　　：DisposeFunc
    '　機能 　　　：終了処理関数
    Protected Overrides Sub DisposeFunc()
        MyBase.DisposeFunc()
    End Sub
    '---------------------------------------------------------------------------------------
    '機能：モジュール削除前に呼ばれる関数
    Protected Overrides Sub RemoveFunc()
        MyBase.RemoveFunc()
    End Sub
    'コメント
    Public Overrides ReadOnly Property ModuleComment() As String
        Get
            Return LowPower.Comment
        End Get
    End Property

    'モニタークラスID
    Public Overrides ReadOnly Property MonitorClassID() As Integer
        Get
            Return 103
        End Get
    End Property

    Private ReadOnly Property AlarmFilterEnabled() As Boolean
        Get
            ' Example: Version 934 becomes 234 and enables the filter; 900 becomes 200 and 233
            ' stays 233, and both disable it.
            Dim FirmVer As Integer = Me.Version
            If FirmVer >= 900 Then FirmVer -= 700
            Return FirmVer >= 234
        End Get
    End Property

    Public ReadOnly Property PreHeatEnabled() As Boolean
        Get
            ' Same normalisation as AlarmFilterEnabled with a threshold of 237, so 936 becomes 236
            ' and gives False.
            Dim FirmVer As Integer = Me.Version
            If FirmVer >= 900 Then FirmVer -= 700
            Return FirmVer >= 237
        End Get
    End Property

    ''' <summary>
    ''' Maps a heat_time index to the table value: item 3 gives 10. A negative or too-large index
    ''' gives 0. CheckRecord treats the result as seconds.
    ''' </summary>
    Public Function PreHeatTime(ByVal item As Integer) As Integer
        Dim Times() As Integer = {1, 2, 5, 10, 30, 60}
        If item >= 0 AndAlso item < Times.Length Then
            PreHeatTime = Times(item)
        Else
            PreHeatTime = 0
        End If
    End Function

    ''' <summary>
    ''' Same normalisation with a threshold of 245.
    ''' </summary>
    Public ReadOnly Property IsEnabledVersion2304EdgeSelect() As Boolean
        Get
            Dim FirmVer As Integer = Me.Version
            If FirmVer >= 900 Then FirmVer -= 700
            Return FirmVer >= 245
        End Get
    End Property

    Public Overrides Function SaveFile() As Boolean
        ' The alarm-filter flags are refreshed for the current firmware before saving, so the file
        ' matches what To2300LowPower would send.
        SetMeasMemberSettingDependentUponVersion(MeasMemberSetting)

        Dim TmpStruct As New StructSavePW6001
        TmpStruct.Identity = Me.Identity
        TmpStruct.LowPower = Me.LowPower
        TmpStruct.Record = Me.Record
        TmpStruct.MemberSetting = MeasMemberSetting
        Return MyManager.SerializeSetting(Me, TmpStruct)
    End Function

    Public Overrides Function LoadFile() As Boolean
        ' The previous Record is kept so the failure path can put it back.
        Dim PrevRecord As H2300.ClassRecord = Me.Record
        Dim obj As Object = MyManager.DeserializeSetting(Me, GetType(StructSavePW6001))
        If Not obj Is Nothing Then
            Try
                ' The channel count comes from the saved member array and is propagated through
                ' the property setter. If the array is missing, reading Length throws, and the
                ' Catch sends control to LoadError.
                CH_COUNT_PW6001 = DirectCast(obj, StructSavePW6001).MemberSetting.Length
                With DirectCast(obj, StructSavePW6001)
                    ' An Identity missing from the file leaves the current one in place.
                    If Not .Identity Is Nothing Then Me.Identity = .Identity
                    Me.LowPower = .LowPower
                    Me.Record = .Record
                    MeasMemberSetting = .MemberSetting
                    ' A missing Record, LowPower or member array, or a member array of the wrong
                    ' size, is treated like a corrupt file.
                    If Record Is Nothing OrElse LowPower Is Nothing OrElse MeasMemberSetting Is Nothing OrElse _
                       MeasMemberSetting.GetUpperBound(0) <> CH_COUNT_PW6001 - 1 Then
                        GoTo LoadError
                    End If
                    SetMeasMemberSettingDependentUponVersion(MeasMemberSetting)
                End With
            Catch ex As Exception
                GoTo LoadError
            End Try
            SetMeasMember(MeasMemberSetting)
            Return True
        End If
' The failure path restores only Record and shows the message with the parent ID in "00" format
' and the own ID in "-00" format, e.g. 3 and 5 give "03" and "-05". Returning False makes the
' constructor build defaults.
LoadError:
        Me.Record = PrevRecord
        MessageBox.Show(String.Format(My.Resources.Res_Class230x.Res_SettingFileError, Parent.ID.ToString("00"), ID.ToString("-00")))
        Return False
    End Function
    ''' <summary>
    ''' Returns clones of the record, low-power settings and each member, so edits by the caller do
    ''' not reach this module's state.
    ''' </summary>
    Public Sub GetSetting(ByRef r As H2300.ClassRecord, ByRef l As Module230x.ClassLowPower, ByRef m() As ModuleMeasMember.ClassMeasMemberSetting)
        r = Record.Clone
        l = DirectCast(LowPower.Clone, _Module_PW6001.ClassLowPower_PW6001)
        Dim TmpMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting = Nothing
        ReDim TmpMemberSetting(MeasMemberSetting.GetUpperBound(0))
        For i As Integer = 0 To TmpMemberSetting.GetUpperBound(0)
            TmpMemberSetting(i) = MeasMemberSetting(i).Clone
        Next
        m = TmpMemberSetting
    End Sub

    ''' <summary>
    ''' Members are copied by index over this module's existing array, so m needs at least as many
    ''' entries and the array length never changes. Display defaults are then recomputed from the
    ''' new m_range values.
    ''' </summary>
    Public Sub SetSetting(ByVal r As H2300.ClassRecord, ByVal l As Module230x.ClassLowPower, ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, ByVal ModuleID As Integer)
        SetModuleID(ModuleID)
        Record = r.Clone
        LowPower = l.Clone

        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            MeasMemberSetting(i) = m(i).Clone
        Next
        SetDefaultDispSetting(LowPower, MeasMemberSetting)
        SetMeasMember(MeasMemberSetting) 'V12.00
    End Sub

    Protected Overrides Function ShowSettingFormFunc() As System.Windows.Forms.DialogResult
        ' The second argument passes the system manager's InMapEditor flag to the bridge dialog.
        Return SmartSite.LibBridge.ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function

    Protected Overrides Function _GetListOfModuleSettings() As List(Of H2300.I2300ClassData)
        ' The device form is built from current state on each call, so the list is a snapshot.
        Return New List(Of H2300.I2300ClassData)({To2300LowPower(LowPower, MeasMemberSetting)})
    End Function

    Protected Overrides Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As List(Of Byte), ByVal InstIDList As List(Of Byte))

        ' ClassIDList and InstIDList are parallel: entries at the same index form one
        ' class/instance pair.
        ClassIDList.Add(CByte(141))
        InstIDList.Add(CByte(1))

    End Sub

    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        ' Base settings go first; only a result of 1 leads to sending this module's low-power
        ' structure, and any other code is returned unchanged.
        Dim rt As Integer = MyBase.FuncSendSetting(CommRes)
        If rt <> 1 Then Return rt
        Return SendTo2300_LowPower(CommRes, LowPower, MeasMemberSetting)
    End Function

    ':側で設定確認が行われた後に呼ばれる関数
    'パラメータ
    ' CommRes       : コントローラー受信オブジェクト
    ' fToPC         : 比較結果ダイアログボックスを出してから、以降の処理を呼び出し元が行う。
    ' fResultSame   : 比較結果。 True⇒同じ
    'Return   1 正常終了
    ' 1以外 エラー
    Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
        Dim rt As Integer = MyBase.SettingCheck(CommRes, fToPC, fResultSame)
        If rt <> 1 Then Return rt

        '本体設定吸い出し
        _Module_PW6001.mod_CH_COUNT_PW6001 = CH_COUNT_PW6001
        ' The module-level count is set just above so this structure's arrays are sized to this
        ' module's channels.
        Dim Low As New _Module_PW6001.ClassPW6001LowPower
        rt = RecvFrom2300_LowPower(CommRes, Low)
        If rt <> 1 Then Return rt

        '本体設定からpcのデータにマスク
        Dim MaskedLow As _Module_PW6001.ClassPW6001LowPower = To2300LowPower(LowPower, MeasMemberSetting)
        ' The device values are masked by a round trip through the PC form, so fields the PC form
        ' does not keep compare equal: for example, alarm_filter is forced to 0 when the filter is
        ' unsupported, and a pt_type outside 0..1 becomes 0.
        Low = Mask2300LowPower(Low)

        'PCの設定と本体設定が違っていた場合
        If H2300.CompMemory(Low, MaskedLow) = False Then
            fResultSame = False

            If fToPC Then
                Return SendTo2300_LowPower(CommRes, LowPower, MeasMemberSetting)
            Else
                ToPCLowPower(Low, LowPower, MeasMemberSetting)
                SetMeasMember(MeasMemberSetting)
            End If
        End If
        Return 1
    End Function

    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        ' After a successful read, the device values overwrite the PC settings. The read result
        ' code is returned either way.
        Dim rt As Integer = MyBase.GetSettingFromRealModule(CommRes)
        If rt <> 1 Then Return rt

        _Module_PW6001.mod_CH_COUNT_PW6001 = CH_COUNT_PW6001
        Dim Low As New _Module_PW6001.ClassPW6001LowPower
        rt = RecvFrom2300_LowPower(CommRes, Low)
        If rt = 1 Then
            ToPCLowPower(Low, LowPower, MeasMemberSetting)
            SetMeasMember(MeasMemberSetting) 'V12.00
        End If
        Return rt
    End Function

    Private Function SendTo2300_LowPower(ByVal CommRes As Object, ByVal pcl As _Module_PW6001.ClassLowPower_PW6001, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Integer
        '本体の形への変換
        Dim Low As _Module_PW6001.ClassPW6001LowPower = To2300LowPower(pcl, Member)
        ' DirectCast throws if Parent does not implement I2300ComModule. The last argument 1
        ' matches the instance ID listed in _GetListOfModuleSettingsCommand.
        Return DirectCast(Parent, H2300.I2300ComModule).SetAttributeAll(CommRes, Low, ModuleID, 1)
    End Function

    Private Function RecvFrom2300_LowPower(ByVal CommRes As Object, ByRef l As _Module_PW6001.ClassPW6001LowPower) As Integer
        ' In simulation, the device is stood in for by the current PC settings, so a following
        ' comparison finds no difference.
        If ModuleSystem.SIMULATION Then
            l = To2300LowPower(LowPower, MeasMemberSetting)
            Return 1
        End If

        Dim rt As Integer = DirectCast(Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, l, ModuleID, 1)
        If rt <> 1 Then Return rt

        Dim i As Integer
        ' A device comment equal to a default comment entry is replaced by the module type's
        ' default name.
        For i = 0 To Default230xComment.GetUpperBound(0)
            If l.Comment = Default230xComment(i) Then '初期コメントの場合
                l.Comment = SysDefine.GetDefaultModuleName(ModuleType)
                Exit For
            End If
        Next
        ' For channels whose scale is off, a default unit is cleared to "". This matches
        ' To2300LowPower, which writes "" for ScaleMode 0.
        For i = 0 To CH_COUNT_PW6001 - 1
            If IsScaleOff(i, l) Then '測定量が初期値と同じならば
                For j As Integer = 0 To Default230xUnit.GetUpperBound(0)
                    If l.Unit(i).Text = Default230xUnit(j) Then
                        l.Unit(i).Text = ""
                        Exit For
                    End If
                Next
            End If
        Next
        Return 1
    End Function

    Public Overrides ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            ' Instantaneous-only recording always uses 103. Otherwise the record mode indexes
            ' {103, 104, 105}, so mode 2 gives 105, and a mode outside 0..2 throws. IIf evaluates
            ' both branches, so Record must be non-null even when RecordMode is passed.
            If Me.IsRecModeInstOnly Then
                Return 103
            End If

            Return ({103, 104, 105})(IIf(RecordMode = -1, Record.record_mode, RecordMode))
        End Get
    End Property

    Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
        Get
            ' Instantaneous-only applies to ModuleType 3 or whenever preheat is on.
            Return ModuleType = 3 OrElse LowPower.preheat
        End Get
    End Property

    Public Overrides Function CheckRecord(ByVal s As ModuleRecord.ClassRecordSetting, ByRef msg As String) As Boolean
        ' Only preheat constrains recording. It fails when a common interval, converted to
        ' seconds, is shorter than the preheat time. Example: heat_time 2 gives 5 seconds, so a
        ' 1-second interval returns False with a message.
        If LowPower.preheat = False Then Return True

        If s.Setting.Common AndAlso H2300.GetIntervalSec(s.Setting.CommonInterval) < PreHeatTime(LowPower.heat_time) Then
            msg = String.Format(My.Resources.Res_Class230x.Res_CheckRecordError1, FullName, PreHeatTime(LowPower.heat_time).ToString() + My.Resources.Res_Class230x.Res_sec, H2300.GetRecIntervalString()(s.Setting.CommonInterval)) & vbCrLf & My.Resources.Res_Class230x.Res_Note1
            Return False
        End If
        Return True
    End Function

    Private Function CreateMeasMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting()
        Dim MeasMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
        ' One entry per channel, named CH1, CH2 and so on, with each comment initially equal to
        ' its name. ModuleAlarmFilter is set False here and then replaced by the firmware check at
        ' the end.
        ReDim MeasMemberSetting(CH_COUNT_PW6001 - 1)
        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            MeasMemberSetting(i) = New ModuleMeasMember.ClassMeasMemberSetting
            With MeasMemberSetting(i)
                .Name = "CH" + (i + 1).ToString
                .Comment = .Name
                .Enabled = True
                .ScaleEnabled = True
                .ModuleScale = True
                .ModuleAlarm = True
                .ModuleAlarmOut = True
                .ModuleAlarmFilter = False

                With .Disp
                    .DgtCustomized = False      '全チャネル初期値の桁数&単位が取得できるわけでは無いため、初期値を使用する
                    .ScaleMode = 0
                End With
            End With
        Next
        SetMeasMemberSettingDependentUponVersion(MeasMemberSetting)
        Return MeasMemberSetting
    End Function

    Sub SetMeasMemberSettingDependentUponVersion(ByVal m() As ModuleMeasMember.ClassMeasMemberSetting)
        ' Every channel gets the same flag, since filter support depends only on firmware.
        Dim isEnabledAlarmFilter As Boolean = AlarmFilterEnabled
        For i As Integer = 0 To m.GetUpperBound(0)
            m(i).ModuleAlarmFilter = isEnabledAlarmFilter
        Next
    End Sub

    'インターフェースに制御移譲
    Private Sub ToPCLowPower(ByVal Source As _Module_PW6001.ClassPW6001LowPower, ByVal Pc As _Module_PW6001.ClassLowPower_PW6001, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)

        Dim l As _Module_PW6001.ClassPW6001LowPower = Source

        Pc.Comment = l.Comment

        ' Bit 7 of moni_mode is split off. &H82 gives moni_mode 2, and the non-zero &H80 part sets
        ' RecUseMoniMode. To2300LowPower puts the bit back.
        Pc.moni_mode = l.moni_mode And Not &H80
        Pc.RecUseMoniMode = (l.moni_mode And &H80) 'RecordとLowPowerが共通のモニターモード設定を使う指定

        '-------------------------------------
        '各チャンネル用設定
        '-------------------------------------
        For i As Integer = 0 To Member.GetUpperBound(0)

            ' The internal alarm starts disabled, and only the ordinary-mode branch below
            ' re-enables it.
            Member(i).IntAlarm.Enabled = False

            ' alarm_out is a single shared byte, so every channel gets the same result. A value of
            ' 3 means preheat, with AlarmOut 0.
            If l.alarm_out = &H3 Then
                Member(i).IntAlarm.AlarmOut = 0
                Pc.preheat = True
            Else
                Member(i).IntAlarm.AlarmOut = l.alarm_out
                Pc.preheat = False
            End If

            ' Mode 2 reuses each channel's alarm HiValue as its MaxInteg. Mode 4 reads the bytes
            ' of channel 0's HiValue as an Int32 time that becomes IntegResetTime. In both modes
            ' the alarm limits are left as they were.
            If Pc.moni_mode = &H2 Then
                '積算電力測定モードの場合
                Pc.MaxInteg(i) = l.Alarm(i).HiValue

            ElseIf Pc.moni_mode = &H4 Then
                '積分計測ステータスの場合
                Pc.IntegResetTime = H2300.ToDate(BitConverter.ToInt32(BitConverter.GetBytes(l.Alarm(0).HiValue), 0))

            Else
                Member(i).IntAlarm.Enabled = H2300.ToVbBool(l.alarm_mode(i))

                ' Except for ModuleType 3, the filter width is 16 bits: alarm_filter is the low
                ' byte and m_filter the high byte. For example, 10 and 1 give 10 + 256 = 266. A
                ' zero width leaves the existing FilterWidth unchanged.
                Dim alarm_filter As Integer = l.alarm_filter(i)
                If ModuleType <> 3 Then '2305の場合はm_filterはアラームフィルタを兼用する
                    alarm_filter = alarm_filter + (CInt(l.m_filter(i)) << 8)
                End If
                If alarm_filter > 0 Then
                    Member(i).IntAlarm.FilterWidth = alarm_filter
                End If

                ' Disabled alarms get the full float range, so they never trip.
                If Member(i).IntAlarm.Enabled Then
                    Member(i).IntAlarm.LoValue = l.Alarm(i).LoValue
                    Member(i).IntAlarm.HiValue = l.Alarm(i).HiValue
                Else
                    Member(i).IntAlarm.LoValue = -FLT_MAX
                    Member(i).IntAlarm.HiValue = FLT_MAX
                End If
            End If
            ' A scale that is off clears the member scale. A differing scale switches the member
            ' to ScaleMode 1 with the device's A, B, exponent and unit and marks its digits
            ' customized. An identical scale leaves the member untouched.
            If IsScaleOff(i, Source) Then
                'Scaleオフのとき
                Member(i).ClearScale()
            ElseIf IsScaleSame(i, Source, Member(i)) = False Then
                Member(i).ClearScale()
                With Member(i).Disp
                    .ScaleMode = 1
                    .ScaleA = l.Scale(i).A
                    .ScaleB = l.Scale(i).B
                    .DgtExpIndex = ModuleValue.ToExpIndex(l.scale_exp(i))
                    .UnitWithoutExp = l.Unit(i).Text
                    .DgtCustomized = True
                End With
            End If
            'モジュール測定量変更したときに変更できないチャンネル用コメントを設定する
            Member(i).Comment = l.ChComment(i).Text

            ' The device flag is inverted: ch_not_use set means the channel is disabled.
            Member(i).Enabled = Not H2300.ToVbBool(l.ch_not_use(i))

            ' Under preheat, the pt_type byte is read as the heat_time index. Otherwise any value
            ' outside 0..1 is stored as 0.
            If Pc.preheat Then
                Pc.heat_time = l.pt_type(0)
            ElseIf l.pt_type(i) < 0 OrElse l.pt_type(i) > 1 Then 'pt_typeに余りのbitを使っているため
                Pc.pt_type(i) = 0
            Else
                Pc.pt_type(i) = l.pt_type(i)
            End If

            Pc.tc_type(i) = l.tc_type(i) '0:k型 1:j型 2:t型  3:e型

            ' Other module types have already folded m_filter into FilterWidth above, so only type
            ' 3 copies it here.
            If ModuleType = 3 Then 'm_filterは2305の場合アラームフィルタも兼ねる。2310の場合はアラームフィルタを専用に使用
                Pc.m_filter(i) = l.m_filter(i)
            End If
            Pc.m_range(i) = l.m_range(i)
            Pc.threshold(i) = l.threshold(i)
        Next
        If ModuleType = 3 Then
            ' For type 3, bit 0 of channel 0's pt_type holds the edge direction.
            Pc.Edge2304Hi2Lo = ((l.pt_type(0) And &H1) <> 0)
        End If
        ' Runs after m_range is copied, because the display defaults are derived per channel from
        ' it.
        SetDefaultDispSetting(Pc, Member)

        l = Nothing
    End Sub

    'インターフェースの形への変換
    Private Function To2300LowPower(ByVal Pc As _Module_PW6001.ClassLowPower_PW6001, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As _Module_PW6001.ClassPW6001LowPower
        'インターフェイス形の変数を宣言
        _Module_PW6001.mod_CH_COUNT_PW6001 = CH_COUNT_PW6001
        ' The module-level count is set first so the new structure's per-channel arrays are sized
        ' to this module.
        Dim l As New _Module_PW6001.ClassPW6001LowPower

        With l
            '本体形へ置き換え
            .Comment = Pc.Comment
            .moni_mode = CByte(Pc.moni_mode)
            If Pc.RecUseMoniMode Then
                ' Restores bit 7, which ToPCLowPower split into RecUseMoniMode.
                .moni_mode = .moni_mode Or &H80
            End If
            ' alarm_out stays 0 in modes 2 and 4. In ordinary mode each channel rewrites it, so
            ' the last channel's AlarmOut is what gets sent, or 3 under preheat.
            .alarm_out = 0
            For i As Integer = 0 To CH_COUNT_PW6001 - 1
                .alarm_mode(i) = H2300.To2300Bool(False)
                ' Mode 2 writes MaxInteg into HiValue. Mode 4 copies 4 bytes of the reset time
                ' into every channel's HiValue, keeping only its time of day on a fixed calendar
                ' day.
                If Pc.moni_mode = &H2 Then
                    .Alarm(i).HiValue = Pc.MaxInteg(i)

                ElseIf Pc.moni_mode = &H4 Then
                    '積分計測モード
                    H2300.CopyMemory(.Alarm(i).HiValue, H2300.To2300Time(New DateTime(2000, 1, 1, Pc.IntegResetTime.Hour, Pc.IntegResetTime.Minute, Pc.IntegResetTime.Second)), 4)

                Else
                    .alarm_mode(i) = H2300.To2300Bool(Member(i).IntAlarm.Enabled)
                    .Alarm(i).LoValue = Member(i).IntAlarm.LoValue
                    .Alarm(i).HiValue = Member(i).IntAlarm.HiValue
                    If Pc.preheat Then
                        .alarm_out = 3
                    Else
                        .alarm_out = CType(Member(i).IntAlarm.AlarmOut, Byte)
                    End If
                End If
                ' Only the low byte of the width goes here (266 gives 10), and it is 0 when
                ' firmware lacks filter support.
                If AlarmFilterEnabled Then
                    .alarm_filter(i) = CByte(Member(i).IntAlarm.FilterWidth And &HFF)
                Else
                    .alarm_filter(i) = 0
                End If
                ' ScaleMode 0 is written as A=1, B=0, exponent 0 and an empty unit, exactly the
                ' pattern IsScaleOff recognises.
                If Member(i).Disp.ScaleMode = 0 Then
                    .Scale(i).A = 1
                    .Scale(i).B = 0
                    .scale_exp(i) = 0
                    .Unit(i).Text = ""
                Else
                    .Scale(i).A = Member(i).Disp.ScaleA
                    .Scale(i).B = Member(i).Disp.ScaleB
                    .scale_exp(i) = CByte(ModuleValue.ToExpRealB(Member(i).Disp.DgtExpIndex))
                    .Unit(i).Text = Member(i).Disp.UnitWithoutExp
                End If

                .ch_not_use(i) = H2300.To2300Bool(Not Member(i).Enabled)

                'モジュール測定量変更したときに変更できないチャンネル用コメントを設定する
                .ChComment(i).Text = Member(i).Comment

                ' Under preheat, heat_time goes into channel 0's pt_type, and other channels keep
                ' the structure's initial values.
                If Pc.preheat Then
                    .pt_type(0) = CType(Pc.heat_time, Byte)
                Else
                    Dim tt As Byte

                    tt = CByte(Pc.pt_type(i))
                    .pt_type(i) = tt
                End If

                'PW6001はP.TrCT設定
                .tc_type(i) = CByte(Pc.tc_type(i))

                ' Other types carry the high byte of the filter width in m_filter, so 266 gives 1.
                If ModuleType = 3 Then
                    'm_filterは2305の場合アラームフィルタも兼ねる。2310の場合はアラームフィルタを専用に使用
                    .m_filter(i) = CByte(Pc.m_filter(i))
                Else
                    .m_filter(i) = CByte((Member(i).IntAlarm.FilterWidth >> 8) And &HFF)
                End If
                .m_range(i) = CByte(Pc.m_range(i))
                .threshold(i) = CByte(Pc.threshold(i))
            Next
            If ModuleType = 3 Then
                ' For type 3 the edge bit is written after the loop, replacing whatever was placed
                ' in pt_type(0) during it.
                .pt_type(0) = CByte(IIf(Pc.Edge2304Hi2Lo, &H1, &H0))
            End If
        End With

        Return l
    End Function

    '本体形設定をPC形へコンバートしてからPC設定をマスクし、本体形設定に戻す。比較対象をマスクする
    Private Function Mask2300LowPower(ByVal Org As _Module_PW6001.ClassPW6001LowPower) As _Module_PW6001.ClassPW6001LowPower
        ' Fresh PC objects keep the round trip from touching this module's state. Because the
        ' result passes through both conversions, the masked device values and To2300LowPower
        ' output share the same normalisation.
        _Module_PW6001.mod_CH_COUNT_PW6001 = CH_COUNT_PW6001
        Dim Pc As New _Module_PW6001.ClassLowPower_PW6001
        Dim Member As ModuleMeasMember.ClassMeasMemberSetting() = CreateMeasMemberSetting()
        ToPCLowPower(Org, Pc, Member)
        Return To2300LowPower(Pc, Member)
    End Function

    '測定量、単位が初期値ならばTrue
    Private Function IsScaleOff(ByVal ChIndex As Integer, ByVal l As _Module_PW6001.ClassPW6001LowPower) As Boolean
        ' A unit equal to any default unit counts as empty. The scale is off only when A is 1, B
        ' is 0, the exponent is 0 and the unit is empty.
        Dim tmpStr As String = l.Unit(ChIndex).Text
        For i As Integer = 0 To Default230xUnit.GetUpperBound(0)
            If tmpStr = Default230xUnit(i) Then
                tmpStr = ""
                Exit For
            End If
        Next
        Return (l.Scale(ChIndex).A = 1 And l.Scale(ChIndex).B = 0 And l.scale_exp(ChIndex) = 0 And tmpStr = "")
    End Function

    '測定量、単位がPC設定と同じならばTrue
    Private Function IsScaleSame(ByVal ChIndex As Integer, ByVal l As _Module_PW6001.ClassPW6001LowPower, ByVal Member As ModuleMeasMember.ClassMeasMemberSetting) As Boolean
        With Member
            ' Requires ScaleMode non-zero, so a member without scaling never matches. A device
            ' that reports a real scale therefore always switches the member to that scale.
            Return .Disp.ScaleMode <> 0 And .Disp.ScaleA = l.Scale(ChIndex).A And _
            .Disp.ScaleB = l.Scale(ChIndex).B And _
            .Disp.DgtExpIndex = ModuleValue.ToExpIndex(l.scale_exp(ChIndex)) And _
            .Disp.UnitWithoutExp = l.Unit(ChIndex).Text
        End With
    End Function

    '電圧平方根、直流対応 ファームVer確認省略
    Sub SetDefaultDispSetting(ByVal l As _Module_PW6001.ClassLowPower_PW6001, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)
        ' Defaults are always stored. They replace the unit only when ScaleMode is 0, and replace
        ' the digits only when, in addition, the digits are not customized.
        For i As Integer = 0 To Member.GetUpperBound(0)
            Dim UnitWithoutExp As String = Nothing
            Dim DgtNum, DgtExpIndex As Integer
            GetDefaultDispSetting(i, l.m_range(i), UnitWithoutExp, DgtNum, DgtExpIndex)
            With Member(i).Disp
                .DefUnitWithoutExp = UnitWithoutExp
                .DefDgtNum = DgtNum
                .DefDgtExpIndex = DgtExpIndex
                If .ScaleMode = 0 Then
                    .UnitWithoutExp = .DefUnitWithoutExp
                    If .DgtCustomized = False Then
                        .DgtExpIndex = .DefDgtExpIndex
                        .DgtNum = .DefDgtNum
                    End If
                End If
            End With
        Next
    End Sub

    Private Sub GetDefaultDispSetting(ByVal ChIndex As Integer, ByVal Range2305 As Integer, ByRef UnitWithoutExp As String, ByRef DgtNum As Integer, ByRef DgtExpIndex As Integer)
        Dim ModuleType As Integer = Me.ModuleType
        '測定量自動切替前提
        UnitWithoutExp = MyBase.MeasMemberSetting(ChIndex).Unit
        DgtNum = 1
        DgtExpIndex = ModuleValue.ToExpIndex(0)
    End Sub

    '初期単位
    Private Function Default230xUnit() As String()
        ' A one-entry list that RecvFrom2300_LowPower and IsScaleOff match against to detect an
        ' unchanged device unit.
        Return New String() {"Default230xUnit"}
    End Function

    '初期コメント
    Private Function Default230xComment() As String()
        ' A one-entry list that RecvFrom2300_LowPower matches against to detect an unchanged
        ' device comment.
        Return New String() {"Default230xComment"}
    End Function

    Private Sub SetDefaultValue(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        Model = GetSystemManager.GetModelName()
        Serial = GetSystemManager.GetSerialName()
        LowPower.Comment = GetSystemManager.GetDefaultModuleComment
        ' The internal ID is derived from the hash of the default module comment, so modules given
        ' the same default comment get the same value.
        Dim l As Long = GetSystemManager.GetDefaultModuleComment.GetHashCode
        SetInternalID(l)

        ' Comments, names and units from ToPCLowPower are overwritten with system-manager defaults
        ' for each channel index. The separate Alarm is disabled with the full float range.
        For i As Integer = 0 To MeasMemberSetting.Length - 1
            MeasMemberSetting(i).Comment = GetSystemManager.GetDefaultChComment(i)
            MeasMemberSetting(i).Name = GetSystemManager.GetDefaultChId(i)
            MeasMemberSetting(i).Disp.UnitWithoutExp = GetSystemManager.GetDefaultUnit(i)
            MeasMemberSetting(i).Disp.DgtNum = 1
            MeasMemberSetting(i).Disp.DgtExpIndex = ModuleValue.ToExpIndex(0)
            MeasMemberSetting(i).Alarm.Enabled = False
            MeasMemberSetting(i).Alarm.HiValue = FLT_MAX
            MeasMemberSetting(i).Alarm.LoValue = -FLT_MAX
        Next
    End Sub
End Class
