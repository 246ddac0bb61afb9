Imports System.IO
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.MainObject.My.Resources

''' <summary>
''' 2321 波形測定モジュール(2CH)。
''' メンバーは CH ごとに演算値 8 個(Enum2321MemberInCH 順)とロジック 4 個の 12 個が並ぶ。
''' </summary>
Public Class Class2321
    Inherits Class2300MeasModule

    Private Const MEMBER_ANALOG_COUNT As Integer = 8
    Private Const MEMBER_LOGIC_COUNT As Integer = 4
    ''' <summary>
    ''' Member index = CH index × 12 + position within the CH. Positions 0 to 7 are the analog
    ''' values and 8 to 11 are the logic members. Example: CH index 1, logic L1 is 1 × 12 + 8 = 20.
    ''' Every index helper below uses this layout.
    ''' </summary>
    Private Const MEMBER_COUNT_IN_CH As Integer = MEMBER_ANALOG_COUNT + MEMBER_LOGIC_COUNT

    ''' <summary>ソフトトリガ・波形収集に対応するファームウェアバージョン</summary>
    Private Const FIRMWARE_VERSION_SOFT_TRIGGER As Integer = 236

    ''' <summary>
    ''' This object is replaced as a whole by LoadFile and SetSetting. GetSetting hands out clones,
    ''' so callers never hold the live object.
    ''' </summary>
    Private Setting2321 As Module2321.ClassSetting2321
    ''' <summary>
    ''' Created only on the first read of FileMapName, and released by CloseFileMap, which
    ''' DisposeFunc also calls.
    ''' </summary>
    Private FileMap As Class2321FileMap
    ''' <summary>
    ''' One flag per CH. SetTriggerOut only sets flags, and a flag stays set until ClearTriggerOut
    ''' is called for that CH.
    ''' </summary>
    Private TriggerOut(Module2321.CH_COUNT_2321 - 1) As Boolean

    ''' <summary>ソフトトリガを送る CH(0:全 CH、1〜:CH 番号)</summary>
    Public SoftwareTriggerCH As Integer

    Public Enum COMM_STATUS As Integer
        COMM_OK = CommDriver.COMM_OK
    End Enum

    Public Class ClassEventSendingDataArgs
        Public Msg As String
        Public CommStatus As Integer
        Public fCompleted As Boolean
        Public Sub New(ByVal a_Msg As String, ByVal a_CommStatus As Integer, ByVal a_fCompleted As Boolean)
            Msg = a_Msg
            CommStatus = a_CommStatus
            fCompleted = a_fCompleted
        End Sub
    End Class

    ''' <summary>
    ''' SendAreaData raises this on the main thread once the send has finished, always with
    ''' fCompleted True.
    ''' </summary>
    Public Event EventSendingData(ByVal sender As Class2321, ByVal Args As ClassEventSendingDataArgs)
    ''' <summary>
    ''' Each step event is raised on the main thread through RunStep, and carries the status code
    ''' returned by that step's work.
    ''' </summary>
    Public Event SendSoftTrigger_Step1Completed(ByVal sender As Object, ByVal CommStatus As Integer)
    Public Event SendSoftTrigger_Step2Completed(ByVal sender As Object, ByVal CommStatus As Integer)
    Public Event SendSoftTrigger_Step3Completed(ByVal sender As Object, ByVal CommStatus As Integer)

    Public Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule _
                     , ByVal fNewCreate As Boolean)
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

        ' A module that already exists takes its settings from its XML file. If loading fails,
        ' construction goes on to build defaults, so the module is still usable.
        If Not fNewCreate AndAlso MyManager.IsExistXmlSettingFile(Me) Then
            If LoadFile() Then Return
        End If

        Setting2321 = New Module2321.ClassSetting2321()
        ' The member settings must exist before SetDefaultDispSetting fills in units and digits
        ' from the per-CH ranges. SetMeasMember comes last, so the members are built from the
        ' finished settings.
        Me.MeasMemberSetting = CreateMeasMemberSetting()
        SetDefaultDispSetting(Setting2321, Me.MeasMemberSetting)
        Me.SetMeasMember(Me.MeasMemberSetting)
    End Sub

    Private Function CreateMeasMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting()
        ' The array holds 12 entries for each CH, laid out as described in MEMBER_COUNT_IN_CH.
        Dim m(Module2321.CH_COUNT_2321 * MEMBER_COUNT_IN_CH - 1) As ModuleMeasMember.ClassMeasMemberSetting
        Dim Names() As String = GetStrArrayAnalogMemberInCH()
        For i As Integer = 0 To m.GetUpperBound(0)
            m(i) = New ModuleMeasMember.ClassMeasMemberSetting
            ' Example: i = 13 gives ch 1 and n 1, so the comment is "CH2 " plus Names(1). i = 22
            ' gives n 10, which is logic member "CH2 L3".
            Dim ch As Integer = i \ MEMBER_COUNT_IN_CH
            Dim n As Integer = i Mod MEMBER_COUNT_IN_CH
            With m(i)
                .Enabled = True
                If n < MEMBER_ANALOG_COUNT Then
                    .Comment = "CH" & (ch + 1).ToString & " " & Names(n)
                Else
                    .IsLogic = True
                    .Comment = "CH" & (ch + 1).ToString & " L" & (n - MEMBER_ANALOG_COUNT + 1).ToString
                End If
            End With
        Next
        Return m
    End Function

#Region "継承"
    Protected Overrides Sub DisposeFunc()
        ' The shared file map is released before the base class disposes the rest.
        CloseFileMap()
        MyBase.DisposeFunc()
    End Sub

    Protected Overrides Sub RemoveFunc()
        MyBase.RemoveFunc()
    End Sub

    Public Overrides ReadOnly Property ModuleComment() As String
        Get
            ' Setting2321 is set on both constructor paths, by a successful load or by the
            ' defaults.
            Return Setting2321.Comment
        End Get
    End Property

    Public Overrides ReadOnly Property MonitorClassID() As Integer
        Get
            Return H2300.CLASSID_MEAS_WAVE_INST
        End Get
    End Property

    Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            ' The record mode selects the entry in order: 0 instantaneous, 1 average, 2 both. A
            ' RecordMode of -1 uses the current Record.record_mode.
            Dim ids() As Integer = {H2300.CLASSID_MEAS_WAVE_INST, H2300.CLASSID_MEAS_WAVE_AVE, H2300.CLASSID_MEAS_WAVE_INSTAVE}
            Return ids(CInt(IIf(RecordMode = -1, Me.Record.record_mode, RecordMode)))
        End Get
    End Property

    Public Overrides Function SaveFile() As Boolean
        Dim Save As Module2321.StructSave2321
        Save.Identity = Identity
        Save.Setting2321 = Setting2321
        Save.Record = Record
        Save.MemberSetting = MeasMemberSetting
        ' The four parts are stored together in one structure, and LoadFile reads that same
        ' structure type back.
        Return MyManager.SerializeSetting(Me, Save)
    End Function

    Public Overrides Function LoadFile() As Boolean
        Dim o As Object = MyManager.DeserializeSetting(Me, GetType(Module2321.StructSave2321))
        If o IsNot Nothing Then
            Try
                Dim LocalSave As Module2321.StructSave2321 = DirectCast(o, Module2321.StructSave2321)
                ' If any part is missing, the whole file is rejected. Fields are assigned only
                ' after all four checks pass, so a partly valid file changes nothing.
                If LocalSave.Identity Is Nothing OrElse LocalSave.Record Is Nothing OrElse _
                   LocalSave.Setting2321 Is Nothing OrElse LocalSave.MemberSetting Is Nothing Then
                    GoTo ErrPart
                End If
                Identity = LocalSave.Identity
                Setting2321 = LocalSave.Setting2321
                Record = LocalSave.Record
                MeasMemberSetting = LocalSave.MemberSetting
            Catch ex As Exception
                GoTo ErrPart
            End Try
            ' This runs only after all four parts were accepted, and rebuilds the members from the
            ' loaded settings.
            Me.SetMeasMember(MeasMemberSetting)
            Return True
        End If
ErrPart:
        ' A missing file object (o is Nothing) also ends here. Example: communication ID 3 and
        ' module ID 5 are shown as "03" and "-05"; the minus sign is a literal character in the
        ' format.
        MessageBox.Show(String.Format(Res_Class2321.Res_SettingFileError, Parent.ID.ToString("00"), ID.ToString("-00")))
        Return False
    End Function

    Protected Overrides Function ShowSettingFormFunc() As DialogResult
        Return ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function

    Protected Overrides Function _GetListOfModuleSettings() As List(Of H2300.I2300ClassData)
        ' This module has no class data in the module-settings list, and the command variant below
        ' adds no IDs.
        Return New List(Of H2300.I2300ClassData)
    End Function

    Protected Overrides Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As List(Of Byte), ByVal InstIDList As List(Of Byte))
    End Sub
#End Region

#Region "設定"
    Public Sub GetSetting(ByRef r As H2300.ClassRecord, ByRef s As Module2321.ClassSetting2321, ByRef m() As ModuleMeasMember.ClassMeasMemberSetting)
        ' Clones let a setting dialog edit freely. Nothing live changes until SetSetting is
        ' called.
        r = Record.Clone
        s = Setting2321.Clone
        Dim ma(MeasMemberSetting.GetUpperBound(0)) As ModuleMeasMember.ClassMeasMemberSetting
        For i As Integer = 0 To ma.GetUpperBound(0)
            ma(i) = MeasMemberSetting(i).Clone
        Next
        m = ma
    End Sub

    Public Sub SetSetting(ByVal r As H2300.ClassRecord, ByVal s As Module2321.ClassSetting2321, ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, ByVal ModuleID As Integer)
        SetModuleID(ModuleID)
        ' The incoming settings are cloned again, so the caller's objects stay independent of the
        ' module. The member array takes the length of m.
        Record = r.Clone()
        Setting2321 = s.Clone()
        ReDim MeasMemberSetting(m.GetUpperBound(0))
        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            MeasMemberSetting(i) = m(i).Clone()
        Next
        Me.SetMeasMember(MeasMemberSetting)
    End Sub

    ''' <summary>CH ごとのレンジから演算メンバーの表示単位・桁を決める(ロジックは単位なし)</summary>
    Public Sub SetDefaultDispSetting(ByVal s As Module2321.ClassSetting2321, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)
        For i As Integer = 0 To Member.GetUpperBound(0)
            Dim ch As Integer = i \ MEMBER_COUNT_IN_CH
            If Member(i).IsLogic Then Continue For
            With Member(i).Disp
                ' Digits the user customized are kept and not overwritten by the defaults.
                If .DgtCustomized Then Continue For
                .UnitWithoutExp = "V"
                .DgtNum = 3
                ' Ranges up to R500mV are shown in milli units (exponent -3), and larger ranges in
                ' base units. Example: a 200 mV range gives -3, and a 1 V range gives 0.
                .DgtExpIndex = ModuleValue.ToExpIndex(CInt(IIf(s.Meas(ch).Range <= Module2321.Enum2321Range.R500mV, -3, 0)))
            End With
        Next
    End Sub

    ''' <summary>現在の設定をバイナリに保存する(設定変更の有無を CompareTo で調べる)</summary>
    Public Function GetMemoryStream() As MemoryStream
        Dim ms As New MemoryStream
        Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        ' Only Setting2321 is serialized. Changes to Record or to member settings are not detected
        ' by CompareTo.
        bf.Serialize(ms, Setting2321)
        Return ms
    End Function

    Public Function CompareTo(ByVal ms As MemoryStream) As Boolean
        If ms Is Nothing Then Return False
        ' A missing snapshot counts as "not equal", and so does any difference in the serialized
        ' bytes.
        Return ms.ToArray().SequenceEqual(GetMemoryStream().ToArray())
    End Function

    Public ReadOnly Property IsEnabledVersionWaveComp() As Boolean
        Get
            Return VersionForCheck() >= 240
        End Get
    End Property

    Public ReadOnly Property IsVersionMoreThan237() As Boolean
        Get
            Return VersionForCheck() >= 237
        End Get
    End Property

    Public Function Check2321FirmwareVersion(ByVal fMsg As Boolean) As Boolean
        ' Simulation mode passes the check whatever the firmware version is.
        If ModuleSystem.SIMULATION OrElse VersionForCheck() >= FIRMWARE_VERSION_SOFT_TRIGGER Then Return True
        If fMsg Then
            ModuleSystem.AppMsgBox(Res_Class2321.Res_FirmwareVersion1 & vbCrLf & vbCrLf & String.Format(Res_Class2321.Res_FirmwareVersion2, GetFirmwareVersionStringForSoftTrigger()), MsgBoxStyle.Exclamation)
        End If
        Return False
    End Function

    Public Function GetFirmwareVersionStringForSoftTrigger() As String
        ' Example: 236 / 100 is formatted as "2.36".
        Return (FIRMWARE_VERSION_SOFT_TRIGGER / 100).ToString("0.00")
    End Function
#End Region

#Region "メンバーインデックス"
    Public Shared Function GetMemberIndex(ByVal CHIndex As Integer, ByVal Member As Module2321.Enum2321MemberInCH) As Integer
        ' The member's enum value is its position within the CH. Example: CH index 1 and position
        ' 2 give 14.
        Return CHIndex * MEMBER_COUNT_IN_CH + CInt(Member)
    End Function

    Public Shared Function GetMainMemberIndex(ByVal CHIndex As Integer) As Integer
        Return GetMemberIndex(CHIndex, Module2321.Enum2321MemberInCH.Inst)
    End Function

    Public Function GetMainMember(ByVal CHIndex As Integer) As ClassMeasMember
        Return MeasMember(GetMainMemberIndex(CHIndex))
    End Function

    Public Shared Function GetMemberIndexArray(ByVal CHIndex As Integer) As Integer()
        ' Example: CH index 1 gives 12 to 23, its analog members are 12 to 19, and its logic
        ' members are 20 to 23.
        Return Enumerable.Range(CHIndex * MEMBER_COUNT_IN_CH, MEMBER_COUNT_IN_CH).ToArray()
    End Function

    Public Shared Function GetMemberIndexArrayAnalog(ByVal CHIndex As Integer) As Integer()
        Return Enumerable.Range(CHIndex * MEMBER_COUNT_IN_CH, MEMBER_ANALOG_COUNT).ToArray()
    End Function

    Public Shared Function GetMemberIndexArrayLogic(ByVal CHIndex As Integer) As Integer()
        Return Enumerable.Range(CHIndex * MEMBER_COUNT_IN_CH + MEMBER_ANALOG_COUNT, MEMBER_LOGIC_COUNT).ToArray()
    End Function

    Public Shared Function IsMemberIndexCf(ByVal MemberIndex As Integer) As Boolean
        Return (MemberIndex Mod MEMBER_COUNT_IN_CH) = CInt(Module2321.Enum2321MemberInCH.CF)
    End Function

    ''' <summary>メンバーが属する入力 CH。2321 以外のモジュールではメンバー番号そのもの</summary>
    Public Shared Function GetDependentCHIndex(ByVal m As ClassMeasMember) As Integer
        If m Is Nothing Then Return -1
        If m.Parent IsNot Nothing AndAlso TypeOf m.Parent Is Class2321 Then
            ' Example: member 13 of a 2321 belongs to CH index 1.
            Return m.MeasMemberIndex \ MEMBER_COUNT_IN_CH
        End If
        Return m.MeasMemberIndex
    End Function

    Public Shared Function IsScaleOff(ByVal p As Module2321.Class2300WaveChParameter) As Boolean
        ' Scaling counts as off only for exactly A = 1 and B = 0, meaning the value is left
        ' unchanged.
        Return p.scaling.A = 1.0F AndAlso p.scaling.B = 0.0F
    End Function

    ''' <summary>レンジのフルスケール値(V)。演算メンバーの CF は比率なので 1</summary>
    Public Shared Function GetFullScaleValue(ByVal MemberIndex As Integer, ByVal Range As Module2321.Enum2321Range) As Double
        If IsMemberIndexCf(MemberIndex) Then Return 1.0
        ' The table is indexed by Range in the same order as the GetStrArrayRange labels. Example:
        ' index 3 gives 0.5, labelled "500mV".
        Dim fs() As Double = {0.05, 0.1, 0.2, 0.5, 1, 2, 5, 10, 20, 50}
        Return fs(CInt(Range))
    End Function
#End Region

#Region "測定条件の文字列・値"
    ''' <summary>
    ''' SamplingSec and SamplingStr are parallel tables indexed by the Enum2321Sampling value, so
    ''' the two must stay the same length and order.
    ''' </summary>
    Private Shared SamplingSec() As Double = {0.0000025, 0.000005, 0.00001, 0.00002, 0.000025, 0.00005, 0.0001, 0.0002, 0.00025, 0.0005, _
                                              0.001, 0.002, 0.0025, 0.005, 0.01, 0.02, 0.025, 0.05, 0.1}
    Private Shared SamplingStr() As String = {"2.5us", "5us", "10us", "20us", "25us", "50us", "100us", "200us", "250us", "500us", _
                                              "1ms", "2ms", "2.5ms", "5ms", "10ms", "20ms", "25ms", "50ms", "100ms"}

    Public Shared Function GetSamplingSec(ByVal s As Module2321.Enum2321Sampling) As Double
        Return SamplingSec(CInt(s))
    End Function

    ''' <summary>メモリ分割数に応じた 1 区画の最大記録長</summary>
    Public Shared Function GetMaxRecordLength(ByVal d As Module2321.Enum2321MemoryDIV) As Integer
        ' Example: d = 0 gives 64000, and d = 3 gives 64000 \ 8 = 8000.
        Return 64000 \ CInt(2 ^ CInt(d))
    End Function

    Public Shared Function GetStrArrayRange() As String()
        Return New String() {"50mV", "100mV", "200mV", "500mV", "1V", "2V", "5V", "10V", "20V", "50V"}
    End Function
    Public Shared Function GetStrArraySampling() As String()
        ' A copy is returned so callers cannot change the shared table that GetWVSampling and
        ' GetWVEnumSampling read.
        Return CType(SamplingStr.Clone(), String())
    End Function
    Public Shared Function GetStrArrayFilter() As String()
        Return New String() {"OFF", "5Hz", "50Hz", "500Hz", "5kHz"}
    End Function
    Public Shared Function GetStrArrayMemoryDIV() As String()
        Return New String() {"2", "4", "8", "16", "32"}
    End Function
    Public Shared Function GetStrArrayAnalogMemberInCH() As String()
        Return New String() {"INST", "MEAN", Res_Class2321.Res_Peak, "BOTTOM", Res_Class2321.Res_RMS, Res_Class2321.Res_p_p, "AP", "CF"}
    End Function
    Public Shared Function GetStrArrayTriggerType() As String()
        Return New String() {"Up", Res_Class2321.Res_Down, "Window Out", "Window In"}
    End Function
    Public Shared Function GetStrArrayCompValueTriggerType() As String()
        Return GetStrArrayTriggerType()
    End Function
    Public Shared Function GetStrArrayCompValueParameter() As String()
        Return GetStrArrayAnalogMemberInCH()
    End Function
    Public Shared Function GetStrArrayExtTriggerType() As String()
        Return New String() {"Up", Res_Class2321.Res_Down}
    End Function
    Public Shared Function GetStrArrayTriggerOut() As String()
        Return New String() {Res_Class2321.Res_Continue, Res_Class2321.Res_Timer, Res_Class2321.Res_Out}
    End Function
    Public Shared Function GetStrArrayTimerInterval() As String()
        Return New String() {Res_Class2321.Res_1m, Res_Class2321.Res_2m, Res_Class2321.Res_5m, Res_Class2321.Res_10m, Res_Class2321.Res_15m, _
                             Res_Class2321.Res_20m, Res_Class2321.Res_30m, Res_Class2321.Res_1h, Res_Class2321.Res_1d}
    End Function

    ''' <summary>波形ファイル(.wv)のサンプリング名とサンプリング値・単位</summary>
    Public Shared Sub GetWVSampling(ByVal s As Byte, ByRef Name As String, ByRef UnitStr As String, ByRef Value As Short)
        Name = SamplingStr(s)
        ' Example: "100ms" gives "100", unit "ms" and value 100. "2.5us" gives "2.5", and
        ' Math.Round rounds half to even, so the value is 2.
        Dim t As String = Name.TrimEnd("u"c, "m"c, "s"c)
        UnitStr = Name.Substring(t.Length)
        Value = CShort(Math.Round(CDbl(Val(t))))
    End Sub

    Public Shared Function GetWVEnumSampling(ByVal Name As String) As Module2321.Enum2321Sampling
        Dim i As Integer = Array.IndexOf(SamplingStr, Name)
        ' A name that is not in the table falls back to 1 ms instead of failing.
        If i < 0 Then i = CInt(Module2321.Enum2321Sampling.s1ms)
        Return CType(i, Module2321.Enum2321Sampling)
    End Function

    ''' <summary>トリガ種別コードのうちエリア判定(&amp;H100 以上)か</summary>
    Public Shared Function IsTriggerTypeArea(ByVal TriggerType As UShort) As Boolean
        ' Example: &H101 is an area trigger, and &H1 is a level trigger.
        Return (TriggerType And &H100US) <> 0
    End Function

    Public Function GetTriggerTypeString(ByVal TriggerType As Single, ByVal fHeader As Boolean, ByVal MemberIndex As Integer, ByVal HiValue As Single) As String
        ' Negative trigger types are clamped to 0 so CUShort cannot overflow; they are shown as
        ' level triggers.
        Dim s As String = CStr(IIf(IsTriggerTypeArea(CUShort(Math.Max(0, TriggerType))), Res_Class2321.Res_Area, Res_Class2321.Res_Level))
        If fHeader Then s = Res_Class2321.Res_TriggerFactor & ": " & s
        ' A HiValue equal to FLT_MAX means there is no level value, so nothing is appended.
        If HiValue <> FLT_MAX Then s &= " " & MeasMember(MemberIndex).FormatNoExpAndUnit(HiValue)
        Return s
    End Function
