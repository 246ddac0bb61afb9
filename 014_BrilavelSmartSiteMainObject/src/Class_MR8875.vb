' Models one recorder module's settings and moves them between three places: the saved file, the
' PC-side objects (LowPower and the per-channel MeasMemberSetting array) and the wire-format
' ClassMR8875LowPower block read from or written to the device. The channel count sits in a
' private property and is mirrored into the shared field mod_CH_COUNT_MR8875. That field must hold
' this module's count before any wire block or ClassLowPower_MR8875 is constructed, because their
' arrays are sized from it. ToPCLowPower and To2300LowPower convert in opposite directions, and
' Mask2300LowPower chains the two so a received block can be compared with what this object would
' send. Each communication override calls the base implementation first and continues only when it
' returns 1.
Imports Brilavel.SmartSite.[Lib]
Imports Brilavel.SmartSite.LibBridge

Public Class Class_MR8875
    Inherits Class_RecorderBase

#Region "Members"
    Private LowPower As ClassLowPower_MR8875
    Private m_CH_COUNT_MR8875 As Integer = 1
    Private m_ModelName As String
    Private m_Serial As String
#End Region

    ''' <summary>
    ''' The setter writes three places in order: the shared module field that sizes newly built
    ''' blocks, the system manager's count for this ComID/ModuleID, and the local backing field.
    ''' </summary>
    Private Property CH_COUNT_MR8875() As Integer
        Get
            Return m_CH_COUNT_MR8875
        End Get
        Set(value As Integer)
            mod_CH_COUNT_MR8875 = value

            SystemManager.SetChCountModel(ComID, ModuleID, value)

            m_CH_COUNT_MR8875 = value
        End Set
    End Property

    Public Property Model() As String
        Get
            Return m_ModelName
        End Get
        Set(value As String)
            m_ModelName = value
        End Set
    End Property

    Public Property Serial() As String
        Get
            Return m_Serial
        End Get
        Set(value As String)
            m_Serial = value
        End Set
    End Property

    ' New
    Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

        ' The count is read before anything is built, so the member array and blocks are sized
        ' correctly; a loaded file may change it again.
        CH_COUNT_MR8875 = Manager.GetSystemManager.GetChCountModel(ComModule.ComID, ModuleID)

        ' For an existing module with a settings file, a successful load ends construction here; a
        ' failed load falls through and builds defaults as if the module were newly created.
        If fNewCreate = False AndAlso MyManager.IsExistXmlSettingFile(Me) = True Then
            If LoadFile() = False Then
                fNewCreate = True
            Else
                Exit Sub
            End If
        End If

        '###### ローカルモジュールオブジェクトの生成 ######
        LowPower = New ClassLowPower_MR8875
        ' A freshly constructed wire block is converted into LowPower and the members, so every
        ' PC-side field exists before SetDefaultValue overwrites names, comments, units and
        ' alarms.
        Dim UpperLowPower As New ClassMR8875LowPower

        '### Member ####
        MeasMemberSetting = CreateMeasMemberSetting()

        Call ToPCLowPower(UpperLowPower, LowPower, MeasMemberSetting)

        'デフォルト値の設定
        Call SetDefaultValue(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

        'Member内のバインド値の初期設定
        Call SetMeasMember(MeasMemberSetting)

    End Sub

    Protected Overrides Sub DisposeFunc()
        MyBase.DisposeFunc()
    End Sub

    Protected Overrides Sub RemoveFunc()
        MyBase.RemoveFunc()
    End Sub

#Region "Properties"

    Public Overrides ReadOnly Property ModuleComment() As String
        Get
            Return LowPower.Comment
        End Get
    End Property

    Public Overrides ReadOnly Property MonitorClassID() As Integer
        Get
            Return 103
        End Get
    End Property

    ''' <summary>
    ''' 商品のバージョンに対してアラームフィルタ機能が有効か否か
    ''' </summary>
    Private ReadOnly Property AlarmFilterEnabled() As Boolean
        Get
            ' Versions of 900 and up are shifted down by 700 before the test, so 934 becomes 234
            ' and passes while 933 becomes 233 and fails; values below 900 are compared as they
            ' are.
            Dim ver As Integer = Version
            If ver >= 900 Then ver -= 900 - 200
            Return ver >= 234
        End Get
    End Property

    Public ReadOnly Property PreHeatEnabled() As Boolean
        Get
            Dim ver As Integer = Version
            ' Same shift as AlarmFilterEnabled: 937 maps to 237 and enables preheat.
            If ver >= 900 Then ver -= 900 - 200
            Return ver >= 237
        End Get
    End Property

    Public Function PreHeatTime(ByVal item As Integer) As Integer

        ' Maps an index such as LowPower.heat_time to a time that CheckRecord compares with an
        ' interval in seconds; item 3 gives 10, and any index outside 0..5, including a negative
        ' one, gives 0.
        Dim PreHeatTimeTable() As Integer = {1, 2, 5, 10, 30, 60}

        If item >= 0 AndAlso item < PreHeatTimeTable.Length Then
            Return PreHeatTimeTable(item)
        End If

        Return 0

    End Function

    Public ReadOnly Property IsEnabledVersion2304EdgeSelect() As Boolean
        Get
            Dim ver As Integer = Version
            If ver >= 900 Then ver -= 900 - 200
            ' Same shift again: 945 maps to 245, the lowest version returning True.
            Return ver >= 245
        End Get
    End Property

#End Region

#Region "Public Methods"

    ' ファイル保存
    Public Overrides Function SaveFile() As Boolean

        ' The alarm-filter flag is refreshed from the current Version before serializing, so the
        ' file carries the value matching this version.
        Call SetMeasMemberSettingDependentUponVersion(MeasMemberSetting)

        Dim ssave As StructSaveMR8875 = New StructSaveMR8875

        ssave.Identity = Identity
        ssave.LowPower = LowPower
        ssave.Record = Record
        ssave.MemberSetting = MeasMemberSetting

        Return MyManager.SerializeSetting(Me, ssave)

    End Function

    ' ファイル読み込み
    Public Overrides Function LoadFile() As Boolean
        ' Only Record is restored when loading fails; Identity, LowPower and MeasMemberSetting
        ' keep whatever was assigned before the failing check.
        Dim PrevRecord As H2300.ClassRecord = Me.Record
        Dim svdt As Object = Nothing

        svdt = MyManager.DeserializeSetting(Me, GetType(StructSaveMR8875))

        If svdt IsNot Nothing Then
            Try
                Dim svdt8875 As StructSaveMR8875 = CType(svdt, StructSaveMR8875)

                '--- CH_COUNT 変更の可能性 ---
                CH_COUNT_MR8875 = svdt8875.MemberSetting.Length

                If Not svdt8875.Identity Is Nothing Then Identity = svdt8875.Identity
                LowPower = svdt8875.LowPower
                Record = svdt8875.Record
                MeasMemberSetting = svdt8875.MemberSetting

                ' Every missing part raises an exception, so all validation failures share the
                ' single LoadError path.
                If Record Is Nothing Then Throw New Exception
                If LowPower Is Nothing Then Throw New Exception
                If MeasMemberSetting Is Nothing Then Throw New Exception
                If MeasMemberSetting.GetUpperBound(0) <> CH_COUNT_MR8875 - 1 Then Throw New Exception
                Call SetMeasMemberSettingDependentUponVersion(MeasMemberSetting)

            Catch ex As Exception
                ' GoTo leaves the Try and jumps past SetMeasMember and Return True.
                GoTo LoadError
            End Try

            Call SetMeasMember(MeasMemberSetting)
            Return True
        End If

' Reached both when deserialization returns Nothing and when validation throws. Parent ID 3 and
' own ID 7 format as "03" and "-07" in the message.
LoadError:
        Me.Record = PrevRecord
        MessageBox.Show(String.Format(My.Resources.Res_Class230x.Res_SettingFileError, Parent.ID.ToString("00"), ID.ToString("-00")))
        Return False
    End Function

    Public Sub GetSetting(ByRef r As H2300.ClassRecord, ByRef l As Module230x.ClassLowPower, ByRef m() As ModuleMeasMember.ClassMeasMemberSetting)
        ' Returns Clone results for Record, LowPower and each member rather than the live objects;
        ' the new array has the current member count.
        r = Me.Record.Clone
        l = DirectCast(Me.LowPower.Clone, ClassLowPower_MR8875)
        Dim NewMember(MeasMemberSetting.GetUpperBound(0)) As ModuleMeasMember.ClassMeasMemberSetting
        For i As Integer = 0 To NewMember.GetUpperBound(0)
            NewMember(i) = Me.MeasMemberSetting(i).Clone
        Next

        m = NewMember
    End Sub

    '----------------------------------------------------------------
    ' 機能      : 設定の同期を行う時の値設定メソッド
    '----------------------------------------------------------------
    Public Sub SetSetting(ByVal r As H2300.ClassRecord, ByVal l As Module230x.ClassLowPower, ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, ByVal ModuleID As Integer)
        ' Indexing follows this module's member count, so m needs at least that many entries:
        ' extra ones are ignored and fewer raise IndexOutOfRangeException.
        Call SetModuleID(ModuleID)
        Record = r.Clone
        LowPower = DirectCast(l.Clone, ClassLowPower_MR8875)
        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            MeasMemberSetting(i) = m(i).Clone
        Next

        ' Display defaults are recomputed because the incoming LowPower may carry different
        ' ranges.
        Call SetDefaultDispSetting(LowPower, MeasMemberSetting)
        Call SetMeasMember(MeasMemberSetting)

    End Sub

#End Region

    Protected Overrides Function ShowSettingFormFunc() As DialogResult
        Return ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function

    Protected Overrides Function _GetListOfModuleSettings() As List(Of H2300.I2300ClassData)
        Dim list As New List(Of H2300.I2300ClassData)

        ' The list holds exactly one entry, the wire block built from the current settings.
        list.Add(To2300LowPower(LowPower, MeasMemberSetting))

        Return list
    End Function


    Protected Overrides Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As List(Of Byte), ByVal InstIDList As List(Of Byte))
        ' Class ID 141 matches ClassMR8875LowPower.ClassID, and instance 1 matches the instance
        ' used by the send and receive calls.
        ClassIDList.Add(141)
        InstIDList.Add(1)
    End Sub

#Region "Communication Methods"

    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer

        Dim ret As Integer
        ' A result of 1 means success; any other code is passed back unchanged and nothing is
        ' sent.
        ret = MyBase.FuncSendSetting(CommRes)
        If ret <> 1 Then
            Return ret
        Else
            Return SendTo2300_LowPower(CommRes, LowPower, MeasMemberSetting)
        End If

    End Function

    Public Overloads Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer

        Dim ret As Integer
        ret = MyBase.SettingCheck(CommRes, fToPC, fResultSame)
        If ret <> 1 Then
            Return ret
        Else
            ' The shared field is module-wide, so it is reset to this instance's count before the
            ' received block is constructed.
            mod_CH_COUNT_MR8875 = CH_COUNT_MR8875
            Dim pcl8875 As New ClassMR8875LowPower
            ret = RecvFrom2300_LowPower(CommRes, pcl8875)
            If ret <> 1 Then
                Return ret
            Else
                Dim inst8875 As ClassMR8875LowPower = To2300LowPower(LowPower, MeasMemberSetting)
                ' The received block is round-tripped through ToPCLowPower and To2300LowPower, so
                ' fields the conversion ignores or normalizes do not count as differences against
                ' this object's outgoing block.
                Dim pcl8875Mask As ClassMR8875LowPower = Mask2300LowPower(pcl8875)
                If Not H2300.CompMemory(pcl8875Mask, inst8875) Then      'メモリー内容を比較
                    ' When fToPC is True, this object's settings are sent and the send result is
                    ' returned; when False, the masked device values replace the local ones. 1 is
                    ' returned when the blocks match or after pulling.
                    fResultSame = False
                    'PCからXMを選択している場合
                    If fToPC = True Then
                        Return SendTo2300_LowPower(CommRes, LowPower, MeasMemberSetting)
                        'XMからPCを選択している場合
                    Else
                        Call ToPCLowPower(pcl8875Mask, LowPower, MeasMemberSetting)
                        Call SetMeasMember(MeasMemberSetting)
                    End If
                End If
                Return 1
            End If
        End If

    End Function

    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        Dim ret As Integer

        ' Device values are applied to LowPower and the members only when the read returns 1; the
        ' code is returned either way.
        ret = MyBase.GetSettingFromRealModule(CommRes)
        If ret <> 1 Then Return ret

        mod_CH_COUNT_MR8875 = CH_COUNT_MR8875
        Dim l As New ClassMR8875LowPower
        ret = RecvFrom2300_LowPower(CommRes, l)
        If ret = 1 Then
            Call ToPCLowPower(l, LowPower, MeasMemberSetting)
            Call SetMeasMember(MeasMemberSetting)
        End If
        GetSettingFromRealModule = ret
    End Function

    Private Function SendTo2300_LowPower(ByVal CommRes As Object, ByVal pcl As ClassLowPower_MR8875, ByVal Member As ModuleMeasMember.ClassMeasMemberSetting()) As Integer
        Dim l2300 As ClassMR8875LowPower = To2300LowPower(pcl, Member)
        ' Sends the block built from the given settings as instance 1 through the parent
        ' communication module.
        SendTo2300_LowPower = DirectCast(Parent, H2300.I2300ComModule).SetAttributeAll(CommRes, l2300, ModuleID, 1)
    End Function

    Private Function RecvFrom2300_LowPower(ByVal CommRes As Object, ByRef l As ClassMR8875LowPower) As Integer
        Dim ret As Integer, Z As H2300.I2300ClassData

        ' In simulation no device is read; the block is built from the local settings instead.
        If ModuleSystem.SIMULATION = True Then
            l = To2300LowPower(LowPower, MeasMemberSetting)
            Return 1
        End If

        ' l is passed in through Z and reassigned from Z only after a successful read.
        Z = l
        ret = DirectCast(Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, Z, ModuleID, 1)
        If ret <> 1 Then Return ret

        l = Z
        '空白項目へのデフォルト値設定(Comment)
        For i As Integer = 0 To Default230xComment.GetUpperBound(0)
            If l.Comment = Default230xComment(i) Then
                l.Comment = SysDefine.GetDefaultModuleName(ModuleType)
                Exit For
            End If
        Next

        '空白項目へのデフォルト値設定(Unit)
        For i As Integer = 0 To CH_COUNT_MR8875 - 1
            If IsScaleOff(i, l) Then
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

#End Region

#Region "Property"

    ' MR RecClassID
    Public Overrides ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            ' Instrument-only mode always gives 103. Otherwise the record mode indexes {103, 104,
            ' 105}, so mode 1 gives 104; -1 means use Record.record_mode, and any mode outside
            ' 0..2 raises IndexOutOfRangeException.
            If IsRecModeInstOnly Then
                Return 103
            Else
                Dim ClassIDs() As Integer = {103, 104, 105}
                Return ClassIDs(IIf(RecordMode = -1, Record.record_mode, RecordMode))
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
        Get
            ' ModuleType 3 or an active preheat forces instrument-only record mode.
            Return (ModuleType = 3 OrElse LowPower.preheat)
        End Get
    End Property

#End Region

    ' #HM-30-1for2.00#2012/04/11#3
    Public Overrides Function CheckRecord(s As ModuleRecord.ClassRecordSetting, ByRef msg As String) As Boolean
        ' Without preheat every record setting passes. With preheat, non-common settings pass, and
        ' a common interval passes only if its seconds reach the preheat time: heat_time 4 needs
        ' at least 30 seconds. Otherwise msg gets the error text and False is returned.
        If LowPower.preheat = False Then
            Return True
        End If
        If s.Setting.Common = False OrElse H2300.GetIntervalSec(s.Setting.CommonInterval) >= PreHeatTime(LowPower.heat_time) Then
            Return True
        End If
        msg = String.Format(My.Resources.Res_Class230x.Res_CheckRecordError1, FullName, PreHeatTime(LowPower.heat_time).ToString & My.Resources.Res_Class230x.Res_sec, H2300.GetRecIntervalString()(s.Setting.CommonInterval)) & vbCrLf & My.Resources.Res_Class230x.Res_Note1
        Return False
    End Function

#Region "Private Methods"
    ''' <summary>
    ''' XMのMeasMemberSettingオブジェクトの生成
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateMeasMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting()
        ' Builds CH1..CHn with comment equal to name and scale unused, then applies the
        ' version-dependent filter flag; a count of 0 gives an empty array.
        Dim NewMember(CH_COUNT_MR8875 - 1) As ModuleMeasMember.ClassMeasMemberSetting
        For i As Integer = 0 To NewMember.GetUpperBound(0)
            NewMember(i) = New ModuleMeasMember.ClassMeasMemberSetting
            With NewMember(i)
                .Name = "CH" & (i + 1).ToString
                .Comment = .Name
                .Enabled = True
                .ScaleEnabled = True
                .ModuleScale = True
                .ModuleAlarm = True
                .ModuleAlarmOut = True
                .ModuleAlarmFilter = False
                With .Disp
                    .DgtCustomized = False
                    .ScaleMode = ModuleMeasMember.DispScaleMode.ZZMD_UNUSE
                End With
            End With
        Next
        Call SetMeasMemberSettingDependentUponVersion(NewMember)
        Return NewMember
    End Function

    ''' <summary>
    ''' 設定ファイル読込時，Versionが変わっていたときの対応
    ''' </summary>
    ''' <param name="m">更新するオブジェクト</param>
    Public Sub SetMeasMemberSettingDependentUponVersion(ByVal m() As ModuleMeasMember.ClassMeasMemberSetting)
        ' The flag is computed once and overwrites every member's stored value. This runs at
        ' creation, save and load.
        Dim enb As Boolean = Me.AlarmFilterEnabled
        For i As Integer = 0 To m.GetUpperBound(0)
            m(i).ModuleAlarmFilter = enb
        Next
    End Sub

    Private Sub ToPCLowPower(ByVal Source As ClassMR8875LowPower, ByVal Pc As ClassLowPower_MR8875, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)

        With Source
            Pc.Comment = .Comment
            ' The low 7 bits hold the mode and the top bit holds RecUseMoniMode, so &H82 gives
            ' mode 2 with the flag set; To2300LowPower ORs the bit back in.
            Pc.moni_mode = (.moni_mode And &H7F)
            Pc.RecUseMoniMode = ((.moni_mode And &H80) <> 0)

            For i As Integer = 0 To Member.GetUpperBound(0)

                ' alarm_out 3 marks preheat; the alarm output is then 0. The test is repeated for
                ' each channel with the same result.
                Member(i).IntAlarm.Enabled = False
                If (.alarm_out) = 3 Then 'プリヒート
                    Member(i).IntAlarm.AlarmOut = 0
                    Pc.preheat = True
                Else
                    Member(i).IntAlarm.AlarmOut = .alarm_out
                    Pc.preheat = False
                End If


                ' In mode 2 the channel's HiValue carries MaxInteg and the alarm stays disabled.
                ' In mode 4 the bits of channel 0's HiValue are reinterpreted as an Int32 time,
                ' for every channel.
                If Pc.moni_mode = 2 Then '積算 MAX
                    Pc.MaxInteg(i) = .Alarm(i).HiValue


                ElseIf Pc.moni_mode = 4 Then
                    Dim ResetTime As Integer
                    ResetTime = BitConverter.ToInt32(BitConverter.GetBytes(.Alarm(0).HiValue), 0)
                    Pc.IntegResetTime = H2300.ToDate(ResetTime)
                Else
                    Member(i).IntAlarm.Enabled = H2300.ToVbBool(.alarm_mode(i))
                    ' The filter width takes its low byte from alarm_filter and, unless ModuleType
                    ' is 3, its high byte from m_filter: 10 and 1 give 266. A width of 0 leaves
                    ' the existing FilterWidth unchanged.
                    Dim fw As Integer = .alarm_filter(i)
                    If ModuleType <> 3 Then
                        ' ##MR7##
                        fw += CInt(.m_filter(i)) << 8
                    End If
                    If fw > 0 Then
                        Member(i).IntAlarm.FilterWidth = fw
                    End If
                    ' A disabled alarm is stored with limits of -FLT_MAX and FLT_MAX.
                    If Member(i).IntAlarm.Enabled = True Then
                        Member(i).IntAlarm.LoValue = .Alarm(i).LoValue
                        Member(i).IntAlarm.HiValue = .Alarm(i).HiValue
                    Else
                        Member(i).IntAlarm.LoValue = -FLT_MAX
                        Member(i).IntAlarm.HiValue = FLT_MAX
                    End If
                End If

                ' Three cases: scale off clears the member's scale; an unchanged scale leaves the
                ' member untouched, so customized digits survive; any other scale replaces it with
                ' a constant scale and sets DgtCustomized.
                If IsScaleOff(i, Source) Then
                    'スケールオフの場合の動作
                    Member(i).ClearScale()
                ElseIf IsScaleSame(i, Source, Member(i)) Then
                    'スケールの値，単位，小数点位置が変わっていない場合の動作
                Else
                    'スケールが設定された場合の動作
                    Member(i).ClearScale()
                    Member(i).Disp.ScaleMode = ModuleMeasMember.DispScaleMode.ZZMD_CONST_SCL
                    Member(i).Disp.ScaleA = .Scale(i).A
                    Member(i).Disp.ScaleB = .Scale(i).B
                    Member(i).Disp.DgtExpIndex = ModuleValue.ToExpIndex(.scale_exp(i))
                    Member(i).Disp.UnitWithoutExp = .Unit(i).Text
                    Member(i).Disp.DgtCustomized = True
                End If

                Member(i).Comment = .ChComment(i).Text
                Member(i).Enabled = Not H2300.ToVbBool(.ch_not_use(i))
                ' With preheat, pt_type(0) holds the raw heat-time index and the channel's pt_type
                ' is not updated; otherwise values outside 0..1 become 0.
                If Pc.preheat = True Then
                    Pc.heat_time = .pt_type(0) 'ここでは生の数値のみ
                ElseIf .pt_type(i) < 0 OrElse .pt_type(i) > 1 Then
                    Pc.pt_type(i) = 0
                Else
                    Pc.pt_type(i) = .pt_type(i)
                End If
                Pc.tc_type(i) = .tc_type(i)
                ' Only ModuleType 3 keeps m_filter on the PC side; other types fold it into the
                ' filter width.
                If ModuleType = 3 Then
                    Pc.m_filter(i) = .m_filter(i)
                End If
                Pc.m_range(i) = .m_range(i)
                Pc.threshold(i) = .threshold(i)

            Next i
            ' For ModuleType 3 the edge direction comes from pt_type(0) being nonzero.
            If ModuleType = 3 Then
                Pc.Edge2304Hi2Lo = (.pt_type(0) <> 0)
            End If

        End With

        ' Default display settings depend on the m_range values just copied, so they are computed
        ' last.
        Call SetDefaultDispSetting(Pc, Member)

    End Sub

    Private Function To2300LowPower(ByVal Pc As ClassLowPower_MR8875, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As ClassMR8875LowPower
        ' The shared count must be set before New so the block's arrays match this module.
        mod_CH_COUNT_MR8875 = CH_COUNT_MR8875
        Dim l As New ClassMR8875LowPower

        With l
            .Comment = Pc.Comment
            .moni_mode = Pc.moni_mode
            If Pc.RecUseMoniMode Then .moni_mode = .moni_mode Or &H80
            ' alarm_out changes only in the alarm modes and is rewritten for each channel, so the
            ' last channel's value is kept.
            .alarm_out = 0

            For i As Integer = 0 To CH_COUNT_MR8875 - 1
                .alarm_mode(i) = H2300.To2300Bool(False)

                If Pc.moni_mode = 2 Then '積算 MAX
                    .Alarm(i).HiValue = Pc.MaxInteg(i)
                ElseIf Pc.moni_mode = 4 Then '履歴リセット時間
                    ' Only the time of day is kept, on a fixed date. The integer's raw bytes are
                    ' copied into HiValue, the inverse of the reinterpretation in ToPCLowPower.
                    Dim t As Integer = H2300.To2300Time(New Date(2000, 1, 1, Pc.IntegResetTime.Hour, Pc.IntegResetTime.Minute, Pc.IntegResetTime.Second))
                    H2300.CopyMemory(.Alarm(i).HiValue, t, 4)
                Else
                    .alarm_mode(i) = H2300.To2300Bool(Member(i).IntAlarm.Enabled)
                    .Alarm(i).LoValue = Member(i).IntAlarm.LoValue
                    .Alarm(i).HiValue = Member(i).IntAlarm.HiValue
                    If Pc.preheat Then
                        .alarm_out = 3
                    Else
                        .alarm_out = Member(i).IntAlarm.AlarmOut
                    End If
                End If
                ' #MR7-18240#2'15/02/09'
                If AlarmFilterEnabled = True Then
                    .alarm_filter(i) = Member(i).IntAlarm.FilterWidth And &HFF
                Else
                    .alarm_filter(i) = 0
                End If

                ' An unused scale is written as A=1, B=0, exponent 0 and an empty unit, exactly
                ' the pattern IsScaleOff recognizes.
                If Member(i).Disp.ScaleMode = ModuleMeasMember.DispScaleMode.ZZMD_UNUSE Then
                    .Scale(i).A = 1.0F
                    .Scale(i).B = 0.0F
                    .scale_exp(i) = 0
                    .Unit(i).Text = ""
                Else
                    .Scale(i).A = Member(i).Disp.ScaleA
                    .Scale(i).B = Member(i).Disp.ScaleB
                    .scale_exp(i) = ModuleValue.ToExpRealB(Member(i).Disp.DgtExpIndex)
                    .Unit(i).Text = Member(i).Disp.UnitWithoutExp
                End If

                .ch_not_use(i) = H2300.To2300Bool(Not Member(i).Enabled)
                .ChComment(i).Text = Member(i).Comment

                ' With preheat only pt_type(0) receives the heat-time index; the other entries
                ' stay at their initial value.
                If Pc.preheat Then
                    .pt_type(0) = Pc.heat_time 'ここでは生の数値のみ
                Else
                    .pt_type(i) = Pc.pt_type(i)
                End If
                .tc_type(i) = Pc.tc_type(i)
                ' ##MR7##
                If ModuleType = 3 Then
                    .m_filter(i) = Pc.m_filter(i)
                Else
                    ' The high byte of FilterWidth goes to m_filter, so a width of 266 sends
                    ' alarm_filter 10 and m_filter 1.
                    .m_filter(i) = (Member(i).IntAlarm.FilterWidth >> 8) And &HFF
                End If
                .m_range(i) = Pc.m_range(i)
                .threshold(i) = Pc.threshold(i)
            Next i
            ' For ModuleType 3 this runs after the loop and overwrites whatever pt_type(0)
            ' received there with 1 or 0.
            If ModuleType = 3 Then
                .pt_type(0) = IIf(Pc.Edge2304Hi2Lo, 1, 0)
            End If
        End With

        Return l
    End Function

    ''' <summary>
    ''' To2300LowPowerで無視するデータを反転しMask
    ''' </summary>
    ''' <param name="Org"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Mask2300LowPower(ByVal Org As ClassMR8875LowPower) As ClassMR8875LowPower
        mod_CH_COUNT_MR8875 = CH_COUNT_MR8875
        ' A throwaway Pc and member array keep the conversion from touching this module's own
        ' settings.
        Dim Pc As New ClassLowPower_MR8875() '反転用仮想モジュール
        Dim Member() As ModuleMeasMember.ClassMeasMemberSetting = CreateMeasMemberSetting()

        ToPCLowPower(Org, Pc, Member)
        Return To2300LowPower(Pc, Member)
    End Function

    Private Function IsScaleOff(ByVal ChIndex As Integer, ByVal l As ClassMR8875LowPower) As Boolean
        ' A default unit counts as empty. The scale is off only when A=1, B=0, the exponent is 0
        ' and the unit is empty.
        Dim unit As String = l.Unit(ChIndex).Text
        For i As Integer = 0 To Default230xUnit.GetUpperBound(0)
            If unit = Default230xUnit(i) Then
                unit = ""
                Exit For
            End If
        Next
        Return l.Scale(ChIndex).A = 1.0F And l.Scale(ChIndex).B = 0.0F And l.scale_exp(ChIndex) = 0 And unit = ""
    End Function

    Private Function IsScaleSame(ByVal ChIndex As Integer, ByVal l As ClassMR8875LowPower, ByVal Member As ModuleMeasMember.ClassMeasMemberSetting) As Boolean
        ' Same only when the member already uses a scale and A, B, exponent index and unit all
        ' match; an unused scale always returns False.
        Dim MDisp As ModuleMeasMember.ClassMeasMemberSetting.StructDisp = Member.Disp
        With MDisp
            Return .ScaleMode <> ModuleMeasMember.DispScaleMode.ZZMD_UNUSE And .ScaleA = l.Scale(ChIndex).A And .ScaleB = l.Scale(ChIndex).B And .DgtExpIndex = ModuleValue.ToExpIndex(l.scale_exp(ChIndex)) And .UnitWithoutExp = l.Unit(ChIndex).Text
        End With
    End Function

    ''' <summary>
    ''' デフォルトの表示設定をメンバー変数にセット
    ''' </summary>
    ''' <param name="l"></param>
    ''' <param name="Member"></param>
    ''' <remarks></remarks>
    Public Sub SetDefaultDispSetting(ByVal l As ClassLowPower_MR8875, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)

        ' Defaults are stored for every channel, but they replace the visible unit only for unused
        ' scales, and the digits only when they are not customized.
        For i As Integer = 0 To Member.GetUpperBound(0)
            Dim UnitWithoutExp As String = Nothing, DgtNum, DgtExpIndex As Integer
            GetDefaultDispSetting(i, l.m_range(i), UnitWithoutExp, DgtNum, DgtExpIndex)
            With Member(i).Disp
                .DefUnitWithoutExp = UnitWithoutExp
                .DefDgtNum = DgtNum
                .DefDgtExpIndex = DgtExpIndex
                If .ScaleMode = ModuleMeasMember.DispScaleMode.ZZMD_UNUSE Then
                    .UnitWithoutExp = .DefUnitWithoutExp
                    If Not .DgtCustomized Then
                        .DgtExpIndex = .DefDgtExpIndex
                        .DgtNum = .DefDgtNum
                    End If
                End If
            End With
        Next

    End Sub

    Private Sub GetDefaultDispSetting(ByVal ChIndex As Integer, ByVal Range2305 As Integer, ByRef UnitWithoutExp As String, ByRef DgtNum As Integer, ByRef DgtExpIndex As Integer)
        Select Case ModuleType
            Case Else
                ' Every ModuleType takes the unit from this module's own member for that channel;
                ' digits are always 1 with the exponent index of 0.
                UnitWithoutExp = MeasMemberSetting(ChIndex).Unit
        End Select
        '###HM-30-2#2011/04/30#2
        DgtNum = 1
        DgtExpIndex = ModuleValue.ToExpIndex(0)
    End Sub

    Private Function Default230xUnit() As String()
        ' One-entry list, matched against received unit text in IsScaleOff and
        ' RecvFrom2300_LowPower.
        Return {"Default230xUnit"}
    End Function

    Private Function Default230xComment() As String()
        ' One-entry list, matched against the received module comment in RecvFrom2300_LowPower.
        Return {"Default230xComment"}
    End Function

    Private Sub SetDefaultValue(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)

        ' Model, serial, comments, channel IDs and units all come from the system manager.
        Me.Model = GetSystemManager().GetModelName()
        Me.Serial = GetSystemManager().GetSerialName()

        LowPower.Comment = GetSystemManager().GetDefaultModuleComment
        '''''''''''''''''''''''''''
        'デフォルトユニットID取得追加
        '''''''''''''''''''''''''''
        Dim modcom As String = GetSystemManager().GetDefaultModuleComment
        ' The internal ID is the hash code of the default module comment string.
        Me.SetInternalID(modcom.GetHashCode)
        For j As Integer = 0 To MeasMemberSetting.Length - 1
            MeasMemberSetting(j).Comment = GetSystemManager().GetDefaultChComment(j)
            MeasMemberSetting(j).Name = GetSystemManager().GetDefaultChId(j)

            MeasMemberSetting(j).Disp.UnitWithoutExp = GetSystemManager().GetDefaultUnit(j)
            MeasMemberSetting(j).Disp.DgtNum = 1
            MeasMemberSetting(j).Disp.DgtExpIndex = ModuleValue.ToExpIndex(0)

            ' Alarms start disabled with limits of -FLT_MAX and FLT_MAX, the same values
            ' ToPCLowPower uses for a disabled alarm.
            MeasMemberSetting(j).Alarm.Enabled = False
            MeasMemberSetting(j).Alarm.HiValue = FLT_MAX
            MeasMemberSetting(j).Alarm.LoValue = -FLT_MAX
        Next
    End Sub


#End Region

End Class
