' Represents a PQ3100 module inside the module manager and keeps its settings in two forms: a
' PC-side LowPower object plus one ClassMeasMemberSetting per channel, and the device-format
' ClassPQ3100LowPower that is exchanged with the hardware. ToPCLowPower and To2300LowPower convert
' between the two forms, and sending, reading, comparing and building the constructor's defaults
' all go through them. SettingCheck compares the device copy with the PC copy only after masking
' the device copy through a round trip. Settings persist as a StructSavePQ3100 through SaveFile
' and LoadFile, and the channel count comes from the system manager on creation or from the saved
' channel array on load. Communication methods return 1 on success and hand any other code
' straight back.
Imports Brilavel.SmartSite.[Lib]

Public Class Class_PQ3100
    Inherits Class_PowerMeterBase

    ''' <summary>
    ''' PC-side module settings such as the comment, monitor mode, preheat flag and per-channel type
    ''' and range values; they are kept alongside MeasMemberSetting.
    ''' </summary>
    Private LowPower As _Module_PQ3100.ClassLowPower_PQ3100
    ''' <summary>
    ''' Backing field for CH_COUNT_PQ3100; the constructor replaces the 1 before any channel array
    ''' is built.
    ''' </summary>
    Private m_CH_COUNT_PQ3100 As Integer = 1
    Private m_ModelName As String
    Private m_Serial As String


    Public Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

        ' The count must be known before CreateMeasMemberSetting sizes the channel array.
        ' Assigning through the property also pushes the value to the shared module value and to
        ' the system manager.
        CH_COUNT_PQ3100 = Manager.GetSystemManager.GetChCountModel(ComModule.ComID, ModuleID)

        ' A successful load restores everything from the file and leaves the constructor early, so
        ' none of the defaults below are applied. A failed load falls through and builds fresh
        ' settings.
        If Not fNewCreate AndAlso MyManager.IsExistXmlSettingFile(Me) Then
            '新規でない場合、設定ファイルから読み込み
            If Not LoadFile() Then
                '読み込み失敗した場合は新規と同じ扱い
                fNewCreate = True
            Else
                Exit Sub
            End If
        End If

        '自身の設定を作成
        LowPower = New _Module_PQ3100.ClassLowPower_PQ3100
        ' A newly constructed device-format object is converted to PC form, so the initial
        ' LowPower and channel settings are whatever ToPCLowPower derives from its starting field
        ' values.
        Dim PcLowPower As New _Module_PQ3100.ClassPQ3100LowPower
        ' Must exist before ToPCLowPower runs, because that method writes into each element of the
        ' array it is given.
        Me.MeasMemberSetting = CreateMeasMemberSetting()
        '２３００設定をＰＣ設定に変換
        ToPCLowPower(PcLowPower, LowPower, MeasMemberSetting)
        '新規作成時初期設定
        SetDefaultValue(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

        ' Applies the finished channel settings; LoadFile, SetSetting and every path that adopts
        ' device settings end with this same call.
        SetMeasMember(MeasMemberSetting)
    End Sub


    Protected Overrides Sub DisposeFunc()


        MyBase.DisposeFunc()

    End Sub

    Protected Overrides Sub RemoveFunc()
        MyBase.RemoveFunc()

    End Sub

    Public Overrides ReadOnly Property ModuleComment() As String
        Get
            Return LowPower.Comment
        End Get
    End Property

#Region "モニタ"

    Public Overrides ReadOnly Property MonitorClassID() As Integer
        Get
            Return 103
        End Get
    End Property

#End Region

#Region "設定"
    '' --------------------------------------------------------------------
    '' <summary>アラームフィルタが設定可能かどうか</summary>
    '' --------------------------------------------------------------------
    Private ReadOnly Property AlarmFilterEnabled() As Boolean
        Get
            ' Versions at or above 900 are shifted down by 700 before the threshold test, so 934
            ' compares as 234 and passes while 933 compares as 233 and fails. Values below 900 are
            ' compared unchanged.
            Dim Ver As Integer = Version
            If 900 <= Ver Then Ver -= 700
            Return 234 <= Ver
        End Get
    End Property
    Public ReadOnly Property PreHeatEnabled() As Boolean
        Get
            ' Uses the same shift as AlarmFilterEnabled with a threshold of 237: 937 becomes 237
            ' and passes, and 236 fails.
            Dim Ver As Integer = Version
            If 900 <= Ver Then Ver -= 700
            Return 237 <= Ver
        End Get
    End Property
    Public Function PreHeatTime(ByVal item As Integer) As Integer
        ' Maps a heat_time index to seconds, which CheckRecord compares with the record interval.
        ' For example, index 3 gives 10, and a negative or too-large index gives 0.
        Dim list() As Integer = New Integer() {1, 2, 5, 10, 30, 60}
        If (0 <= item) AndAlso (item < list.Length) Then
            Return list(item)
        Else
            Return 0
        End If

    End Function
    Public ReadOnly Property IsEnabledVersion2304EdgeSelect() As Boolean
        Get
            ' Uses the same shift with a threshold of 245, so both 945 and 245 pass.
            Dim Ver As Integer = Version
            If 900 <= Ver Then Ver -= 700
            Return 245 <= Ver
        End Get
    End Property


    Public Overrides Function SaveFile() As Boolean
        ' Refreshes each channel's ModuleAlarmFilter from the current version before the array is
        ' written to the file.
        SetMeasMemberSettingDependentUponVersion(MeasMemberSetting)

        Dim p As _Module_PQ3100.StructSavePQ3100
        p.Identity = Identity
        p.LowPower = LowPower
        p.Record = Record
        p.MemberSetting = MeasMemberSetting
        ' Identity, LowPower, Record and the channel array are saved together, and the
        ' serializer's result is returned as is.
        Return MyManager.SerializeSetting(Me, p)
    End Function

    Public Overrides Function LoadFile() As Boolean
        Dim p As Object
        ' Kept so Record can be put back if the load fails after Record has been overwritten.
        Dim PrevRecord As H2300.ClassRecord = Me.Record
        p = MyManager.DeserializeSetting(Me, GetType(_Module_PQ3100.StructSavePQ3100))
        If IsNothing(p) = False Then
            Try
                ' The channel count is taken from the saved array, not from the system manager. If
                ' MemberSetting is Nothing, .Length throws and the Catch sends control to
                ' LoadError.
                CH_COUNT_PQ3100 = DirectCast(p, _Module_PQ3100.StructSavePQ3100).MemberSetting.Length
                With DirectCast(p, _Module_PQ3100.StructSavePQ3100)
                    ' When the file has no Identity, the current one is kept rather than cleared.
                    If .Identity IsNot Nothing Then
                        Me.Identity = .Identity
                    End If
                    Me.LowPower = .LowPower
                    Me.Record = .Record
                    Me.MeasMemberSetting = .MemberSetting
                    ' Any missing part, or a channel array whose last index is not the count minus
                    ' one, counts as a load failure.
                    If Me.Record Is Nothing OrElse Me.LowPower Is Nothing OrElse Me.MeasMemberSetting Is Nothing OrElse Me.MeasMemberSetting.GetUpperBound(0) <> CH_COUNT_PQ3100 - 1 Then
                        GoTo LoadError
                    End If
                End With
                SetMeasMemberSettingDependentUponVersion(MeasMemberSetting)
            Catch ex As Exception
                GoTo LoadError
            End Try

            SetMeasMember(MeasMemberSetting)

            Return True
        End If

LoadError:
        ' Only Record is put back; Identity, LowPower, MeasMemberSetting and the channel count
        ' keep whatever was assigned before the failure. A deserializer result of Nothing also
        ' ends here. In the message the IDs are formatted as "00" and "-00", so parent 3 and
        ' module 5 show as 03 and -05.
        Me.Record = PrevRecord
        System.Windows.Forms.MessageBox.Show(String.Format(My.Resources.Res_Class230x.Res_SettingFileError, Me.Parent.ID.ToString("00"), Me.ID.ToString("-00")))

        Return False
    End Function

    Public Sub GetSetting(ByRef r As H2300.ClassRecord, ByRef l As Module230x.ClassLowPower, ByRef m() As ModuleMeasMember.ClassMeasMemberSetting)
        ' Returns deep copies, so the caller can edit them without touching this module's live
        ' settings.
        r = Record.Clone
        l = LowPower.Clone
        Dim temp(Me.MeasMemberSetting.GetUpperBound(0)) As ModuleMeasMember.ClassMeasMemberSetting
        For idx As Integer = 0 To temp.GetUpperBound(0)
            temp(idx) = Me.MeasMemberSetting(idx).Clone()
        Next
        m = temp
    End Sub
    ''' <summary>
    ''' Copies the supplied settings in as clones. Only as many channels as this module already has
    ''' are read from m, so m needs at least that many elements or the indexing fails.
    ''' </summary>
    Public Sub SetSetting(ByVal r As H2300.ClassRecord, ByVal l As Module230x.ClassLowPower, ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, ByVal ModuleID As Integer)
        SetModuleID(ModuleID)

        Record = r.Clone
        LowPower = l.Clone
        For idx As Integer = 0 To Me.MeasMemberSetting.GetUpperBound(0)
            Me.MeasMemberSetting(idx) = m(idx).Clone()
        Next

        ' Recomputes the default units and digits for the new range values before the settings are
        ' applied.
        SetDefaultDispSetting(LowPower, Me.MeasMemberSetting)
        SetMeasMember(Me.MeasMemberSetting)

    End Sub

    Protected Overrides Function ShowSettingFormFunc() As System.Windows.Forms.DialogResult
        Return LibBridge.ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function
#End Region

#Region "設定アップロードダウンロード"

    Protected Overrides Function _GetListOfModuleSettings() As System.Collections.Generic.List(Of H2300.I2300ClassData)
        ' The single setting uploaded or downloaded is the PC settings converted to device format;
        ' its class and instance IDs are listed in _GetListOfModuleSettingsCommand.
        Return New List(Of H2300.I2300ClassData) From {
            To2300LowPower(LowPower, Me.MeasMemberSetting)
        }
    End Function

    Protected Overrides Sub _GetListOfModuleSettingsCommand(ClassIDList As System.Collections.Generic.List(Of Byte), _
                                                            InstIDList As System.Collections.Generic.List(Of Byte))
        ' Class ID 141 with instance 1, which is the same instance number passed to
        ' SetAttributeAll and GetAttributeAll.
        ClassIDList.Add(141)
        InstIDList.Add(1)
    End Sub


    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        Dim r As Integer
        ' Base settings are sent first, and any result other than 1 stops before the
        ' module-specific block is sent.
        r = MyBase.FuncSendSetting(CommRes)
        If r <> 1 Then Return r

        Return Me.SendTo2300_LowPower(CommRes, LowPower, Me.MeasMemberSetting)
    End Function

    Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer

        Dim r As Integer
        ' The base comparison runs first, and a result other than 1 is returned unchanged.
        r = MyBase.SettingCheck(CommRes, fToPC, fResultSame)
        If r <> 1 Then Return r

        ' Re-set here because the value is shared through the type name, and another instance's
        ' CH_COUNT_PQ3100 setter may have changed it before the device object is built.
        _Module_PQ3100.mod_CH_COUNT_PQ3100 = CH_COUNT_PQ3100
        Dim new_ As New _Module_PQ3100.ClassPQ3100LowPower
        '機器から設定を得る
        r = Me.RecvFrom2300_LowPower(CommRes, new_)
        If r <> 1 Then Return r


        'ＰＣの設定値を機器の形式に変換
        Dim pc As _Module_PQ3100.ClassPQ3100LowPower = To2300LowPower(LowPower, Me.MeasMemberSetting)
        '比較のために不要なデータはマスクする
        new_ = Mask2300LowPower(new_)

        '設定を比較
        If Not H2300.CompMemory(new_, pc) Then
            ' Before CompMemory, the device copy was round-tripped through Mask2300LowPower, so
            ' fields the PC side does not keep are reset to the same values in both objects.
            ' fResultSame is only ever set to False here, never to True.
            fResultSame = False
            ' When fToPC is True, the PC settings are written to the device and the send result is
            ' returned. Otherwise the masked device copy overwrites LowPower and the channel
            ' array.
            If fToPC Then
                Return Me.SendTo2300_LowPower(CommRes, LowPower, Me.MeasMemberSetting)
            Else
                ToPCLowPower(new_, LowPower, MeasMemberSetting)
                SetMeasMember(Me.MeasMemberSetting)
            End If
        End If

        ' 1 is returned both when device settings were adopted and when the two sides already
        ' matched.
        Return 1
    End Function
    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        Dim r As Integer
        r = MyBase.GetSettingFromRealModule(CommRes)
        If r <> 1 Then Return r

        _Module_PQ3100.mod_CH_COUNT_PQ3100 = CH_COUNT_PQ3100
        Dim new_ As New _Module_PQ3100.ClassPQ3100LowPower

        '機器から設定を得る
        r = Me.RecvFrom2300_LowPower(CommRes, new_)
        ' Only a successful read replaces the PC settings; on failure they stay as they were and
        ' the failure code is returned.
        If r = 1 Then
            ToPCLowPower(new_, LowPower, MeasMemberSetting)
            SetMeasMember(MeasMemberSetting)
        End If
        Return r
    End Function

    Private Function SendTo2300_LowPower(ByVal CommRes As Object, ByVal pcl As _Module_PQ3100.ClassLowPower_PQ3100, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Integer

        Dim ll As _Module_PQ3100.ClassPQ3100LowPower = Me.To2300LowPower(pcl, Member)

        ' Writes the whole device-format object to instance 1 of this module through the parent,
        ' which must implement I2300ComModule or DirectCast throws.
        Return DirectCast(Parent, H2300.I2300ComModule).SetAttributeAll(CommRes, ll, ModuleID, 1)
    End Function

    Private Function RecvFrom2300_LowPower(ByVal CommRes As Object, ByRef l As _Module_PQ3100.ClassPQ3100LowPower) As Integer

        ' In simulation no device is contacted: the PC settings are converted and reported as
        ' read, with result 1.
        If ModuleSystem.SIMULATION Then
            l = Me.To2300LowPower(LowPower, Me.MeasMemberSetting)
            Return 1
        End If

        ' Passed as the interface type so GetAttributeAll can fill it; the filled object is then
        ' assigned back to the ByRef l.
        Dim cdt As H2300.I2300ClassData = l
        Dim r As Integer = DirectCast(Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, cdt, ModuleID, 1)
        If r <> 1 Then Return r
        l = cdt

        '装置から読み出したCommentの形式をチェックしデフォルトならば訂正
        For i As Integer = 0 To Me.Default230xComment.GetUpperBound(0)
            ' A device comment equal to a default comment is replaced by the default module name
            ' for this ModuleType.
            If l.Comment = Me.Default230xComment(i) Then l.Comment = SysDefine.GetDefaultModuleName(Me.ModuleType)
        Next

        ''ユニットがデフォルトならば訂正
        For i As Integer = 0 To Me.CH_COUNT_PQ3100 - 1
            ' On channels that IsScaleOff reports as unscaled, a unit equal to a default unit is
            ' blanked, matching how IsScaleOff already treats such a unit.
            If Me.IsScaleOff(i, l) Then
                For u As Integer = 0 To Me.Default230xUnit.GetUpperBound(0)
                    If l.Unit(i).Text = Me.Default230xUnit(u) Then
                        l.Unit(i).Text = ""
                        Exit For
                    End If
                Next
            End If
        Next

        Return 1

    End Function
#End Region

#Region "記録"
    '' --------------------------------------------------------------------
    '' <summary>記録方式クラスＩＤ番号取得</summary>
    Public Overrides ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            ' For example, with instant-only off and Record.record_mode 2, Classes(2) gives 105. A
            ' RecordMode argument overrides the stored mode, and an index outside 0 to 2 raises
            ' IndexOutOfRangeException.
            If Me.IsRecModeInstOnly Then
                Return 103
            Else
                Dim Classes() As Integer = {103, 104, 105}
                Return Classes(IIf(RecordMode = -1, Record.record_mode, RecordMode))
            End If
        End Get
    End Property
    '' --------------------------------------------------------------------
    '' <summary>単体記録のみ属性</summary>
    Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
        Get
            ' ModuleType 3 or an active preheat limits recording to the single class returned by
            ' RecClassID.
            Return (ModuleType = 3) OrElse
                   (LowPower.preheat)
        End Get
    End Property

    Public Overrides Function CheckRecord(ByVal s As ModuleRecord.ClassRecordSetting, ByRef msg As String) As Boolean

        ' Without preheat, any record setting is accepted. With preheat, only a common interval
        ' shorter than the preheat time is rejected, and a non-common setting always passes.
        If LowPower.preheat = False Then Return True

        '記録レートがプレヒート時間より長いとならばエラー表示 2011/12/01 (1つ以上)
        If s.Setting.Common = True Then
            ' For example, heat_time 2 maps to 5, so a common interval of 5 seconds or more passes
            ' and 1 second fails.
            If H2300.GetIntervalSec(s.Setting.CommonInterval) >= Me.PreHeatTime(LowPower.heat_time) Then
                Return True
            End If
        Else
            Return True
        End If

        ' The message names this module, the preheat time in seconds and the text of the chosen
        ' interval, then adds a note; msg is assigned only on this failing path.
        msg = String.Format(My.Resources.Res_Class230x.Res_CheckRecordError1, FullName, Me.PreHeatTime(LowPower.heat_time).ToString() & My.Resources.Res_Class230x.Res_sec, H2300.GetRecIntervalString()(s.Setting.CommonInterval)) & vbCrLf & _
              My.Resources.Res_Class230x.Res_Note1
        Return False

    End Function
#End Region

#Region "低電力"

    Private Function CreateMeasMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting()
        ' One element per channel, sized from CH_COUNT_PQ3100, so the count must already be set.
        Dim r(CH_COUNT_PQ3100 - 1) As ModuleMeasMember.ClassMeasMemberSetting

        For i As Integer = 0 To r.GetUpperBound(0)
            r(i) = New ModuleMeasMember.ClassMeasMemberSetting
            With r(i)
                ' Names run CH1, CH2 and so on, and each comment starts equal to its name;
                ' ModuleAlarmFilter is overwritten from the version after the loop.
                .Name = "CH" & (i + 1).ToString
                .Comment = .Name
                .Enabled = True
                .ScaleEnabled = True
                .ModuleScale = True
                .ModuleAlarm = True
                .ModuleAlarmOut = True
                .ModuleAlarmFilter = False
                With r(i).Disp
                    .DgtCustomized = False
                    .ScaleMode = 0
                End With
            End With
        Next
        SetMeasMemberSettingDependentUponVersion(r)
        Return r
    End Function
    Public Sub SetMeasMemberSettingDependentUponVersion(ByVal m As ModuleMeasMember.ClassMeasMemberSetting())
        ' Every channel gets the same flag, taken from AlarmFilterEnabled.
        Dim b As Boolean = Me.AlarmFilterEnabled()
        For ch As Integer = 0 To m.GetUpperBound(0)
            m(ch).ModuleAlarmFilter = b
        Next
    End Sub

    Private Sub ToPCLowPower(ByVal Source As _Module_PQ3100.ClassPQ3100LowPower, ByVal Pc As _Module_PQ3100.ClassLowPower_PQ3100, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)

        Dim l As _Module_PQ3100.ClassPQ3100LowPower = Source

        Pc.Comment = l.Comment
        ' For example, &H82 becomes moni_mode 2 with RecUseMoniMode True, and To2300LowPower puts
        ' the bit back.
        Pc.moni_mode = l.moni_mode And (Not &H80S)                '0.95(U/Iピーク先端付加によるダミービットをマスク)
        Pc.RecUseMoniMode = ((l.moni_mode And &H80S) <> 0)        '0.95(U/Iピーク先端付加をモニタと記録で切り替え可能　記録でオンは１)

        ' Each channel starts with its alarm disabled; alarms are enabled only in the ordinary
        ' monitor modes below.
        For ch As Integer = 0 To Member.GetUpperBound(0)
            '' アラームモード
            Member(ch).IntAlarm.Enabled = False

            'プレヒート属性に変更
            If l.alarm_out = 3 Then
                ' alarm_out 3 marks preheat, and the channel's AlarmOut becomes 0. Pc.preheat is
                ' rewritten on every pass from the same alarm_out, so it ends with one value for
                ' all channels.
                Member(ch).IntAlarm.AlarmOut = 0
                Pc.preheat = True
            Else
                Member(ch).IntAlarm.AlarmOut = l.alarm_out
                Pc.preheat = False
            End If

            ' In monitor modes 2 and 4, the Hi alarm value carries other data and the per-channel
            ' alarm fields are not read.
            If Pc.moni_mode = 2 Then
                ' 積算リセット時間
                ' Hiを流用
                Pc.MaxInteg(ch) = l.Alarm(ch).HiValue
            ElseIf Pc.moni_mode = 4 Then
                ' 平均値積算リセット時間
                ' Hiを相当
                Dim ival As Integer
                ' The raw bytes of channel 0's HiValue are reinterpreted as an Int32 time rather
                ' than converted numerically, so every channel sets the same IntegResetTime.
                ival = BitConverter.ToInt32(BitConverter.GetBytes(l.Alarm(0).HiValue), 0)
                Pc.IntegResetTime = H2300.ToDate(ival)
            Else
                'アラームCh毎設定
                'アラームモード
                Member(ch).IntAlarm.Enabled = H2300.ToVbBool(l.alarm_mode(ch))

                'アラームモードがイネーブルならばスケール以降の詳細設定を読み込む

                Dim FilterWidth As Integer = l.alarm_filter(ch)
                ' Except on ModuleType 3, m_filter holds the high byte of the filter width. For
                ' example, alarm_filter 44 with m_filter 1 gives 44 + 256 = 300.
                If ModuleType <> 3 Then
                    FilterWidth += (CInt(l.m_filter(ch)) << 8)
                End If
                ' A width of zero leaves the channel's existing FilterWidth untouched.
                If FilterWidth > 0 Then
                    Member(ch).IntAlarm.FilterWidth = FilterWidth
                End If

                If Member(ch).IntAlarm.Enabled = True Then
                    'アラーム範囲
                    Member(ch).IntAlarm.LoValue = l.Alarm(ch).LoValue
                    Member(ch).IntAlarm.HiValue = l.Alarm(ch).HiValue
                Else
                    ' A disabled alarm gets the widest range, from -FLT_MAX to FLT_MAX.
                    Member(ch).IntAlarm.LoValue = -FLT_MAX
                    Member(ch).IntAlarm.HiValue = FLT_MAX
                End If


            End If

            '校正
            If IsScaleOff(ch, Source) Then
                ' There are three cases. An identity scale clears the channel's scaling. A device
                ' scale equal to the current one leaves it alone, keeping PC-only display
                ' settings. Anything else replaces it and marks the digits as customized.
                Member(ch).ClearScale()
            ElseIf IsScaleSame(ch, Source, Member(ch)) Then
            Else
                Member(ch).ClearScale()
                Member(ch).Disp.ScaleMode = 1
                Member(ch).Disp.ScaleA = l.Scale(ch).A
                Member(ch).Disp.ScaleB = l.Scale(ch).B
                Member(ch).Disp.DgtExpIndex = ModuleValue.ToExpIndex(l.scale_exp(ch))
                Member(ch).Disp.UnitWithoutExp = l.Unit(ch).Text
                Member(ch).Disp.DgtCustomized = True
            End If

            'コメント
            Member(ch).Comment = l.ChComment(ch).Text

            'ＣＨOnOff
            Member(ch).Enabled = Not H2300.ToVbBool(l.ch_not_use(ch))


            If Pc.preheat Then
                ' With preheat, pt_type(0) holds the heat_time index rather than a per-channel
                ' type. Otherwise pt_type is limited to 0 or 1, and any other value becomes 0.
                Pc.heat_time = l.pt_type(0)
            Else
                If l.pt_type(ch) < 0 OrElse 1 < l.pt_type(ch) Then
                    Pc.pt_type(ch) = 0
                Else
                    Pc.pt_type(ch) = l.pt_type(ch)
                End If

            End If

            Pc.tc_type(ch) = l.tc_type(ch)

            ' m_filter is kept as its own value only on ModuleType 3; on other types it was folded
            ' into FilterWidth above.
            If ModuleType = 3 Then Pc.m_filter(ch) = l.m_filter(ch)
            Pc.m_range(ch) = l.m_range(ch)
            Pc.threshold(ch) = l.threshold(ch)

        Next

        'ユニット、桁数などのデフォルト値の設定
        SetDefaultDispSetting(Pc, Member)

        l = Nothing

    End Sub

    Private Function To2300LowPower(ByVal Pc As _Module_PQ3100.ClassLowPower_PQ3100, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As _Module_PQ3100.ClassPQ3100LowPower
        ' Set before r is built, as in SettingCheck, so the shared count matches this instance.
        _Module_PQ3100.mod_CH_COUNT_PQ3100 = CH_COUNT_PQ3100
        Dim r As New _Module_PQ3100.ClassPQ3100LowPower

        With r
            .Comment = Pc.Comment
            .moni_mode = Pc.moni_mode
            If (Pc.RecUseMoniMode) Then
                ' Restores the bit that ToPCLowPower split off into RecUseMoniMode.
                .moni_mode = .moni_mode Or &H80S
            End If
            ' Stays 0 in monitor modes 2 and 4. Otherwise each channel overwrites it, so the value
            ' sent is the last channel's AlarmOut, or 3 under preheat.
            .alarm_out = 0
            For ch As Integer = 0 To Me.CH_COUNT_PQ3100 - 1
                .alarm_mode(ch) = H2300.To2300Bool(False)

                If Pc.moni_mode = 2 Then
                    ' 積算リセット時間
                    ' Hiを流用
                    .Alarm(ch).HiValue = Pc.MaxInteg(ch)
                ElseIf Pc.moni_mode = 4 Then
                    ' 平均値積算リセット時間
                    ' Hiを相当
                    Dim ival As Integer
                    With Pc.IntegResetTime
                        ' Only the time of day survives, because it is placed on a fixed date
                        ' before conversion. Its 4 bytes are then copied raw into each channel's
                        ' HiValue, the reverse of the reinterpretation in ToPCLowPower.
                        ival = H2300.To2300Time(New Date(2000, 1, 1, .Hour, .Minute, .Second))
                    End With
                    H2300.CopyMemory(.Alarm(ch).HiValue, ival, 4)
                Else
                    'アラームモード
                    .alarm_mode(ch) = H2300.To2300Bool(Member(ch).IntAlarm.Enabled)

                    '(OFF時はクリアされた値を設定)
                    .Alarm(ch).LoValue = Member(ch).IntAlarm.LoValue
                    .Alarm(ch).HiValue = Member(ch).IntAlarm.HiValue

                    If Pc.preheat Then
                        .alarm_out = 3
                    Else
                        .alarm_out = Member(ch).IntAlarm.AlarmOut
                    End If

                End If

                If Me.AlarmFilterEnabled Then
                    ' Only the low byte is stored here, and only when the version allows alarm
                    ' filters; on types other than 3 the high byte goes to m_filter below. For
                    ' example, a width of 300 sends 44 here and 1 there.
                    .alarm_filter(ch) = Member(ch).IntAlarm.FilterWidth And &HFF
                Else
                    .alarm_filter(ch) = 0
                End If

                '校正
                If Member(ch).Disp.ScaleMode = 0 Then
                    ' ScaleMode 0 is sent as the identity scale that IsScaleOff recognises.
                    .Scale(ch).A = 1
                    .Scale(ch).B = 0
                    .scale_exp(ch) = 0
                    .Unit(ch).Text = ""
                Else
                    .Scale(ch).A = Member(ch).Disp.ScaleA
                    .Scale(ch).B = Member(ch).Disp.ScaleB
                    .scale_exp(ch) = ModuleValue.ToExpRealB(Member(ch).Disp.DgtExpIndex)
                    .Unit(ch).Text = Member(ch).Disp.UnitWithoutExp
                End If

                'ＣＨOnOff
                .ch_not_use(ch) = H2300.To2300Bool(Not Member(ch).Enabled)

                'ch毎オプション
                'コメント
                .ChComment(ch).Text = Member(ch).Comment

                If Pc.preheat Then
                    ' Under preheat only pt_type(0) is written, with the heat_time index; the
                    ' other channels' pt_type is not assigned here.
                    .pt_type(0) = Pc.heat_time
                Else
                    .pt_type(ch) = Pc.pt_type(ch)
                End If

                .tc_type(ch) = Pc.tc_type(ch)

                If ModuleType = 3 Then
                    .m_filter(ch) = Pc.m_filter(ch)
                Else
                    ' >> binds tighter than And, so this yields the high byte of FilterWidth.
                    .m_filter(ch) = &HFF And Member(ch).IntAlarm.FilterWidth >> 8
                End If
                .m_range(ch) = Pc.m_range(ch)
                .threshold(ch) = Pc.threshold(ch)

            Next
            If ModuleType = 3 Then
                ' On ModuleType 3, pt_type(0) ends up holding the edge direction (1 when
                ' Edge2304Hi2Lo is set), overriding any value the loop wrote, including heat_time.
                .pt_type(0) = IIf(Pc.Edge2304Hi2Lo = False, 0, 1)
            End If
        End With

        Return r
    End Function

    Private Function Mask2300LowPower(ByVal Org As _Module_PQ3100.ClassPQ3100LowPower) As _Module_PQ3100.ClassPQ3100LowPower
        _Module_PQ3100.mod_CH_COUNT_PQ3100 = CH_COUNT_PQ3100
        Dim ClassLowPower As New _Module_PQ3100.ClassLowPower_PQ3100
        ' The round trip goes through fresh objects, so LowPower and MeasMemberSetting are not
        ' changed. Anything ToPCLowPower does not read comes back with whatever value
        ' To2300LowPower gives it.
        Dim ChSettings() As ModuleMeasMember.ClassMeasMemberSetting = CreateMeasMemberSetting()

        '２３００設定をＰＣ用の設定に変換
        ToPCLowPower(Org, ClassLowPower, ChSettings)
        '再度２３００の設定に戻すことにより無効なデータをクリア
        Dim r As _Module_PQ3100.ClassPQ3100LowPower = Me.To2300LowPower(ClassLowPower, ChSettings)

        Return r
    End Function
    Private Function IsScaleOff(ByVal ChIndex As Integer, ByVal l As _Module_PQ3100.ClassPQ3100LowPower) As Boolean
        ' Default units count as no unit. A channel is unscaled only when A is 1, B is 0, the
        ' exponent is 0 and the unit is then empty.
        Dim Unit As String = l.Unit(ChIndex).Text
        For i As Integer = 0 To Me.Default230xUnit.GetUpperBound(0)
            If Unit = Me.Default230xUnit(i) Then
                Unit = ""
                Exit For
            End If
        Next
        Return (l.Scale(ChIndex).A = 1) And (l.Scale(ChIndex).B = 0) And (l.scale_exp(ChIndex) = 0) And (Unit = "")

    End Function

    Private Function IsScaleSame(ByVal ChIndex As Integer, ByVal l As _Module_PQ3100.ClassPQ3100LowPower, ByVal Member As ModuleMeasMember.ClassMeasMemberSetting) As Boolean
        With Member
            ' Only a scaled channel (ScaleMode not 0) can match, and the device exponent is
            ' converted to an index before it is compared.
            Return (.Disp.ScaleMode <> 0) And (.Disp.ScaleA = l.Scale(ChIndex).A) And (.Disp.ScaleB = l.Scale(ChIndex).B) And (.Disp.DgtExpIndex = ModuleValue.ToExpIndex(l.scale_exp(ChIndex))) And (.Disp.UnitWithoutExp = l.Unit(ChIndex).Text)
        End With
    End Function

    Public Sub SetDefaultDispSetting(ByVal l As _Module_PQ3100.ClassLowPower_PQ3100, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)

        For ch As Integer = 0 To Member.GetUpperBound(0)
            Dim UnitWithoutExp As String = Nothing, DgtNum As Integer = Nothing, DgtExpIndex As Integer = Nothing

            ' The defaults are always refreshed. The displayed unit follows them only when scaling
            ' is off, and the digits do so only when they have not been customized.
            Me.GetDefaultDispSetting(ch, l.m_range(ch), UnitWithoutExp, DgtNum, DgtExpIndex)
            With Member(ch).Disp
                .DefUnitWithoutExp = UnitWithoutExp
                .DefDgtNum = DgtNum
                .DefDgtExpIndex = DgtExpIndex
                'リレー以外はスケール補正がオフのときデフォルトデータを入れなおしオートスケーリング機能と通信機能の動作を保証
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
        ' The default unit is read from this module's own MeasMemberSetting entry, not from the
        ' Member array being filled, so that array needs at least ChIndex + 1 elements.
        UnitWithoutExp = MeasMemberSetting(ChIndex).Unit
        DgtNum = 1
        DgtExpIndex = ModuleValue.ToExpIndex(0)
    End Sub

    Private Function Default230xUnit() As String()
        ' Unit texts that IsScaleOff and RecvFrom2300_LowPower treat as no unit; a new array is
        ' built on every call.
        Return New String() {"Default230xUnit"}
    End Function
    Private Function Default230xComment() As String()
        ' Comment texts that RecvFrom2300_LowPower replaces with the default module name.
        Return New String() {"Default230xComment"}
    End Function

#End Region

    Private Sub SetDefaultValue(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)


        Me.Model = Me.GetSystemManager.GetModelName
        Me.Serial = Me.GetSystemManager.GetSerialName

        Me.LowPower.Comment = Me.GetSystemManager.GetDefaultModuleComment

        ' The internal ID is derived from the hash of the default module comment, so modules with
        ' the same default comment receive the same hash.
        Dim Hash As Long = Me.GetSystemManager.GetDefaultModuleComment.GetHashCode()
        Me.SetInternalID(Hash)

        ' Per-channel names, comments and units come from the system manager. Digits reset to 1
        ' with the exponent index for 0, and alarms start disabled across the full float range.
        For ch As Integer = 0 To Me.MeasMemberSetting.Length - 1
            Me.MeasMemberSetting(ch).Comment = Me.GetSystemManager.GetDefaultChComment(ch)
            Me.MeasMemberSetting(ch).Name = Me.GetSystemManager.GetDefaultChId(ch)

            With Me.MeasMemberSetting(ch).Disp
                .UnitWithoutExp = Me.GetSystemManager.GetDefaultUnit(ch)
                .DgtNum = 1
                .DgtExpIndex = ModuleValue.ToExpIndex(0)
            End With
            With Me.MeasMemberSetting(ch).Alarm
                .Enabled = False
                .HiValue = FLT_MAX
                .LoValue = -FLT_MAX
            End With
        Next
    End Sub


    Public Property Model() As String
        Get
            Return m_ModelName
        End Get
        Set(ByVal Value As String)
            m_ModelName = Value
        End Set
    End Property
    Public Property Serial() As String
        Get
            Return m_Serial
        End Get
        Set(ByVal Value As String)
            m_Serial = Value
        End Set
    End Property

    Private Property CH_COUNT_PQ3100() As Integer
        Get
            Return m_CH_COUNT_PQ3100
        End Get
        Set(ByVal value As Integer)
            ' Every assignment also updates the shared module-level value and the system manager's
            ' entry for this ComID and ModuleID, not just this field.
            _Module_PQ3100.mod_CH_COUNT_PQ3100 = value
            SystemManager.SetChCountModel(ComID, ModuleID, value)
            m_CH_COUNT_PQ3100 = value
        End Set
    End Property

End Class