#End Region

#Region "トリガ出力"
    Public Sub SetTriggerOut(ByVal Status As Object)
        If Status Is Nothing Then Return
        ' Bit i of the status latches CH index i. Example: a status of 2 sets only CH index 1.
        ' Bits that are clear do not reset flags already set.
        Dim st As Integer = CInt(Status)
        For i As Integer = 0 To TriggerOut.GetUpperBound(0)
            If (st And (1 << i)) <> 0 Then TriggerOut(i) = True
        Next
    End Sub

    Public Function IsTriggerOut(ByVal CHIndex As Integer) As Boolean
        Return TriggerOut(CHIndex)
    End Function

    Public Sub ClearTriggerOut(ByVal CHIndex As Integer)
        TriggerOut(CHIndex) = False
    End Sub
#End Region

#Region "ソフトトリガ"
    Public Function SendSoftTrigger(ByVal CommRes As Object) As Integer
        ' The parent communication module must be a Class235x, or the cast throws.
        ' SoftwareTriggerCH chooses between all CHs and one CH.
        Return CType(Parent, Class235x).SendTo2300_SoftTrigger(CommRes, ModuleID, SoftwareTriggerCH)
    End Function

    ''' <summary>Work を別スレッドで通信して行い、その結果を Done でメインスレッドに返す</summary>
    Private Sub RunStep(ByVal Work As Func(Of Object, Integer), ByVal Done As ModuleSystem.Delegate_ArgumentIsInteger)
        Dim t As New Threading.Thread(
            Sub()
                ' Each step opens its own connection and closes it before the status is passed to
                ' the main thread, so no connection stays open between steps.
                Dim CommRes As Object = OpenComm(Nothing)
                Dim st As Integer = Work(CommRes)
                CloseComm(CommRes)
                ModuleSystem.ExecMainThread(Done, st, False)
            End Sub)
        ' As a background thread, it does not keep the program running at exit.
        t.IsBackground = True
        t.Start()
    End Sub

    ''' <summary>1:設定を送信する</summary>
    Public Sub SendSoftTrigger_Step1()
        ' The steps do not chain themselves. A caller runs them in order by starting the next one
        ' from the previous step's Completed event.
        RunStep(Function(c) FuncSendSetting(c), Sub(s) RaiseEvent SendSoftTrigger_Step1Completed(Me, s))
    End Sub

    ''' <summary>2:ソフトトリガを送る</summary>
    Public Sub SendSoftTrigger_Step2()
        RunStep(Function(c) SendSoftTrigger(c), Sub(s) RaiseEvent SendSoftTrigger_Step2Completed(Me, s))
    End Sub

    ''' <summary>3:波形を収集する(fWaveClear で前の波形を消去してから)</summary>
    Public Sub SendSoftTrigger_Step3(ByVal fWaveClear As Boolean, ByVal fChangeSetting As Boolean)
        RunStep(Function(c)
                       Dim com As Class235x = CType(Parent, Class235x)
                       If fWaveClear Then
                           ' Status 1 counts as success here. Any other clear result stops the
                           ' step and is reported as is.
                           Dim r As Integer = com.SendTo2300_WaveClear(c, ModuleID, 0)
                           If r <> 1 Then Return r
                       End If
                       ' The collection result is mapped to 1 for success and 0 for failure, the
                       ' same scale as the clear status.
                       Return CInt(IIf(com.WaveCollection(Nothing, True), 1, 0))
                   End Function, Sub(s) RaiseEvent SendSoftTrigger_Step3Completed(Me, s))
    End Sub
