' Keeps an LR8400 logger's settings in two shapes and converts between them: a PC-side record
' (LowPower plus one ClassMeasMemberSetting per channel) and the device-side ClassLR8400LowPower
' record exchanged through the parent com module. ToPCLowPower turns a device record into PC
' settings, and To2300LowPower builds a device record from PC settings. Mask2300LowPower runs a
' record through both, so SettingCheck compares only what survives the conversion. Construction
' either loads the saved file or builds defaults. CH_COUNT_LR8400 sizes every per-channel loop and
' is copied into mod_CH_COUNT_LR8400 before each device record is built.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Runtime.InteropServices
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge

Public Class Class_LR8400
    Inherits Class_LoggerBase

    ''' <summary>
    ''' PC-side module settings: replaced by LoadFile and SetSetting, filled by ToPCLowPower, and
    ''' read by ModuleComment, IsRecModeInstOnly and CheckRecord.
    ''' </summary>
    Private LowPower As ClassLowPower_LR8400

    Private m_CH_COUNT_LR8400 As Integer = 1
    ''' <summary>
    ''' Defaults to 1 until the constructor sets it. The setter first writes mod_CH_COUNT_LR8400,
    ''' then passes the count to SetChCountModel keyed by ComID and ModuleID, and only then stores
    ''' it locally.
    ''' </summary>
    Private Property CH_COUNT_LR8400 As Integer
        Get
            Return m_CH_COUNT_LR8400
        End Get
        Set(value As Integer)
            mod_CH_COUNT_LR8400 = value
            SystemManager.SetChCountModel(ComID, ModuleID, value)
            m_CH_COUNT_LR8400 = value
        End Set
    End Property

    Private m_ModelName As String
    Public Property Model As String
        Get
            Return m_ModelName
        End Get
        Set(value As String)
            m_ModelName = value
        End Set
    End Property

    Dim m_Serial As String
    Public Property Serial As String
        Get
            Return m_Serial
        End Get
        Set(value As String)
            m_Serial = value
        End Set
    End Property

    Public Overrides ReadOnly Property UnitType As ClassMeasModule.DefaultUnitType
        Get
            Return ClassMeasModule.DefaultUnitType.ContainsSub
        End Get
    End Property

#Region "New"
    ''' <summary>
    ''' The channel count is read before anything else because CreateMeasMemberSetting sizes its
    ''' array from it. A successful LoadFile jumps to LOADED and skips every default below. A failed
    ''' load falls through and builds a fresh default setup.
    ''' </summary>
    Public Sub New(ByVal Manager As ClassModuleManager,
                    ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)
        CH_COUNT_LR8400 = Manager.GetSystemManager().GetChCountModel(ComModule.ComID, ModuleID)
        If fNewCreate = False Then
            If MyManager.IsExistXmlSettingFile(Me) Then
                If LoadFile() Then GoTo LOADED
                fNewCreate = True
            End If
        End If
        LowPower = New ClassLowPower_LR8400()
        ' A freshly constructed device record is converted into LowPower and the members, so PC
        ' fields start from that record's initial contents before SetDefaultValue overwrites
        ' names, comments and units.
        Dim l As ClassLR8400LowPower = New ClassLR8400LowPower
        MeasMemberSetting = CreateMeasMemberSetting()
        Me.ToPCLowPower(l, LowPower, MeasMemberSetting)
        SetDefaultValue(Manager, ModuleType, ModuleID, ComModule, fNewCreate)
        ' Applied last, after the defaults are in place.
        SetMeasMember(MeasMemberSetting)
LOADED:
    End Sub

    Protected Overrides Sub DisposeFunc()
        MyBase.DisposeFunc()
    End Sub

    Protected Overrides Sub RemoveFunc()
        MyBase.RemoveFunc()
    End Sub
#End Region

#Region "既存プログラムとの互換"
    Public Overrides ReadOnly Property ModuleComment As String
        Get
            Return LowPower.Comment
        End Get
    End Property

    Public Overrides ReadOnly Property MonitorClassID As Integer
        Get
            Return enmMonitorClass.LR8400
        End Get
    End Property
#End Region

