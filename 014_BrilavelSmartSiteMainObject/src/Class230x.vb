' Keeps the settings of a two-channel module of the 2301–2305 family on the PC side and converts
' them to and from the packed Class2300LowPower form the module exchanges. ToPCLowPower and
' To2300LowPower are the two directions of that mapping: module reads pass through ToPCLowPower,
' writes through To2300LowPower, and Mask2300LowPower chains both to normalise raw module data
' before it is compared. The LowPower, Record and two-element MeasMemberSetting state is filled by
' the constructor, LoadFile, SetSetting or a module read, and each successful one of those paths
' ends with SetMeasMember so the base class sees the new channel settings. Firmware version gates
' the alarm filter, preheat and 2304 edge features.
Imports System.Windows.Forms
Imports Brilavel.SmartSite.Lib.ModuleValue
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite
Imports Brilavel.SmartSite.H2300
Imports Brilavel.SmartSite.DLLDeclare
Imports Brilavel.SmartSite.MainObject.My.Resources
Imports Brilavel.SmartSite.ModuleRecord
Imports Brilavel.SmartSite.Module230x
Imports Brilavel.SmartSite.ModuleMeasMember

Public Class Class230x
    Inherits Class2300MeasModule

    ''' <summary>
    ''' PC-side module settings; LoadFile and SetSetting replace the instance, while ToPCLowPower
    ''' fills it in place.
    ''' </summary>
    Private LowPower As Module230x.ClassLowPower


    Public Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, _
                                       ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

        ' An XML setting file takes precedence; when it loads, LoadFile has already set every
        ' field and called SetMeasMember, so the constructor ends there.
        If fNewCreate = False AndAlso MyManager.IsExistXmlSettingFile(Me) Then
            If LoadFile() Then Return
            fNewCreate = True   'XMLの読み込みに失敗したので、従来のバイナリファイルからの読み込みをスキップする。
        End If

        LowPower = New ClassLowPower

        ' Defaults are built in both forms: InitStruct fills the module struct for this
        ' ModuleType, and ToPCLowPower turns it into PC objects, giving a baseline even if the
        ' binary file below is missing or unreadable.
        Dim l2300LowPower As New Class2300LowPower
        InitStruct(l2300LowPower, ModuleType)

        MeasMemberSetting = CreateMeasMemberSetting()
        ToPCLowPower(l2300LowPower, LowPower, MeasMemberSetting)

        ' Only modules that were not newly created, and whose XML file was absent or failed, fall
        ' back to the binary setting file read through the DLL plus the VB6 PC setting file for
        ' channels 0 and 1.
        If fNewCreate = False Then
            Dim SettingFile As String = SystemManager.GetModuleSettingPath(False)
            Dim l2300Rec As New Class2300Record
            If ReadStructFromDLL(SettingFile, _
                                                             Parent.ComID, ModuleID, l2300Rec, _
                                                             l2300LowPower) Then

                ' A second ToPCLowPower pass applies the file's module struct over the defaults;
                ' member fields the conversion leaves alone keep their default values, e.g. alarm
                ' bounds in monitor modes 2 and 4.
                ToPCLowPower(l2300LowPower, LowPower, MeasMemberSetting)
                ToPCRecord(l2300Rec, Record)

                Dim ChSetting() As DLLDeclare.CHSettingType = ReadVB6PCSettingFile(SettingFile, Parent.ComID, ModuleID)
                If ChSetting IsNot Nothing Then
                    ToClassMeasMemberSetting(MeasMemberSetting(0), ChSetting(0))
                    ToClassMeasMemberSetting(MeasMemberSetting(1), ChSetting(1))
                End If
            End If
        Else
            LowPower.Comment = SysDefine.GetDefaultModuleName(Me.ModuleType)   'LowPower.Commentを未使用の文字列に置き換える
        End If

        ' Reached for a new module, a failed XML load and the binary fallback alike.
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

    ''' <summary>
    ''' Fixed class ID 103, the same value RecClassID gives when IsRecModeInstOnly is true or for
    ''' record mode 0.
    ''' </summary>
    Public Overrides ReadOnly Property MonitorClassID As Integer
        Get
            Return 103
        End Get
    End Property

    '**********************************************************************************************************************
    '* Module側のバージョンを参照し、プログラムの機能を定義する。
    '**********************************************************************************************************************
    Private ReadOnly Property AlarmFilterEnabled() As Boolean
        Get
            ' Versions of 900 and above are shifted down by 700 before the threshold test, so 934
            ' counts as 234 and enables the filter, while 233 does not.
            Dim ver As Integer = Version
            If ver >= 900 Then ver = ver - 700
            Return (ver >= 234)
        End Get
    End Property
    Public ReadOnly Property PreHeatEnabled() As Boolean
        Get
            ' Same version folding with threshold 237: 936 becomes 236, so preheat stays
            ' unavailable.
            Dim ver As Integer = Version
            If ver >= 900 Then ver = ver - 700
            Return (ver >= 237)
        End Get
    End Property
    ''' <summary>
    ''' Maps a preheat index 0–5 to 1, 2, 5, 10, 30 or 60; CheckRecord treats the result as seconds,
    ''' and any other index gives 0, so that comparison passes for any non-negative interval.
    ''' </summary>
    Public Function PreHeatTime(ByVal item As Integer) As Integer
        Dim times() As Integer = {1, 2, 5, 10, 30, 60}
        If item >= 0 AndAlso item < times.Length Then
            Return times(item)
        Else
            Return 0
        End If
    End Function

    Public ReadOnly Property IsEnabledVersion2304EdgeSelect() As Boolean
        Get
            ' Threshold 245 after the same folding, so 945 and 245 both qualify.
            Dim ver As Integer = Version
            If ver >= 900 Then ver = ver - 700
            Return ver >= 245
        End Get
    End Property

    Public Overrides Function SaveFile() As Boolean
        ' The alarm filter flag is reapplied from the current firmware version, so the saved flag
        ' reflects the version at save time.
        SetMeasMemberSettingDependentUponVersion(MeasMemberSetting)

        Dim sv As New StructSave230x()
        sv.Identity = Identity
        sv.LowPower = LowPower
        sv.Record = Record
        sv.MemberSetting = MeasMemberSetting

        ' LoadFile reads the same StructSave230x back through the manager.
        Return MyManager.SerializeSetting(Me, sv)
    End Function

    Public Overrides Function LoadFile() As Boolean
        ' A Nothing result skips the block and falls to LoadError, so the user sees the error
        ' message and False is returned.
        Dim o As Object = MyManager.DeserializeSetting(Me, GetType(StructSave230x))
        If o IsNot Nothing Then
            Try
                Dim sv As StructSave230x = CType(o, StructSave230x)
                ' Identity is taken before the remaining checks, so a file that fails them still
                ' leaves its Identity applied.
                If sv.Identity IsNot Nothing Then Identity = sv.Identity
                ' The file is accepted only when record, low-power and member data are all present
                ' and there are exactly two channel settings (upper bound 1).
                If sv.Record Is Nothing OrElse sv.LowPower Is Nothing _
                    OrElse sv.MemberSetting Is Nothing OrElse sv.MemberSetting.GetUpperBound(0) <> 1 Then GoTo LoadError
                Me.LowPower = sv.LowPower
                Me.Record = sv.Record
                Me.MeasMemberSetting = sv.MemberSetting
                ' The file's alarm filter flags are overridden by the current firmware version.
                SetMeasMemberSettingDependentUponVersion(MeasMemberSetting)
            Catch ex As Exception
                ' A failed cast or any other exception in the block is handled like invalid data.
                GoTo LoadError
            End Try
            SetMeasMember(MeasMemberSetting)
            Return True
        End If