#End Region

#Region "エリアデータ・波形ファイル"
    Public Function GetAreaDataFolder() As String
        ' Example: ComID 2 and ModuleID 5 give the folder "Area02_05". CreateDirectory does
        ' nothing if the folder already exists.
        Dim p As String = Path.Combine(SystemManager.GetModuleSettingPath(True), "Area" & ComID.ToString("00") & "_" & ModuleID.ToString("00"))
        Directory.CreateDirectory(p)
        Return p
    End Function

    ''' <summary>送るエリアファイル(空はファイル無し)が1つ以上あり、すべて存在するか</summary>
    Public Function CheckAreaFile(ByVal Area As List(Of String)) As Boolean
        If Area Is Nothing Then Return False
        ' Empty entries are slots with no file. Only the named files must exist, and at least one
        ' must be named.
        Dim Files As List(Of String) = Area.FindAll(Function(f) Not String.IsNullOrEmpty(f))
        Return Files.Count > 0 AndAlso Files.TrueForAll(Function(f) File.Exists(f))
    End Function

    Public Sub SendAreaData(ByVal Area As List(Of String), ByVal CH As List(Of Integer))
        RunStep(Function(c) FuncSendSetting(c),
                Sub(s)
                    ' Status 1 gives the success message, and any other status gives the driver's
                    ' text for that status.
                    Dim msg As String = CStr(IIf(s = 1, Res_Class2321.Res_SendAreaOK, CommDriver.GetCommStatusMessage(s)))
                    RaiseEvent EventSendingData(Me, New ClassEventSendingDataArgs(msg, s, True))
                End Sub)
    End Sub

    Private Function GetWaveFolder() As String
        Return Path.Combine(SystemManager.GetRecordManager.RecordDataPath(True), "Wave")
    End Function

    ''' <summary>波形データを wv ファイルとして保存する。保存した件数(失敗は 0)を返す</summary>
    Public Function MakeWVFile(ByVal Data As MemoryStream, ByVal BaseFolder As String) As Integer
        If Data Is Nothing Then Return 0
        Try
            ' An empty BaseFolder means the default "Wave" folder under the record data path.
            Dim folder As String = CStr(IIf(BaseFolder = "", GetWaveFolder(), BaseFolder))
            Directory.CreateDirectory(folder)
            ' The name is W, then the two-digit communication ID and module ID, then a millisecond
            ' timestamp. Names therefore sort in time order, which GetWaveFile depends on.
            Dim fn As String = Path.Combine(folder, "W" & ComID.ToString("00") & "_" & ModuleID.ToString("00") & "_" & Now.ToString("yyyyMMddHHmmssfff") & ".wv")
            File.WriteAllBytes(fn, Data.ToArray())
            Return 1
        Catch ex As Exception
            ' Failures are logged and reported as 0, so the exception does not reach the caller.
            ModuleSystem.ClassLog.OutLog("MakeWVFile: " & ex.Message, 900)
            Return 0
        End Try
    End Function

    Public Function ReadWaveMemoryStream(ByVal Data As MemoryStream, ByVal a As Data.Class2300Alarm, ByVal BaseFolder As String) As Boolean
        ' The result is True when a file was written.
        Return MakeWVFile(Data, BaseFolder) <> 0
    End Function

    ''' <summary>アラーム時刻以降に保存された、このモジュールの波形ファイル</summary>
    Public Function GetWaveFile(ByVal m As ClassMeasMember, ByVal d As Date, ByVal TriggerType As UShort, ByVal Index As Integer) As List(Of String)
        Dim l As New List(Of String)
        Dim folder As String = GetWaveFolder()
        If Not Directory.Exists(folder) Then Return l
        Dim head As String = "W" & ComID.ToString("00") & "_" & ModuleID.ToString("00") & "_"
        ' The prefix limits the search to this module's files.
        For Each f As String In Directory.GetFiles(folder, head & "*.wv")
            ' The 17-digit file stamp is compared with a 14-digit alarm stamp accurate to the
            ' second. A file from the alarm's own second has the same prefix and is longer, so it
            ' compares greater and is included.
            If String.Compare(Path.GetFileNameWithoutExtension(f).Substring(head.Length), d.ToString("yyyyMMddHHmmss")) >= 0 Then l.Add(f)
        Next
        ' Sorting by full path puts the files in time order.
        l.Sort()
        Return l
    End Function

    Public ReadOnly Property FileMapName() As String
        Get
            ' The map object is created on first use only; later reads reuse it until
            ' CloseFileMap.
            If FileMap Is Nothing Then FileMap = New Class2321FileMap()
            Return FileMap.GetFileMapName()
        End Get
    End Property

    Public Sub CloseFileMap()
        If FileMap IsNot Nothing Then
            FileMap.CloseFileMap()
            ' Clearing the field lets a later FileMapName read create a new map.
            FileMap = Nothing
        End If
    End Sub
#End Region

End Class