#Region "動作設定ファイルの入出力"

    ''' <summary>
    ''' Versions of 900 and above are shifted down by 700 before the check, so 934 becomes 234 and
    ''' enables the filter, while 233 or 933 does not. PreHeatEnabled (237) and
    ''' IsEnabledVersion2304EdgeSelect (245) use the same mapping.
    ''' </summary>
    Private ReadOnly Property AlarmFilterEnabled() As Boolean
        Get
            Dim v As Integer = Me.Version
            If v >= 900 Then v -= 700
            Return v >= 234
        End Get
    End Property

    ReadOnly Property PreHeatEnabled() As Boolean
        Get
            Dim v As Integer = Me.Version
            If v >= 900 Then v -= 700
            Return v >= 237
        End Get
    End Property

    ''' <summary>
    ''' Maps a heat_time index to seconds: 0→1, 1→2, 2→5, 3→10, 4→30, 5→60. Any other index yields
    ''' 0.
    ''' </summary>
    Public Function PreHeatTime(ByVal item As Integer) As Integer
        Dim pre_time() As Integer = {1, 2, 5, 10, 30, 60}

        If item >= 0 AndAlso item < pre_time.Length Then
            Return pre_time(item)
        Else
            Return 0
        End If
    End Function

    Public ReadOnly Property IsEnabledVersion2304EdgeSelect() As Boolean
        Get
            Dim v As Integer = Me.Version
            If v >= 900 Then v -= 700
            Return v >= 245
        End Get
    End Property

    ''' <summary>
    ''' The version-dependent filter flag is reapplied before the settings are bundled, so the saved
    ''' members always match the current Version.
    ''' </summary>
    Public Overrides Function SaveFile() As Boolean
        SetMeasMemberSettingDependentUponVersion(MeasMemberSetting)
        Dim s As New StructSaveLR8400
        ' ヘッダー情報
        s.Identity = Identity
        ' 低速設定
        s.LowPower = LowPower
        ' 記録設定
        s.Record = Record
        ' メンバー情報の設定
        s.MemberSetting = MeasMemberSetting

        Return MyManager.SerializeSetting(Me, s)
    End Function

    ''' <summary>
    ''' Returns True only when all four parts deserialize. If MemberSetting is Nothing, reading its
    ''' Length throws, and the Catch routes that to FILE_ERROR.
    ''' </summary>
    Public Overrides Function LoadFile() As Boolean
        ' Kept so that a failed load puts Record back. Identity, LowPower and MeasMemberSetting
        ' keep whatever was assigned before the failure.
        Dim PrevRecord As H2300.ClassRecord = Me.Record
        Dim s As StructSaveLR8400, o As Object = MyManager.DeserializeSetting(Me, GetType(StructSaveLR8400))

        If o IsNot Nothing Then
            Try
                ' Taken from the saved array length, so the channel count, including the value
                ' pushed to the system manager, follows the file.
                CH_COUNT_LR8400 = DirectCast(o, StructSaveLR8400).MemberSetting.Length

                s = DirectCast(o, StructSaveLR8400)
                ' ヘッダー情報の設定
                If s.Identity IsNot Nothing Then Identity = s.Identity
                ' 低速設定
                LowPower = s.LowPower
                ' 記録設定
                Record = s.Record
                ' メンバー情報の設定
                MeasMemberSetting = s.MemberSetting

                If Record Is Nothing OrElse LowPower Is Nothing _
                    OrElse MeasMemberSetting Is Nothing OrElse
                        MeasMemberSetting.GetUpperBound(0) <> CH_COUNT_LR8400 - 1 Then GoTo FILE_ERROR

                SetMeasMemberSettingDependentUponVersion(MeasMemberSetting)
            Catch ex As System.Exception
                GoTo FILE_ERROR
            End Try
            SetMeasMember(MeasMemberSetting)
            Return True
        End If
' Reached when deserialization returns Nothing, an exception occurs, or a required part is
' missing. The message formats the parent ID as "00" and this ID as "-00", so parent 3 and module
' 5 give "03" and "-05".
FILE_ERROR:
        Me.Record = PrevRecord
        MessageBox.Show(String.Format(My.Resources.Res_Class230x.Res_SettingFileError, _
                                      Parent.ID.ToString("00"), ID.ToString("-00")))
        Return False
    End Function

    ''' <summary>
    ''' Hands out Clone results instead of the live objects, element by element for the member
    ''' array, so the caller can edit them without passing through SetSetting.
    ''' </summary>
    Public Sub GetSetting(ByRef r As H2300.ClassRecord, _
                            ByRef l As Module230x.ClassLowPower, _
                            ByRef m() As ModuleMeasMember.ClassMeasMemberSetting)
        r = Record.Clone
        l = CType(LowPower.Clone, ClassLowPower_LR8400)
        Dim org(MeasMemberSetting.GetUpperBound(0)) As ModuleMeasMember.ClassMeasMemberSetting
        For i As Integer = 0 To org.GetUpperBound(0)
            org(i) = MeasMemberSetting(i).Clone
        Next
        m = org
    End Sub

    ''' <summary>
    ''' Copies into the existing member array over its own bounds, so m must have at least that many
    ''' elements, and any extra ones are ignored. Default display values are then recomputed from
    ''' the new range settings before the members are applied.
    ''' </summary>
    Public Sub SetSetting(ByVal r As H2300.ClassRecord, _
                          ByVal l As Module230x.ClassLowPower, _
                          ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, _
                          ByVal ModuleID As Integer)
        SetModuleID(ModuleID)
        Record = r.Clone
        LowPower = CType(l.Clone, ClassLowPower_LR8400)
        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            MeasMemberSetting(i) = m(i).Clone
        Next
        SetDefaultDispSetting(LowPower, MeasMemberSetting)
        SetMeasMember(MeasMemberSetting)
    End Sub

    Protected Overrides Function ShowSettingFormFunc() As DialogResult
        Return ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function