LoadError:
        ' Both IDs are padded to two digits, the second with a literal minus, so parent 3 and
        ' module 5 give 03 and -05.
        MessageBox.Show(String.Format(Res_Class230x.Res_SettingFileError, Parent.ID.ToString("00"), ID.ToString("-00")))
        Return False
    End Function

    ''' <summary>
    ''' Hands out deep copies that can be edited without touching this module until SetSetting; the
    ''' member array is sized to this module's channel count.
    ''' </summary>
    Public Overloads Sub GetSetting(ByRef r As ClassRecord, ByRef l As ClassLowPower, ByRef m() As ClassMeasMemberSetting)
        r = Record.Clone()
        l = LowPower.Clone()
        Dim mem(MeasMemberSetting.GetUpperBound(0)) As ClassMeasMemberSetting
        For i As Integer = 0 To mem.GetUpperBound(0)
            mem(i) = MeasMemberSetting(i).Clone()
        Next
        m = mem

    End Sub

    Public Overloads Sub SetSetting(ByVal r As ClassRecord, ByVal l As ClassLowPower, _
                                                                   ByVal m() As ClassMeasMemberSetting, ByVal ModuleID As Integer)
        SetModuleID(ModuleID)
        Record = r.Clone()
        LowPower = l.Clone()
        ' The loop is bounded by this module's own array, so m must hold at least two elements;
        ' extra entries are ignored.
        For i As Integer = 0 To Me.MeasMemberSetting.GetUpperBound(0)
            MeasMemberSetting(i) = m(i).Clone()
        Next

        ' Default display data is recomputed because m_range in the new LowPower decides the
        ' default unit and digits.
        SetDefaultDispSetting(LowPower, MeasMemberSetting)

        SetMeasMember(MeasMemberSetting)
    End Sub

    Protected Overrides Function ShowSettingFormFunc() As DialogResult
        ' Delegates the dialog to the bridge library, passing whether the map editor is active.
        Return Brilavel.SmartSite.LibBridge.ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function

    Protected Overrides Function _GetListOfModuleSettings() As List(Of I2300ClassData)
        ' The one class-data entry is the module form of the current settings, alongside the
        ' single command entry (class 141, instance 1) from _GetListOfModuleSettingsCommand.
        Return New List(Of I2300ClassData)(New I2300ClassData() {To2300LowPower(LowPower, MeasMemberSetting)})
    End Function

    Protected Overrides Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As List(Of Byte), _
                                                                         ByVal InstIDList As List(Of Byte))
        ClassIDList.Add(141)
        InstIDList.Add(1)
    End Sub

    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        ' A result other than 1 from the base send is returned at once, so the low-power block is
        ' only sent after the base settings succeeded.
        Dim ret As Integer = MyBase.FuncSendSetting(CommRes)
        If ret <> 1 Then Return ret

        Return SendTo2300_LowPower(CommRes, LowPower, MeasMemberSetting)
    End Function


    Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
        Dim ret As Integer = MyBase.SettingCheck(CommRes, fToPC, fResultSame)
        If ret <> 1 Then Return ret

        Dim l2304 As New Class2300LowPower
        ' Reads the module's current block; the PC settings are then converted to module form for
        ' comparison.
        ret = RecvFrom2300_LowPower(CommRes, l2304)
        If ret <> 1 Then Return ret

        Dim l2304setting As Class2300LowPower = To2300LowPower(LowPower, MeasMemberSetting)
        l2304 = Mask2300LowPower(l2304)   'モジュールから読み込んだ生データ(l2304)をクラスデータを経由してマスクする。

        ' Both structures are now outputs of To2300LowPower, so fields the PC form cannot hold
        ' cannot cause a mismatch. On a difference, fToPC True writes the PC settings to the
        ' module and returns that send's code; otherwise the module's settings are taken into this
        ' object. fResultSame is only cleared here, never set.
        If Not CompMemory(l2304, l2304setting) Then
            fResultSame = False
            If fToPC Then
                Return SendTo2300_LowPower(CommRes, LowPower, MeasMemberSetting)
            Else
                ToPCLowPower(l2304, LowPower, MeasMemberSetting)
                SetMeasMember(MeasMemberSetting)
            End If
        End If

        Return 1
    End Function

    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        Dim ret As Integer = MyBase.GetSettingFromRealModule(CommRes)
        If ret <> 1 Then Return ret

        Dim l As New Class2300LowPower
        ret = RecvFrom2300_LowPower(CommRes, l)
        ' The PC state is only changed when the read succeeded; the read's code is returned either
        ' way.
        If ret = 1 Then
            ToPCLowPower(l, LowPower, MeasMemberSetting)
            SetMeasMember(MeasMemberSetting)
        End If

        Return ret
    End Function

    Private Function SendTo2300_LowPower(ByVal CommRes As Object, ByVal pcl As ClassLowPower, ByVal Member() As ClassMeasMemberSetting) As Integer
        Dim l2305 As Class2300LowPower = To2300LowPower(pcl, Member)
        ' Parent must implement I2300ComModule, or DirectCast throws InvalidCastException; the
        ' struct is written for this ModuleID.
        Return DirectCast(Parent, I2300ComModule).SetAttributeAll(CommRes, l2305, ModuleID, 1)
    End Function

    Private Function RecvFrom2300_LowPower(ByVal CommRes As Object, ByRef l As Class2300LowPower) As Integer
        ' In simulation mode no communication happens: the current PC settings, converted to
        ' module form, are returned as if read from the module.
        If SIMULATION Then
            l = To2300LowPower(LowPower, MeasMemberSetting)
            Return 1
        End If

        Dim ret As Integer = 1
        Dim ClassData As I2300ClassData = l
        ' GetAttributeAll fills the interface variable, which is cast back to Class2300LowPower
        ' only after a successful return.
        ret = DirectCast(Parent, I2300ComModule).GetAttributeAll(CommRes, ClassData, ModuleID, 1)
        If ret <> 1 Then Return ret
        l = DirectCast(ClassData, Class2300LowPower)

        For i As Integer = 0 To Default230xComment.GetUpperBound(0)   'アノマリーモジュールのコメントをデフォルト設定に変更
            If l.Comment = Default230xComment(i) Then
                l.Comment = SysDefine.GetDefaultModuleName(ModuleType)
                Exit For
            End If
        Next

        ' For both channels, a unit text found in Default230xUnit is cleared only when the scale
        ' is otherwise identity (A 1, B 0, exponent 0), so a real scale that uses such a unit
        ' keeps it.
        Dim ch As Integer = 0
        Do
            If IsScaleOff(ch, l) Then            'アノマリーモジュールの単位をデフォルト設定に変更
                For j As Integer = 0 To Default230xUnit.GetUpperBound(0)
                    If l.Unit(ch).Text = Default230xUnit(j) Then
                        l.Unit(ch).Text = ""
                        Exit For
                    End If
                Next
            End If
            ch += 1
        Loop Until ch > 1

        Return 1
    End Function

    Public Overrides ReadOnly Property [RecClassID](Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            ' Preheat or a 2304 module force 103 whatever the record mode. Otherwise the given
            ' RecordMode, or Record.record_mode when it is -1, picks 103, 104 or 105 for modes 0,
            ' 1 and 2; any other mode leaves the Select without a Return and the property yields
            ' 0, the Integer default.
            If IsRecModeInstOnly = True Then
                Return 103
            Else
                Select Case IIf(RecordMode = -1, Record.record_mode, RecordMode)
                    Case 0
                        Return 103
                    Case 1
                        Return 104
                    Case 2
                        Return 105
                End Select
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
        Get
            Return (ModuleType = Module2304) OrElse (LowPower.preheat = True)
        End Get
    End Property

    Public Overrides Function CheckRecord(ByVal s As ClassRecordSetting, ByRef msg As String) As Boolean
        ' Without preheat there is no lower limit on the interval.
        If LowPower.preheat = False Then Return True

        ' Only the common interval is checked. Example: heat_time index 4 means 30 s of preheat,
        ' so a 10 s common interval fails with a message naming the module, the preheat time and
        ' the chosen interval.
        If s.Setting.Common AndAlso GetIntervalSec(s.Setting.CommonInterval) < PreHeatTime(LowPower.heat_time) Then
            msg = String.Format(Res_Class230x.Res_CheckRecordError1, FullName, PreHeatTime(LowPower.heat_time).ToString() & Res_Class230x.Res_sec, GetRecIntervalString()(s.Setting.CommonInterval)) _
                     & vbCrLf & Res_Class230x.Res_Note1
            Return False
        End If

        Return True
    End Function

    Private Function CreateMeasMemberSetting() As ClassMeasMemberSetting()
        ' Always two channels, CH1 and CH2; LoadFile checks for this count and SetSetting loops
        ' over it.
        Dim m(1) As ClassMeasMemberSetting
        For i As Integer = 0 To m.GetUpperBound(0)
            m(i) = New ClassMeasMemberSetting
            With m(i)
                .Name = "CH" & (i + 1).ToString()
                .Comment = .Name
                .Enabled = True
                .ScaleEnabled = True
                .ModuleScale = True
                .ModuleAlarm = True
                .ModuleAlarmOut = True
                .ModuleAlarmFilter = False
                With .Disp
                    .DgtCustomized = False
                    ' New channels start unscaled, so SetDefaultDispSetting gives them the module
                    ' type's default unit and digits.
                    .ScaleMode = ClassMeasMemberSetting.StructDisp.ScaleModeEnum.SCALE_OFF
                End With
            End With
        Next
        SetMeasMemberSettingDependentUponVersion(m)
        Return m
    End Function

    Public Sub SetMeasMemberSettingDependentUponVersion(ByVal m() As ClassMeasMemberSetting)
        ' Every channel gets the same flag, read once from the firmware version.
        Dim Filter As Boolean = AlarmFilterEnabled
        For Ch As Integer = 0 To m.GetUpperBound(0)
            m(Ch).ModuleAlarmFilter = Filter
        Next
    End Sub

    Private Sub ToPCLowPower(ByVal Source As Class2300LowPower, ByVal Pc As ClassLowPower, _
                                                             ByVal Member() As ClassMeasMemberSetting)
        With Source
            Pc.Comment = .Comment
            ' Bit 7 of moni_mode carries RecUseMoniMode and the low seven bits the mode, so &H82
            ' gives mode 2 with RecUseMoniMode on; To2300LowPower packs it back the same way.
            Pc.moni_mode = .moni_mode And &H7F
            Pc.RecUseMoniMode = ((.moni_mode And &H80) <> 0)

            ' Read for every module type, but To2300LowPower writes it back only for 2304.
            Pc.Edge2304Hi2Lo = ((.pt_type(0)) <> 0)	'2304 DI Setting

            For Ch As Integer = 0 To Member.GetUpperBound(0)
                Member(Ch).IntAlarm.Enabled = False   '後段でオンにする

                ' Preheat comes from the single alarm_out byte, so both channel passes reach the
                ' same result.
                If .alarm_out = 3 Then '違うアラームは排他的なので予熱機能を判別
                    Member(Ch).IntAlarm.AlarmOut = 0
                    Pc.preheat = True
                Else
                    Member(Ch).IntAlarm.AlarmOut = .alarm_out
                    Pc.preheat = False
                End If

                '(モジュール固有アラーム内容は、Comment→MoniMode→Disp→AlarmMode→Alarmの順で設定される。)
                If Pc.moni_mode = 2 Then	'積算値の上限の場合
                    ' In modes 2 and 4 the alarm fields carry other data, so IntAlarm stays
                    ' disabled with its bounds unchanged.
                    Pc.MaxInteg(Ch) = .Alarm(Ch).HiValue
                ElseIf Pc.moni_mode = 4 Then	'積算値のリセット時刻の場合
                    ' Mode 4 stores the reset time as raw Int32 bits inside the Single HiValue of
                    ' channel 0, so the bytes are reinterpreted rather than converted, and both
                    ' channels read the same value.
                    Dim conv As Integer = BitConverter.ToInt32(BitConverter.GetBytes(.Alarm(0).HiValue), 0)
                    Pc.IntegResetTime = ToDate(conv)
                Else '通常のアラームの場合
                    Member(Ch).IntAlarm.Enabled = ToVbBool(.alarm_mode(Ch))
                    ' The filter width spans two bytes: alarm_filter is the low byte and, except
                    ' on 2304 where m_filter is its own setting, m_filter is the high byte.
                    ' Example: &H10 and &H02 give 528. A width of 0 keeps the channel's previous
                    ' width.
                    Dim fw As Integer = .alarm_filter(Ch)
                    If ModuleType <> Module2304 Then fw = fw + (CInt(.m_filter(Ch)) << 8)
                    If fw > 0 Then Member(Ch).IntAlarm.FilterWidth = fw
                    If Member(Ch).IntAlarm.Enabled Then   'アラームOFF時は中途半端に変更された境界値の放棄
                        Member(Ch).IntAlarm.LoValue = .Alarm(Ch).LoValue
                        Member(Ch).IntAlarm.HiValue = .Alarm(Ch).HiValue
                    Else
                        Member(Ch).IntAlarm.LoValue = -FLT_MAX
                        Member(Ch).IntAlarm.HiValue = FLT_MAX
                    End If
                End If

                ' An identity scale clears PC scaling; a differing module scale becomes a user
                ' scale; a matching one leaves the channel's display settings untouched.
                If IsScaleOff(Ch, Source) Then
                    Member(Ch).ClearScale()
                ElseIf Not IsScaleSame(Ch, Source, Member(Ch)) Then
                    Member(Ch).ClearScale()
                    Member(Ch).Disp.ScaleMode = ClassMeasMemberSetting.StructDisp.ScaleModeEnum.SCALE_USER
                    Member(Ch).Disp.ScaleA = .Scale(Ch).A
                    Member(Ch).Disp.ScaleB = .Scale(Ch).B
                    Member(Ch).Disp.DgtExpIndex = ToExpIndex(.scale_exp(Ch))
                    Member(Ch).Disp.UnitWithoutExp = .Unit(Ch).Text
                    Member(Ch).Disp.DgtCustomized = True
                End If

                Member(Ch).Comment = .ChComment(Ch).Text
                Member(Ch).Enabled = Not ToVbBool(.ch_not_use(Ch))

                ' Under preheat pt_type(0) holds the preheat time index and Pc.pt_type is not
                ' updated; otherwise values outside 0–1 are stored as 0.
                If Pc.preheat = True Then
                    Pc.heat_time = .pt_type(0)
                ElseIf .pt_type(Ch) < 0 OrElse .pt_type(Ch) > 1 Then
                    Pc.pt_type(Ch) = 0
                Else
                    Pc.pt_type(Ch) = .pt_type(Ch)
                End If

                Pc.tc_type(Ch) = .tc_type(Ch)
                ' On other types m_filter was already folded into the filter width above.
                If Me.ModuleType = Module2304 Then Pc.m_filter(Ch) = .m_filter(Ch)
                Pc.m_range(Ch) = .m_range(Ch)
                Pc.threshold(Ch) = .threshold(Ch)
            Next
            ' Defaults depend on m_range, so they are refreshed after it is copied.
            SetDefaultDispSetting(Pc, Member)
        End With
    End Sub

    Private Function To2300LowPower(ByVal Pc As ClassLowPower, _
                                                ByVal Member() As ClassMeasMemberSetting) As Class2300LowPower
        Dim l2305 As New Class2300LowPower
        With l2305
            .Comment = Pc.Comment
            .moni_mode = CByte(Pc.moni_mode)
            If Pc.RecUseMoniMode Then .moni_mode = (.moni_mode Or &H80)
            ' alarm_out is one byte written on each channel pass, so when channels differ channel
            ' 1 decides it; in modes 2 and 4 it stays 0.
            .alarm_out = 0

            Dim Ch As Integer = 0
            Do
                .alarm_mode(Ch) = To2300Bool(False)  'モジュール固有アラームの内容は、Comment→MoniMode→Disp→AlarmMode→Alarmの順で設定される。
                If Pc.moni_mode = 2 Then  '積算アラームの場合
                    .Alarm(Ch).HiValue = Pc.MaxInteg(Ch)
                ElseIf Pc.moni_mode = 4 Then
                    ' Only the time of day is kept: the reset time is put on a fixed date before
                    ' To2300Time, and the Int32 result is copied byte for byte into HiValue, the
                    ' reverse of the BitConverter read in ToPCLowPower.
                    Dim Conv As Integer = To2300Time(New Date(2000, 1, 1, Pc.IntegResetTime.Hour, Pc.IntegResetTime.Minute, Pc.IntegResetTime.Second))
                    CopyMemory(.Alarm(Ch).HiValue, Conv, 4)
                Else  'alarm_low OR NOT alarm_low
                    .alarm_mode(Ch) = To2300Bool(Member(Ch).IntAlarm.Enabled)

                    .Alarm(Ch).LoValue = Member(Ch).IntAlarm.LoValue
                    .Alarm(Ch).HiValue = Member(Ch).IntAlarm.HiValue

                    If Pc.preheat = True Then
                        .alarm_out = 3
                    Else
                        .alarm_out = CByte(Member(Ch).IntAlarm.AlarmOut)
                    End If
                End If

                ' Without firmware support the low filter byte is sent as 0, though the high byte
                ' in m_filter is still sent for non-2304 types.
                If AlarmFilterEnabled Then
                    .alarm_filter(Ch) = CByte(Member(Ch).IntAlarm.FilterWidth And &HFF)
                Else
                    .alarm_filter(Ch) = 0
                End If

                ' An unscaled channel is sent as the identity scale with an empty unit, which
                ' IsScaleOff recognises when read back.
                If Member(Ch).Disp.ScaleMode = ClassMeasMemberSetting.StructDisp.ScaleModeEnum.SCALE_OFF Then
                    .Scale(Ch).A = 1
                    .Scale(Ch).B = 0
                    .scale_exp(Ch) = 0
                    .Unit(Ch).Text = ""
                Else
                    .Scale(Ch).A = Member(Ch).Disp.ScaleA
                    .Scale(Ch).B = Member(Ch).Disp.ScaleB
                    .scale_exp(Ch) = ToExpRealB(Member(Ch).Disp.DgtExpIndex)
                    .Unit(Ch).Text = Member(Ch).Disp.UnitWithoutExp
                End If

                .ch_not_use(Ch) = To2300Bool(Member(Ch).Enabled = False)
                .ChComment(Ch).Text = Member(Ch).Comment

                If Pc.preheat = True Then
                    ' Under preheat both passes write the time index to pt_type(0) and pt_type(1)
                    ' keeps its initial value. CByte throws OverflowException outside 0–255, so
                    ' these PC fields must stay in byte range.
                    .pt_type(0) = CByte(Pc.heat_time)
                Else
                    .pt_type(Ch) = CByte(Pc.pt_type(Ch))
                End If

                .tc_type(Ch) = CByte(Pc.tc_type(Ch))
                If Me.ModuleType = Module2304 Then
                    .m_filter(Ch) = CByte(Pc.m_filter(Ch))
                Else
                    ' Non-2304 types carry the filter width's high byte here; width 528 gives
                    ' &H02, paired with &H10 in alarm_filter.
                    .m_filter(Ch) = CByte(&HFF And (Member(Ch).IntAlarm.FilterWidth >> 8))
                End If

                .m_range(Ch) = CByte(Pc.m_range(Ch))
                .threshold(Ch) = CByte(Pc.threshold(Ch))

                Ch = Ch + 1
            Loop While Ch <= 1

            If ModuleType = Module2304 Then
                ' For 2304 this overwrites whatever the loop put in pt_type(0), including a
                ' preheat time.
                .pt_type(0) = If(Pc.Edge2304Hi2Lo, 1, 0)    '2304 DI, TC Setting
            End If

        End With
        Return l2305
    End Function

    ''' <summary>
    ''' Round-trips raw module data through fresh default PC objects, dropping anything the PC form
    ''' cannot hold and applying the same scale normalisation as a real read, so the result compares
    ''' byte for byte with To2300LowPower of the PC settings. Because the fresh members are
    ''' unscaled, any non-identity module scale is taken over as a user scale.
    ''' </summary>
    Private Function Mask2300LowPower(ByVal Org As Class2300LowPower) As Class2300LowPower
        Dim pcl As New ClassLowPower
        Dim Member() As ClassMeasMemberSetting = CreateMeasMemberSetting()

        ToPCLowPower(Org, pcl, Member)
        Return To2300LowPower(pcl, Member)
    End Function

    '***********************************************************************************************************************
    '※LowPowerの文法：
    '  ・PCでのスケーリングの解除(Unit制限)と本来ないScale()の取得データは、SetSetting()時でなく、
    '   取得時に行う。なお、VB6とは異なり、Scale初期値はスケール処理された時のみ内部生成する。
    '  ・取得時のユニットを補正は、未使用チャンネルも補正される。
    '***********************************************************************************************************************
    Private Function IsScaleOff(ByVal ChIndex As Integer, ByVal l As Class2300LowPower) As Boolean
        ' Default unit texts count as no unit; after clearing, the scan restarts, and since the
        ' empty string is not in the list that pass ends it. The scale is off only for A 1, B 0,
        ' exponent 0 and no unit.
        Dim UnitText As String = l.Unit(ChIndex).Text
Again:
        For i As Integer = 0 To Default230xUnit.GetUpperBound(0)
            If UnitText = Default230xUnit(i) Then
                UnitText = ""
                GoTo Again
            End If
        Next
        Return (l.Scale(ChIndex).A = 1 And l.Scale(ChIndex).B = 0 And l.scale_exp(ChIndex) = 0 And UnitText = "")
    End Function

    Private Function IsScaleSame(ByVal ChIndex As Integer, ByVal l As Class2300LowPower, ByVal Member As ClassMeasMemberSetting) As Boolean
        With Member
            ' A channel that is unscaled on the PC never matches, so ToPCLowPower then copies any
            ' non-identity module scale.
            Return (.Disp.ScaleMode <> ClassMeasMemberSetting.StructDisp.ScaleModeEnum.SCALE_OFF _
                     And .Disp.ScaleA = l.Scale(ChIndex).A And .Disp.ScaleB = l.Scale(ChIndex).B _
                     And .Disp.DgtExpIndex = ToExpIndex(l.scale_exp(ChIndex)) _
                     And .Disp.UnitWithoutExp = l.Unit(ChIndex).Text)
        End With
    End Function

    ''' <summary>
    ''' Default unit and digits are always refreshed from the module type and range; unscaled
    ''' channels take the default unit, and the default digits too unless the user customised them.
    ''' </summary>
    Public Sub SetDefaultDispSetting(ByVal l As ClassLowPower, ByVal Member() As ClassMeasMemberSetting)
        For i As Integer = 0 To Member.GetUpperBound(0)
            Dim UnitWithoutExp As String = Nothing
            Dim DgtNum, DgtExpIndex As Integer
            GetDefaultDispSetting(i, l.m_range(i), UnitWithoutExp, DgtNum, DgtExpIndex)
            With Member(i).Disp
                .DefUnitWithoutExp = UnitWithoutExp
                .DefDgtNum = DgtNum
                .DefDgtExpIndex = DgtExpIndex
                If .ScaleMode = ClassMeasMemberSetting.StructDisp.ScaleModeEnum.SCALE_OFF Then
                    .UnitWithoutExp = .DefUnitWithoutExp
                    If .DgtCustomized = False Then
                        .DgtExpIndex = .DefDgtExpIndex
                        .DgtNum = .DefDgtNum
                    End If
                End If
            End With
        Next
    End Sub


    ''' <summary>
    ''' Per-range tables for 2305, indexed by m_range 0–4: range 0 gives A with 2 digits at exponent
    ''' -3, range 3 gives V with 3 digits at exponent 0.
    ''' </summary>
    Private Shared UnitWithoutExp2305() As String = {"A", "V", "V", "V", "V"}
    Private Shared DgtNum2305() As Integer = {2, 2, 1, 3, 2}
    Private Shared DgtExpIndex2305() As Integer = {ToExpIndex(-3), ToExpIndex(-3), ToExpIndex(-3), ToExpIndex(0), ToExpIndex(0)}
    ''' <summary>
    ''' Unit texts treated as no unit when they come with an identity scale.
    ''' </summary>
    Private Shared Default230xUnit() As String = {"temp.", "r.h.", "pulse", "V"}
    ''' <summary>
    ''' Module comments replaced by the localised default name when read from a module.
    ''' </summary>
    Private Shared Default230xComment() As String = {"2301 HUMIDITY MODULE", "2302 Pt MODULE", "2303 TC MODULE", "2304 PULSE MODULE", "2305 INSTRUMENTATION MODULE"}

    Private Sub GetDefaultDispSetting(ByVal ChIndex As Integer, ByVal Range2305 As Integer, ByRef UnitWithoutExp As String, _
                                                           ByRef DgtNum As Integer, ByRef DgtExpIndex As Integer)
        ' Types not listed leave the ByRef outputs as the caller passed them.
        Select Case ModuleType
            Case Module2301
                If ChIndex = 0 Then
                    UnitWithoutExp = Res_Class230x.Res_UnitMeasTCPT
                Else
                    UnitWithoutExp = "%rh"
                End If
                DgtNum = 1
                DgtExpIndex = ToExpIndex(0)
                Return
            ' 2302 and 2303 share the Res_UnitMeasTCPT unit that 2301 uses on channel 0.
            Case Module2302, Module2303
                UnitWithoutExp = Res_Class230x.Res_UnitMeasTCPT
                DgtNum = 1
                DgtExpIndex = ToExpIndex(0)
                Return
            Case Module2304
                UnitWithoutExp = ""
                DgtNum = 0
                DgtExpIndex = ToExpIndex(0)
                Return
            Case Module2305
                ' The range must be 0–4 to match the three 2305 tables; Trace.Assert reports any
                ' other value.
                If Range2305 < 0 Or Range2305 > DgtNum2305.GetUpperBound(0) Then
                    Trace.Assert(False)
                End If
                UnitWithoutExp = UnitWithoutExp2305(Range2305)
                DgtNum = DgtNum2305(Range2305)
                DgtExpIndex = DgtExpIndex2305(Range2305)
                Return
        End Select
    End Sub
End Class