#End Region

#Region "I2300Class"

    ''' <summary>
    ''' Returns one device record built from the current PC settings.
    ''' </summary>
    Protected Overrides Function _GetListOfModuleSettings() As List(Of H2300.I2300ClassData)
        Return New List(Of H2300.I2300ClassData)({Me.To2300LowPower(Me.LowPower, Me.MeasMemberSetting)})
    End Function

    ''' <summary>
    ''' The two lists are parallel. One class/instance pair is added to match the single record
    ''' returned above.
    ''' </summary>
    Protected Overrides Sub _GetListOfModuleSettingsCommand(ClassIDList As List(Of Byte), InstIDList As List(Of Byte))
        ClassIDList.Add(CByte(141))
        InstIDList.Add(CByte(1))
    End Sub
#End Region

#Region "I2300ClassでPCデータを2300に転送する場合"

    ''' <summary>
    ''' A return code of 1 means success throughout this class. The LowPower attribute is sent only
    ''' after the base send returns 1; any other code is passed back unchanged.
    ''' </summary>
    Protected Overrides Function FuncSendSetting(CommRes As Object) As Integer
        Dim r As Integer = MyBase.FuncSendSetting(CommRes)
        If r <> 1 Then Return r
        Return SendTo2300_LowPower(CommRes, LowPower, MeasMemberSetting)
    End Function

    ''' <summary>
    ''' Reads the device record, normalizes it through Mask2300LowPower, and compares it bytewise
    ''' with the record built from PC settings. On a mismatch, fResultSame is cleared. With fToPC
    ''' True the PC settings are sent to the device and the send result is returned; otherwise the
    ''' device values replace the PC settings. fResultSame is never set True here.
    ''' </summary>
    Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
        Dim r As Integer = MyBase.SettingCheck(CommRes, fToPC, fResultSame)
        If r <> 1 Then Return r

        mod_CH_COUNT_LR8400 = CH_COUNT_LR8400
        Dim l As ClassLR8400LowPower = New ClassLR8400LowPower
        r = Me.RecvFrom2300_LowPower(CommRes, l)
        If r <> 1 Then Return r

        Dim toPcData As ClassLR8400LowPower, test2300data As ClassLR8400LowPower

        toPcData = To2300LowPower(LowPower, MeasMemberSetting)
        test2300data = Mask2300LowPower(l)
        If Not H2300.CompMemory(test2300data, toPcData) Then
            fResultSame = False
            If fToPC Then
                Return SendTo2300_LowPower(CommRes, LowPower, MeasMemberSetting)
            Else
                ToPCLowPower(test2300data, LowPower, MeasMemberSetting)
                SetMeasMember(MeasMemberSetting)
            End If
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Overwrites the PC settings with the device's record only when the read returns 1. The read's
    ''' code is returned either way.
    ''' </summary>
    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        Dim r As Integer = MyBase.GetSettingFromRealModule(CommRes)
        If r <> 1 Then Return r
        mod_CH_COUNT_LR8400 = CH_COUNT_LR8400
        Dim l As ClassLR8400LowPower = New ClassLR8400LowPower
        r = Me.RecvFrom2300_LowPower(CommRes, l)
        If r = 1 Then
            ToPCLowPower(l, LowPower, MeasMemberSetting)
            SetMeasMember(MeasMemberSetting)
        End If
        Return r
    End Function

    Private Function SendTo2300_LowPower(ByVal CommRes As Object, ByVal pcl As ClassLowPower_LR8400, ByVal Member() As ClassMeasMemberSetting) As Integer
        Dim l As ClassLR8400LowPower = To2300LowPower(pcl, Member)
        ' Attribute instance 1 of this ModuleID is written with the whole converted record.
        Return DirectCast(Parent, H2300.I2300ComModule).SetAttributeAll(CommRes, l, ModuleID, 1)
    End Function

    ''' <summary>
    ''' In simulation no device is read: the record is rebuilt from the current PC settings and 1 is
    ''' returned. Otherwise the record is read, then normalized.
    ''' </summary>
    Private Function RecvFrom2300_LowPower(ByVal CommRes As Object, ByRef l As ClassLR8400LowPower) As Integer
        If Not ModuleSystem.SIMULATION Then
            Dim IcData As H2300.I2300ClassData = l
            Dim r As Integer = DirectCast(Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, IcData, ModuleID, 1)
            If r <> 1 Then Return r
            l = DirectCast(IcData, ClassLR8400LowPower)
            For i As Integer = 0 To Me.Default230xComment.GetUpperBound(0)
                ' A device comment equal to a default placeholder comment is replaced by the
                ' module type's default name.
                If l.Comment = Me.Default230xComment(i) Then
                    l.Comment = SysDefine.GetDefaultModuleName(Me.ModuleType)
                    Exit For
                End If
            Next
            ' Only for channels whose scale is off, a placeholder unit is blanked, matching how
            ' IsScaleOff already treats that unit as empty.
            For i As Integer = 0 To CH_COUNT_LR8400 - 1
                If IsScaleOff(i, l) Then
                    For j As Integer = 0 To Me.Default230xUnit.GetUpperBound(0)
                        If l.Unit(i).Text = Me.Default230xUnit(j) Then
                            l.Unit(i).Text = ""
                            Exit For
                        End If
                    Next
                End If
            Next
        Else
            l = Me.To2300LowPower(Me.LowPower, Me.MeasMemberSetting)
        End If
        Return 1
    End Function
#End Region

#Region "記録モード・記録動作チェック"
    ''' <summary>
    ''' Instantaneous-only modules always report LR8400. Otherwise the mode is indexed, using the
    ''' record's record_mode when RecordMode is -1: 0 gives LR8400, 1 Integrate, 2 Resistance. Any
    ''' other value is outside the array and throws.
    ''' </summary>
    Public Overrides ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            If IsRecModeInstOnly Then
                Return enmMonitorClass.LR8400
            Else
                Dim RecClassIDs() As Integer = New Integer() {enmMonitorClass.LR8400, enmMonitorClass.LR8400Integrate, enmMonitorClass.LR8400Resistance}
                Return RecClassIDs(CInt(IIf(RecordMode = -1, Record.record_mode, RecordMode)))
            End If
        End Get
    End Property

    ''' <summary>
    ''' True for the PW3151_LR8400 module type, or whenever preheat is on.
    ''' </summary>
    Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
        Get
            Return (ModuleType = enmModuleType.PW3151_LR8400 OrElse LowPower.preheat)
        End Get
    End Property

    ''' <summary>
    ''' With preheat on, a common interval must be at least the preheat time. For example, heat_time
    ''' 3 means 10 s, so a 5 s interval fails with msg set, while 10 s passes. Non-common interval
    ''' settings are never restricted.
    ''' </summary>
    Public Overrides Function CheckRecord(ByVal s As ModuleRecord.ClassRecordSetting, ByRef msg As String) As Boolean
        If Not LowPower.preheat Then Return True ' プリヒートなしは制限なし
        If s.Setting.Common = False OrElse H2300.GetIntervalSec(s.Setting.CommonInterval) >= PreHeatTime(LowPower.heat_time) Then
            Return True
        Else
            msg = String.Format(My.Resources.Res_Class230x.Res_CheckRecordError1, FullName, PreHeatTime(LowPower.heat_time).ToString & My.Resources.Res_Class230x.Res_sec, H2300.GetRecIntervalString()(s.Setting.CommonInterval)) & vbCrLf & My.Resources.Res_Class230x.Res_Note1
        End If
        Return False
    End Function


    ''' <summary>
    ''' Builds CH_COUNT_LR8400 members named CH1…CHn, each with its name as comment. All start
    ''' enabled with module scale and alarms on and ScaleMode 0.
    ''' </summary>
    Private Function CreateMeasMemberSetting() As ClassMeasMemberSetting()
        Dim m(CH_COUNT_LR8400 - 1) As ClassMeasMemberSetting
        With Me
            For i As Integer = 0 To m.GetUpperBound(0)
                m(i) = New ClassMeasMemberSetting
                With m(i)
                    .Name = "CH" + (i + 1).ToString
                    .Comment = .Name
                    .Enabled = True
                    .ScaleEnabled = True
                    .ModuleScale = True
                    .ModuleAlarm = True
                    .ModuleAlarmOut = True
                    .ModuleAlarmFilter = False
                    With m(i).Disp
                        .DgtCustomized = False
                        .ScaleMode = 0
                    End With
                End With
            Next
        End With
        SetMeasMemberSettingDependentUponVersion(m)
        Return m
    End Function

    ''' <summary>
    ''' Every member gets the same ModuleAlarmFilter value, taken from the firmware version check.
    ''' </summary>
    Public Sub SetMeasMemberSettingDependentUponVersion(ByVal m() As ClassMeasMemberSetting)
        Dim enable As Boolean = Me.AlarmFilterEnabled

        For i As Integer = 0 To m.GetUpperBound(0)
            m(i).ModuleAlarmFilter = enable
        Next
    End Sub

    Private Sub ToPCLowPower(ByVal Source As ClassLR8400LowPower, ByVal Pc As ClassLowPower_LR8400, ByVal Member() As ClassMeasMemberSetting)
        With Source
            Pc.Comment = .Comment

            ' Bit 7 of moni_mode carries RecUseMoniMode. For example, 0x82 gives moni_mode 2 with
            ' RecUseMoniMode True.
            Pc.moni_mode = .moni_mode And (Not (1 << 7))
            Pc.RecUseMoniMode = ((.moni_mode And (1 << 7)) <> 0)

            For i As Integer = 0 To Member.GetUpperBound(0)
                Member(i).IntAlarm.Enabled = False
                ' alarm_out 3 is the preheat marker. It is module-wide, so every channel sets
                ' preheat to the same value and gets alarm output 0.
                If .alarm_out = 3 Then
                    Member(i).IntAlarm.AlarmOut = 0
                    Pc.preheat = True
                Else
                    Member(i).IntAlarm.AlarmOut = .alarm_out
                    Pc.preheat = False
                End If
                ' 上限値
                If Pc.moni_mode = 2 Then
                    Pc.MaxInteg(i) = .Alarm(i).HiValue
                ElseIf Pc.moni_mode = 4 Then
                    Dim d As Integer = BitConverter.ToInt32(BitConverter.GetBytes(.Alarm(0).HiValue), 0)
                    Pc.IntegResetTime = H2300.ToDate(d)
                Else
                    Member(i).IntAlarm.Enabled = H2300.ToVbBool(.alarm_mode(i))
                    ' The filter width is 16 bits: the low byte is alarm_filter, and the high byte
                    ' is m_filter except on PW3151, where m_filter is a separate setting. For
                    ' example, 0x10 and 0x02 give 0x0210 (528). A zero width leaves the existing
                    ' FilterWidth untouched.
                    Dim f As Integer = .alarm_filter(i)
                    If ModuleType <> enmModuleType.PW3151_LR8400 Then
                        f += (CInt(.m_filter(i)) << 8)
                    End If
                    If f > 0 Then
                        Member(i).IntAlarm.FilterWidth = f
                    End If

                    If Member(i).IntAlarm.Enabled Then
                        Member(i).IntAlarm.LoValue = .Alarm(i).LoValue
                        Member(i).IntAlarm.HiValue = .Alarm(i).HiValue
                    Else
                        ' Disabled alarms get the widest limits, ±FLT_MAX.
                        Member(i).IntAlarm.LoValue = -FLT_MAX
                        Member(i).IntAlarm.HiValue = FLT_MAX
                    End If
                End If

                ' An identity scale clears the member's scale. A differing device scale replaces
                ' the member's and marks the digits customized. A matching scale is left alone.
                If IsScaleOff(i, Source) Then
                    Member(i).ClearScale()
                ElseIf Not IsScaleSame(i, Source, Member(i)) Then
                    Member(i).ClearScale()
                    Member(i).Disp.ScaleMode = 1
                    Member(i).Disp.ScaleA = .Scale(i).A
                    Member(i).Disp.ScaleB = .Scale(i).B
                    Member(i).Disp.DgtExpIndex = ModuleValue.ToExpIndex(.scale_exp(i))
                    Member(i).Disp.UnitWithoutExp = .Unit(i).Text
                    Member(i).Disp.DgtCustomized = True
                End If

                Member(i).Comment = .ChComment(i).Text
                Member(i).Enabled = Not H2300.ToVbBool(.ch_not_use(i))

                ' With preheat on, pt_type(0) holds the heat_time index and the per-channel
                ' pt_type is not touched. Otherwise only 0 and 1 are accepted, and anything else
                ' becomes 0.
                If Pc.preheat Then
                    Pc.heat_time = .pt_type(0)
                ElseIf .pt_type(i) < 0 OrElse .pt_type(i) > 1 Then
                    Pc.pt_type(i) = 0
                Else
                    Pc.pt_type(i) = .pt_type(i)
                End If

                Pc.tc_type(i) = .tc_type(i)
                If ModuleType = enmModuleType.PW3151_LR8400 Then
                    Pc.m_filter(i) = .m_filter(i)
                End If
                Pc.m_range(i) = .m_range(i)
                Pc.threshold(i) = .threshold(i)
            Next
            ' Default units and digits are refreshed from the updated range settings.
            SetDefaultDispSetting(Pc, Member)
        End With
    End Sub

    Private Function To2300LowPower(ByVal Pc As ClassLowPower_LR8400, ByVal Member() As ClassMeasMemberSetting) As ClassLR8400LowPower
        mod_CH_COUNT_LR8400 = CH_COUNT_LR8400
        Dim Conv As New ClassLR8400LowPower
        With Conv
            .Comment = Pc.Comment
            .moni_mode = CByte(Pc.moni_mode)
            If Pc.RecUseMoniMode Then
                .moni_mode = CByte(.moni_mode Or (1 << 7))
            End If
            ' Reset here and rewritten per channel only in the alarm branch, so the last such
            ' channel's value stands, or 3 when preheat is on.
            .alarm_out = 0
            For i As Integer = 0 To CH_COUNT_LR8400 - 1
                .alarm_mode(i) = H2300.To2300Bool(False)
                If Pc.moni_mode = 2 Then
                    .Alarm(i).HiValue = Pc.MaxInteg(i)
                ElseIf Pc.moni_mode = 4 Then
                    ' Only the time of day is kept. The date is fixed to 2000-01-01, and the
                    ' converted Int32's four bytes are copied into the channel's HiValue.
                    Dim d As Integer = H2300.To2300Time(New Date(2000, 1, 1, Pc.IntegResetTime.Hour, Pc.IntegResetTime.Minute, Pc.IntegResetTime.Second))
                    H2300.CopyMemory(.Alarm(i).HiValue, d, 4)
                Else
                    .alarm_mode(i) = H2300.To2300Bool(Member(i).IntAlarm.Enabled)
                    .Alarm(i).LoValue = Member(i).IntAlarm.LoValue
                    .Alarm(i).HiValue = Member(i).IntAlarm.HiValue
                    If Pc.preheat Then
                        .alarm_out = 3
                    Else
                        .alarm_out = CByte(Member(i).IntAlarm.AlarmOut)
                    End If
                End If
                ' The low filter byte is sent only when the firmware supports alarm filtering. The
                ' high byte goes to m_filter below regardless, except on PW3151.
                If Me.AlarmFilterEnabled Then
                    .alarm_filter(i) = CByte(Member(i).IntAlarm.FilterWidth And &HFF)
                Else
                    .alarm_filter(i) = 0
                End If

                ' ScaleMode 0 writes exactly the identity scale that IsScaleOff recognizes, so
                ' reading the record back clears the scale again.
                If Member(i).Disp.ScaleMode = 0 Then
                    .Scale(i).A = 1
                    .Scale(i).B = 0
                    .scale_exp(i) = 0
                    .Unit(i).Text = ""
                Else
                    .Scale(i).A = Member(i).Disp.ScaleA
                    .Scale(i).B = Member(i).Disp.ScaleB
                    .scale_exp(i) = ModuleValue.ToExpRealB(Member(i).Disp.DgtExpIndex)
                    .Unit(i).Text = Member(i).Disp.UnitWithoutExp
                End If
                .ch_not_use(i) = H2300.To2300Bool(Not (Member(i).Enabled))
                .ChComment(i).Text = Member(i).Comment
                If Pc.preheat Then
                    .pt_type(0) = CByte(Pc.heat_time)
                Else
                    .pt_type(i) = CByte(Pc.pt_type(i))
                End If
                .tc_type(i) = CByte(Pc.tc_type(i))
                If ModuleType = enmModuleType.PW3151_LR8400 Then
                    .m_filter(i) = CByte(Pc.m_filter(i))
                Else
                    .m_filter(i) = CByte((Member(i).IntAlarm.FilterWidth >> 8) And &HFF)
                End If
                .m_range(i) = CByte(Pc.m_range(i))
                .threshold(i) = CByte(Pc.threshold(i))
            Next
            ' For PW3151 this runs after the loop and overwrites pt_type(0) with the edge
            ' direction (1 for high-to-low), replacing the value the loop wrote there.
            If ModuleType = enmModuleType.PW3151_LR8400 Then .pt_type(0) = CByte(IIf(Pc.Edge2304Hi2Lo, 1, 0))
        End With
        Return Conv
    End Function

    ''' <summary>
    ''' Converts Org into fresh default PC objects and back, so fields that To2300LowPower rebuilds
    ''' or drops are normalized before comparison. For example, Lo values in modes 2 and 4 become
    ''' their defaults.
    ''' </summary>
    Private Function Mask2300LowPower(ByVal Org As ClassLR8400LowPower) As ClassLR8400LowPower
        mod_CH_COUNT_LR8400 = CH_COUNT_LR8400
        Dim pcl As New ClassLowPower_LR8400
        Dim Member() As ClassMeasMemberSetting = CreateMeasMemberSetting()
        ToPCLowPower(Org, pcl, Member)
        Return To2300LowPower(pcl, Member)
    End Function

    ''' <summary>
    ''' A channel's scale is off when A is 1, B is 0, the exponent is 0 and the unit is empty or the
    ''' default placeholder unit.
    ''' </summary>
    Private Function IsScaleOff(ByVal ChIndex As Integer, ByVal l As ClassLR8400LowPower) As Boolean
        Dim u As String = l.Unit(ChIndex).Text
        Dim d As String() = Default230xUnit()
        For j As Integer = 0 To d.GetUpperBound(0)
            If u = d(j) Then
                u = ""
                Exit For
            End If
        Next
        Return (l.Scale(ChIndex).A = 1.0# And _
                l.Scale(ChIndex).B = 0 And _
                l.scale_exp(ChIndex) = 0 And _
                u = "")
    End Function

    ''' <summary>
    ''' Requires a non-zero ScaleMode, so a member still on ScaleMode 0 always counts as different
    ''' from any device scale that is not off.
    ''' </summary>
    Private Function IsScaleSame(ByVal ChIndex As Integer, ByVal l As ClassLR8400LowPower, ByVal Member As ClassMeasMemberSetting) As Boolean
        With Member
            Return (.Disp.ScaleMode <> 0 And _
                    .Disp.ScaleA = l.Scale(ChIndex).A And _
                    .Disp.ScaleB = l.Scale(ChIndex).B And _
                    .Disp.DgtExpIndex = ModuleValue.ToExpIndex(l.scale_exp(ChIndex)) And _
                    .Disp.UnitWithoutExp = l.Unit(ChIndex).Text)
        End With
    End Function
#End Region

#Region "単位、桁数"

    ''' <summary>
    ''' Per channel, the defaults are always refreshed. The active unit follows the default only
    ''' while ScaleMode is 0, and the digits only when they are also not customized.
    ''' </summary>
    Public Sub SetDefaultDispSetting(ByVal l As ClassLowPower_LR8400, ByVal Member() As ClassMeasMemberSetting)
        Dim UnitWithoutExp As String
        Dim DgtNum As Integer, DgtExpIndex As Integer

        For i As Integer = 0 To Member.GetUpperBound(0)
            UnitWithoutExp = Nothing
            GetDefaultDispSetting(i, l.m_range(i), UnitWithoutExp, DgtNum, DgtExpIndex)

            With Member(i).Disp
                .DefUnitWithoutExp = UnitWithoutExp
                .DefDgtNum = DgtNum
                .DefDgtExpIndex = DgtExpIndex
                If .ScaleMode = 0 Then
                    .UnitWithoutExp = .DefUnitWithoutExp     ' これランタイムの再計算の時に必要でしょうが。
                    If Not .DgtCustomized Then
                        .DgtExpIndex = .DefDgtExpIndex
                        .DgtNum = .DefDgtNum
                    End If
                End If
            End With

        Next
    End Sub

    ''' <summary>
    ''' The default unit is read from the class's own MeasMemberSetting field, not from the array
    ''' handed to SetDefaultDispSetting, so that field must cover ChIndex even when a temporary
    ''' array is being filled. The digit count is always 1 and the exponent index is the one for 0.
    ''' </summary>
    Private Sub GetDefaultDispSetting(ByVal ChIndex As Integer, ByVal Range2305 As Integer, ByRef UnitWithoutExp As String, ByRef DgtNum As Integer, ByRef DgtExpIndex As Integer)
        Dim ModuleType As Integer = Me.ModuleType

        UnitWithoutExp = MeasMemberSetting(ChIndex).Unit
        DgtNum = 1
        DgtExpIndex = ModuleValue.ToExpIndex(0)
    End Sub


#End Region

#Region "Other Private"
    ''' <summary>
    ''' One-element list of unit texts treated as "no unit" when reading device records.
    ''' </summary>
    Private Function Default230xUnit() As String()
        Return {"Default230xUnit"}
    End Function

    ''' <summary>
    ''' One-element list of comments treated as "unnamed" when reading device records.
    ''' </summary>
    Private Function Default230xComment() As String()
        Return {"Default230xComment"}
    End Function
#End Region

#Region "新規データ作成時の初期値"
    ''' <summary>
    ''' Replaces the generic CH names and comments from CreateMeasMemberSetting with the system
    ''' manager's per-channel defaults. It also disables each member's Alarm with ±FLT_MAX limits.
    ''' </summary>
    Private Sub SetDefaultValue(ByVal Manager As ClassModuleManager,
                                 ByVal ModuleType As Integer, ByVal ModuleID As Integer,
                                 ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)

        Model = GetSystemManager().GetModelName()
        Serial = GetSystemManager().GetSerialName()
        LowPower.Comment = GetSystemManager().GetDefaultModuleComment
        ' The internal ID comes from the hash code of the default module comment, widened to Long.
        Dim t As Long = GetSystemManager().GetDefaultModuleComment().GetHashCode()
        SetInternalID(t)

        For i As Integer = 0 To MeasMemberSetting.Length - 1
            MeasMemberSetting(i).Comment = GetSystemManager().GetDefaultChComment(i)
            MeasMemberSetting(i).Name = GetSystemManager().GetDefaultChId(i)
            MeasMemberSetting(i).Disp.UnitWithoutExp = GetSystemManager().GetDefaultUnit(i)
            MeasMemberSetting(i).Disp.DgtNum = 1
            MeasMemberSetting(i).Disp.DgtExpIndex = SmartSite.Lib.ModuleValue.ToExpIndex(0)
            MeasMemberSetting(i).Alarm.Enabled = False
            MeasMemberSetting(i).Alarm.HiValue = FLT_MAX
            MeasMemberSetting(i).Alarm.LoValue = -FLT_MAX
        Next
    End Sub

#End Region

End Class
