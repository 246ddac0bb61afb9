' Holds the settings of one measurement module: a per-channel member array, a low-power settings
' block and a record block. It restores them from a saved XML settings file or builds defaults,
' and moves them to and from the device. ToPCLowPower turns a device-format record into the
' settings objects and To2300LowPower does the reverse. SettingCheck, GetSettingFromRealModule and
' FuncSendSetting run these conversions through the parent communication module's GetAttributeAll
' and SetAttributeAll. The channel count sizes every array and is mirrored into a module-level
' shared field, which is refreshed before each device record is created.
Option Strict On
Imports System.Windows.Forms
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge

Public Class Class_LR8410
    Inherits Class_LoggerBase

    ''' <summary>
    ''' Replaced as a whole by LoadFile and SetSetting. ModuleComment, IsRecModeInstOnly and
    ''' CheckRecord read it, so it must be assigned before any of them runs.
    ''' </summary>
    Private LowPower As _Module_LR8410.ClassLowPower_LR8410

    Private m_CH_COUNT_LR8410 As Integer = 0
    ''' <summary>
    ''' The setter keeps three copies in step: the module-level shared count, the system manager's
    ''' per-module count and this field. The getter reads only the field.
    ''' </summary>
    Private Property CH_COUNT_LR8410() As Integer
        Get
            Return m_CH_COUNT_LR8410
        End Get
        Set(ByVal Value As Integer)
            _Module_LR8410.mod_CH_COUNT_LR8410 = Value
            SystemManager.SetChCountModel(Me.ComID, Me.ModuleID, Value)
            m_CH_COUNT_LR8410 = Value
        End Set
    End Property

    Private m_ModelName As String
    Public Property Model() As String
        Get
            Return Me.m_ModelName
        End Get
        Set(ByVal v As String)
            Me.m_ModelName = v
        End Set
    End Property

    Private m_Serial As String
    Public Property Serial() As String
        Get
            Return Me.m_Serial
        End Get
        Set(ByVal v As String)
            Me.m_Serial = v
        End Set
    End Property

    Public Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

        ' Must be set before CreateMeasMemberSetting, which sizes the member array from it. A
        ' successful LoadFile replaces it with the saved array length.
        CH_COUNT_LR8410 = Manager.GetSystemManager().GetChCountModel(ComModule.ComID, ModuleID)

        '保存ファイルより状態回復
        If fNewCreate = False AndAlso MyManager.IsExistXmlSettingFile(Me) Then
            ' A successful load returns at once with the saved state. A failed load has already
            ' shown its error message; it falls through and builds defaults as for a new module.
            If LoadFile() = True Then Return
            fNewCreate = True
        End If

        LowPower = New _Module_LR8410.ClassLowPower_LR8410
        ' The blank device record is converted so LowPower and the members start from the values a
        ' freshly built record yields, with default display settings applied at the end of
        ' ToPCLowPower.
        Dim pc As New _Module_LR8410.ClassLR8410LowPower()
        MeasMemberSetting = Me.CreateMeasMemberSetting()
        '   PC設定に変換
        ToPCLowPower(pc, LowPower, MeasMemberSetting)
        ' SetDefaultValue then overwrites names, comments, units and alarm limits with the system
        ' manager's defaults. Only after that is the final array handed to SetMeasMember.
        SetDefaultValue(Manager, ModuleType, ModuleID, ComModule, fNewCreate)
        SetMeasMember(MeasMemberSetting)
    End Sub

    Protected Overrides Sub DisposeFunc()
        MyBase.DisposeFunc()
    End Sub

    Protected Overrides Sub RemoveFunc()
        MyBase.RemoveFunc()
    End Sub

    Public Overrides ReadOnly Property UnitType() As ClassMeasModule.DefaultUnitType
        Get
            Return DefaultUnitType.ContainsSub
        End Get
    End Property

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

    Private ReadOnly Property AlarmFilterEnabled() As Boolean
        Get
            ' Version values of 900 and above are folded down by 700 before the threshold test.
            ' For example, 934 becomes 234 and enables the alarm filter, while 233 does not.
            Dim iv2300Version = Version
            If iv2300Version >= 900 Then iv2300Version -= 700

            Return (iv2300Version >= 234)
        End Get
    End Property


#Region " 予備測定設定 "
    ''' <summary>
    ''' Same folding as AlarmFilterEnabled, with threshold 237. For example, 937 becomes 237 and is
    ''' enabled.
    ''' </summary>
    Public ReadOnly Property PreHeatEnabled() As Boolean
        Get
            Dim iv2300Version = Version
            If iv2300Version >= 900 Then iv2300Version -= 700

            Return (iv2300Version >= 237)
        End Get
    End Property

    ''' <summary>
    ''' Maps a heat_time index to seconds. For example, index 3 gives 10 and index 5 gives 60; any
    ''' index outside 0 to 5 gives 0.
    ''' </summary>
    Public Function PreHeatTime(ByVal item As Integer) As Integer
        Dim PreHeatTimeArr() As Integer = {1, 2, 5, 10, 30, 60}

        If item >= 0 AndAlso item < PreHeatTimeArr.Length Then Return PreHeatTimeArr(item)
        Return 0
    End Function

#End Region

    ''' <summary>
    ''' Same version folding, with threshold 245.
    ''' </summary>
    Public ReadOnly Property IsEnabledVersion2304EdgeSelect() As Boolean
        Get
            Dim iv2300Version = Version
            If iv2300Version >= 900 Then iv2300Version -= 700
            Return (iv2300Version >= 245)
        End Get
    End Property


#Region " 保存・読込 "
    Public Overrides Function SaveFile() As Boolean
        ' The alarm filter flag is recomputed from the current Version before the snapshot, so the
        ' file always carries the version-dependent value.
        SetMeasMemberSettingDependentUponVersion(Me.MeasMemberSetting)

        Dim s As New _Module_LR8410.StructSaveLR8410
        s.Identity = Identity
        s.LowPower = LowPower
        s.Record = Record
        s.MemberSetting = MeasMemberSetting

        Return MyManager.SerializeSetting(Me, s)
    End Function

    Public Overrides Function LoadFile() As Boolean
        ' A Nothing result skips the Try and goes straight to the error message at the end.
        Dim o As Object = MyManager.DeserializeSetting(Me, GetType(_Module_LR8410.StructSaveLR8410))
        If o IsNot Nothing Then
            Try
                Dim st As _Module_LR8410.StructSaveLR8410 = CType(o, _Module_LR8410.StructSaveLR8410)
                ' Checked before anything is assigned, so a file with a missing part throws and
                ' leaves Identity, LowPower, Record and the members as they were.
                If st.Record Is Nothing OrElse st.LowPower Is Nothing OrElse st.MemberSetting Is Nothing Then Throw New Exception
                ' The saved array length sets the channel count, overriding the value read from
                ' the system manager in the constructor and updating the shared copies through the
                ' setter.
                CH_COUNT_LR8410 = st.MemberSetting.Length
                With st
                    If .Identity IsNot Nothing Then Identity = .Identity
                    LowPower = .LowPower
                    Record = .Record
                    MeasMemberSetting = .MemberSetting
                End With
                If Record Is Nothing OrElse LowPower Is Nothing OrElse MeasMemberSetting Is Nothing Then Throw New Exception

                If ((MeasMemberSetting.GetUpperBound(0) <> CH_COUNT_LR8410 - 1)) Then Throw New Exception

                ' ModuleAlarmFilter is taken from the current Version, not from the file.
                Me.SetMeasMemberSettingDependentUponVersion(Me.MeasMemberSetting)
            Catch ex As Exception
                ' Any exception in the block lands here. The parent ID is formatted as "00" and
                ' this ID as "-00", so parent 3 and module 5 give "03" and "-05".
                MessageBox.Show(String.Format(My.Resources.Res_Class230x.Res_SettingFileError, Me.Parent.ID.ToString("00"), ID.ToString("-00")))
                Return False
            End Try

            SetMeasMember(MeasMemberSetting)
            Return True
        End If
        MessageBox.Show(String.Format(My.Resources.Res_Class230x.Res_SettingFileError, Me.Parent.ID.ToString("00"), ID.ToString("-00")))
        Return False
    End Function
#End Region

#Region " 設定データ作成 "
    Public Sub GetSetting(ByRef r As H2300.ClassRecord, ByRef l As Module230x.ClassLowPower, ByRef m() As ModuleMeasMember.ClassMeasMemberSetting)
        ' Hands the caller the Clone results of Record, LowPower and each member, not the
        ' instance's own objects.
        r = Record.Clone

        l = CType(LowPower.Clone, _Module_LR8410.ClassLowPower_LR8410)
        Dim M2(MeasMemberSetting.GetUpperBound(0)) As ModuleMeasMember.ClassMeasMemberSetting
        For i As Integer = 0 To M2.GetUpperBound(0)
            M2(i) = MeasMemberSetting(i).Clone
        Next
        m = M2
    End Sub

    '   PC設定 -> ユーザ設定
    Public Sub SetSetting(ByVal r As H2300.ClassRecord, ByVal l As Module230x.ClassLowPower, ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, ByVal ModuleID As Integer)

        ' m must have at least as many entries as the current MeasMemberSetting, because the loop
        ' below runs over the instance's array and indexes m with the same index.
        SetModuleID(ModuleID)

        Record = r.Clone

        LowPower = CType(l.Clone, _Module_LR8410.ClassLowPower_LR8410)

        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            MeasMemberSetting(i) = m(i).Clone
        Next

        ' Default units and digits are recomputed from the newly assigned LowPower ranges before
        ' the members are applied.
        SetDefaultDispSetting(LowPower, MeasMemberSetting)

        SetMeasMember(MeasMemberSetting)
    End Sub

#End Region

#Region " 設定ダイアログ "
    Protected Overrides Function ShowSettingFormFunc() As DialogResult
        Return ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function
#End Region

#Region " 設定取得・送信関連 "
#Region " 2303 00-61 Module Device Information "
    Protected Overrides Function _GetListOfModuleSettings() As System.Collections.Generic.List(Of H2300.I2300ClassData)
        Dim l As New List(Of H2300.I2300ClassData)
        ' Returns a single entry: the device-format record that this instance would send now.
        l.Add(Me.To2300LowPower(Me.LowPower, Me.MeasMemberSetting))
        Return l

    End Function

    Protected Overrides Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As System.Collections.Generic.List(Of Byte), _
                                                            ByVal InstIDList As System.Collections.Generic.List(Of Byte))
        ' The two lists are filled in step, so each class ID pairs with the instance ID at the
        ' same position.
        ClassIDList.Add(141)
        InstIDList.Add(1)
    End Sub
#End Region

    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        ' The low-power block is sent only when the base send returns 1; any other result is
        ' passed back unchanged.
        Dim res As Integer = MyBase.FuncSendSetting(CommRes)
        If res = 1 Then
            Return Me.SendTo2300_LowPower(CommRes, Me.LowPower, Me.MeasMemberSetting)
        End If
        Return res
    End Function

    Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
        Dim res As Integer = MyBase.SettingCheck(CommRes, fToPC, fResultSame)
        If res = 1 Then
            ' Refreshes the shared channel count from this instance before a device record is
            ' created for reading.
            _Module_LR8410.mod_CH_COUNT_LR8410 = CH_COUNT_LR8410
            ' This local hides the LowPower field. Me.LowPower below means the instance's
            ' settings, while bare LowPower means the record read from the device.
            Dim LowPower As New _Module_LR8410.ClassLR8410LowPower
            res = RecvFrom2300_LowPower(CommRes, LowPower)

            If res = 1 Then
                ' This is what this instance would send, used as the reference for comparison.
                Dim LowPowerI2300Data As _Module_LR8410.ClassLR8410LowPower = Me.To2300LowPower(Me.LowPower, Me.MeasMemberSetting)

                '   2308固有準拠除外
                LowPower = Me.Mask2300LowPower(LowPower)
                ' Both sides have passed through To2300LowPower: the expected one directly, the
                ' received one via Mask2300LowPower. Fields that the settings objects do not keep
                ' therefore cannot cause a mismatch.
                If H2300.CompMemory(LowPower, LowPowerI2300Data) = False Then
                    fResultSame = False

                    If fToPC = True Then
                        '   UIパネルデータを、モジュールに送信
                        res = Me.SendTo2300_LowPower(CommRes, Me.LowPower, Me.MeasMemberSetting)
                    Else
                        '   モジュールのデータをグリッドに設定
                        Me.ToPCLowPower(LowPower, Me.LowPower, Me.MeasMemberSetting)
                        Me.SetMeasMember(MeasMemberSetting)
                        ' The local update cannot fail, so the result is reset to 1.
                        res = 1
                    End If
                Else
                    res = 1
                End If
            End If
        End If
        Return res
    End Function

    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        ' Reads the device's low-power block only after the base read succeeds, then overwrites
        ' LowPower and the members with it.
        Dim res As Integer = MyBase.GetSettingFromRealModule(CommRes)
        If res = 1 Then

            _Module_LR8410.mod_CH_COUNT_LR8410 = CH_COUNT_LR8410
            Dim LowPower As New _Module_LR8410.ClassLR8410LowPower
            res = Me.RecvFrom2300_LowPower(CommRes, LowPower)
            If res = 1 Then
                Me.ToPCLowPower(LowPower, Me.LowPower, Me.MeasMemberSetting)
                Me.SetMeasMember(MeasMemberSetting)
            End If
        End If
        Return res
    End Function

    Private Function SendTo2300_LowPower(ByVal CommRes As Object, ByVal pcl As _Module_LR8410.ClassLowPower_LR8410, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Integer
        ' Instance 1 matches the instance ID that _GetListOfModuleSettingsCommand registers.
        Dim l2300 As _Module_LR8410.ClassLR8410LowPower = Me.To2300LowPower(pcl, Member) '   内部データを2300データへ変換

        Return DirectCast(Me.Parent, H2300.I2300ComModule).SetAttributeAll(CommRes, l2300, Me.ModuleID, 1)

    End Function

    Private Function RecvFrom2300_LowPower(ByVal CommRes As Object, ByRef l As _Module_LR8410.ClassLR8410LowPower) As Integer
        ' In simulation, the record is what this instance would send. SettingCheck therefore finds
        ' no difference, and GetSettingFromRealModule round-trips the current settings.
        If ModuleSystem.SIMULATION Then
            l = Me.To2300LowPower(Me.LowPower, Me.MeasMemberSetting)
            Return 1
        End If

        ' The record is passed in as the interface type so GetAttributeAll can fill it; it is cast
        ' back only after a result of 1.
        Dim data As H2300.I2300ClassData = l
        Dim res As Integer = DirectCast(Me.Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, data, Me.ModuleID, 1)
        If res <> 1 Then Return res
        l = CType(data, _Module_LR8410.ClassLR8410LowPower)

        '   初期値を手動変換
        For i As Integer = 0 To Default230xComment().GetUpperBound(0)
            ' A module comment equal to any entry of Default230xComment is replaced by the default
            ' module name for this ModuleType. Only the first match matters.
            If l.Comment = Default230xComment()(i) Then
                l.Comment = SysDefine.GetDefaultModuleName(Me.ModuleType)
                Exit For
            End If
        Next

        ' Units matching Default230xUnit are cleared only on channels whose scale is off. This
        ' lets ToPCLowPower treat those channels as unscaled.
        For i As Integer = 0 To Me.CH_COUNT_LR8410 - 1
            If IsScaleOff(i, l) = True Then
                For j As Integer = 0 To Default230xUnit().GetUpperBound(0)
                    If l.Unit(i).Text = Default230xUnit()(j) Then l.Unit(i).Text = ""
                Next
            End If
        Next

        Return 1
    End Function

#End Region

#Region " 記録設定 "
#Region "記録中データクラスID取得"
    Public Overrides ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer '保存ファイルID取得
        Get
            ' When IsRecModeInstOnly holds, 103 is returned regardless of RecordMode.
            If Me.IsRecModeInstOnly Then Return 103

            Dim IDList() As Integer = New Integer() {103, _
                                                    104, _
                                                    105}
            ' RecordMode -1 means use Record.record_mode. Modes 0, 1 and 2 select 103, 104 and 105
            ' by position.
            Return IDList(CInt(IIf(RecordMode = -1, Me.Record.record_mode, RecordMode)))
        End Get
    End Property
#End Region

    Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
        Get
            ' True for ModuleType 3, or whenever pre-heat is on.
            Return ((ModuleType = 3) OrElse Me.LowPower.preheat)
        End Get
    End Property


    Public Overrides Function CheckRecord(ByVal s As ModuleRecord.ClassRecordSetting, ByRef msg As String) As Boolean
        ' With pre-heat on, a common interval is required to be at least the pre-heat time.
        If Me.LowPower.preheat = False Then Return True ' 予備測定を行う場合はチェックを行う
        ' For example, heat_time 4 means 30 s; a common interval of 10 s fails and builds the
        ' message, while 60 s passes. Without a common interval the check always passes.
        If s.Setting.Common = False OrElse H2300.GetIntervalSec(s.Setting.CommonInterval) >= PreHeatTime(Me.LowPower.heat_time) Then Return True
        msg = String.Format(My.Resources.Res_Class230x.Res_CheckRecordError1, FullName, _
                            PreHeatTime(Me.LowPower.heat_time).ToString & My.Resources.Res_Class230x.Res_sec, _
                            H2300.GetRecIntervalString()(CInt(s.Setting.CommonInterval))) & vbCrLf & My.Resources.Res_Class230x.Res_Note1
        Return False
    End Function
#End Region

#Region "メンバー設定、ローパワー"
    Private Function CreateMeasMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting()

        ' One member per channel, named by position: a count of 4 gives CH1 to CH4. A count of 0
        ' gives an empty array.
        Dim ReturnValue(CH_COUNT_LR8410 - 1) As ModuleMeasMember.ClassMeasMemberSetting
        For i As Integer = 0 To ReturnValue.GetUpperBound(0)
            ReturnValue(i) = New ModuleMeasMember.ClassMeasMemberSetting
            With ReturnValue(i)
                .Name = "CH" & (i + 1).ToString
                .Comment = .Name
                .Enabled = True
                .ScaleEnabled = True
                .ModuleScale = True
                .ModuleAlarm = True
                .ModuleAlarmOut = True
                .ModuleAlarmFilter = False
                With ReturnValue(i).Disp
                    .DgtCustomized = False
                    .ScaleMode = 0
                End With
            End With
        Next
        ' Leaves the alarm filter flag matching the current Version instead of the False set
        ' above.
        SetMeasMemberSettingDependentUponVersion(ReturnValue)
        Return ReturnValue
    End Function

    Public Sub SetMeasMemberSettingDependentUponVersion(ByVal m() As ModuleMeasMember.ClassMeasMemberSetting)
        ' Every member receives the same flag; an empty array is left as is.
        Dim isAlarmFilterEnabled As Boolean = Me.AlarmFilterEnabled
        For i As Integer = 0 To m.GetUpperBound(0)
            m(i).ModuleAlarmFilter = isAlarmFilterEnabled
        Next
    End Sub

    '   PC設定に変換
    Private Sub ToPCLowPower(ByVal Source As _Module_LR8410.ClassLR8410LowPower, _
                                 ByVal Pc As _Module_LR8410.ClassLowPower_LR8410, _
                                 ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)

        Dim s As _Module_LR8410.ClassLR8410LowPower = Source
        Dim Max As Integer
        Dim i As Integer

        Pc.Comment = s.Comment
        ' The high bit of moni_mode is split off. For example, &H82 gives moni_mode 2 with
        ' RecUseMoniMode True.
        Pc.moni_mode = s.moni_mode And Not &H80
        Pc.RecUseMoniMode = (s.moni_mode And &H80) <> 0
        Max = Member.GetUpperBound(0)

        For i = 0 To Max
            Member(i).IntAlarm.Enabled = False

            ' alarm_out 3 marks pre-heat: each channel's alarm output becomes 0 and pre-heat is
            ' switched on. The flag is decided by this device-wide value, so every pass of the
            ' loop sets it the same way.
            If s.alarm_out = 3 Then
                Member(i).IntAlarm.AlarmOut = 0
                Pc.preheat = True
            Else
                Member(i).IntAlarm.AlarmOut = s.alarm_out
                Pc.preheat = False
            End If

            ' In moni_mode 2 and 4, the alarm fields carry other values, so IntAlarm stays
            ' disabled and its limits are left untouched.
            If (Pc.moni_mode = 2) Then
                '最大積算値
                Pc.MaxInteg(i) = s.Alarm(i).HiValue

            ElseIf Pc.moni_mode = 4 Then
                '積算リセット時間
                Dim nTime As Integer = BitConverter.ToInt32(BitConverter.GetBytes(s.Alarm(0).HiValue), 0)
                ' The channel-0 HiValue bits are reread as a 32-bit integer, not converted as a
                ' number, before being turned into a time.
                Pc.IntegResetTime = H2300.ToDate(nTime)

            Else
                ' Only in the remaining modes are alarm enable, filter and limits taken from the
                ' record.
                Member(i).IntAlarm.Enabled = H2300.ToVbBool(s.alarm_mode(i))


                Dim FilterValue As Integer = s.alarm_filter(i)

                If Me.ModuleType <> 3 Then
                    ' Apart from ModuleType 3, m_filter supplies the high byte of the filter
                    ' width. For example, alarm_filter &H10 with m_filter 2 gives &H210, which is
                    ' 528.
                    FilterValue += CInt(s.m_filter(i)) << 8

                End If

                ' A combined value of 0 leaves the member's existing FilterWidth unchanged.
                If FilterValue > 0 Then
                    Member(i).IntAlarm.FilterWidth = FilterValue
                End If

                If Member(i).IntAlarm.Enabled Then
                    Member(i).IntAlarm.LoValue = s.Alarm(i).LoValue
                    Member(i).IntAlarm.HiValue = s.Alarm(i).HiValue
                Else
                    ' A disabled alarm gets fully open limits so that no value trips it.
                    Member(i).IntAlarm.LoValue = -FLT_MAX
                    Member(i).IntAlarm.HiValue = FLT_MAX
                End If

            End If

            ' Three cases: scale off clears the member's scale, a different scale is replaced by
            ' the device's, and an identical scale is kept with its display settings.
            If IsScaleOff(i, Source) = True Then
                Member(i).ClearScale()
            Else
                If IsScaleSame(i, Source, Member(i)) = False Then
                    Member(i).ClearScale()

                    Member(i).Disp.ScaleMode = 1
                    Member(i).Disp.ScaleA = s.Scale(i).A
                    Member(i).Disp.ScaleB = s.Scale(i).B
                    Member(i).Disp.DgtExpIndex = ModuleValue.ToExpIndex(s.scale_exp(i))
                    Member(i).Disp.UnitWithoutExp = s.Unit(i).Text
                    Member(i).Disp.DgtCustomized = True
                End If
            End If

            '   chコメント
            Member(i).Comment = s.ChComment(i).Text
            '   測定 ch使用可 ch_not_use
            Member(i).Enabled = Not (H2300.ToVbBool(s.ch_not_use(i)))


            ' With pre-heat, pt_type(0) holds the heat time index and Pc.pt_type is not written.
            ' Otherwise, values outside 0 to 1 are forced to 0.
            If Pc.preheat = True Then
                Pc.heat_time = s.pt_type(0)
            ElseIf s.pt_type(i) < 0 OrElse s.pt_type(i) > 1 Then
                Pc.pt_type(i) = 0
            Else
                Pc.pt_type(i) = s.pt_type(i)
            End If

            Pc.tc_type(i) = s.tc_type(i)
            ' Only ModuleType 3 keeps m_filter as its own setting; for other types it fed the
            ' filter width above.
            If Me.ModuleType = 3 Then
                Pc.m_filter(i) = s.m_filter(i)
            End If
            '   測定レンジ
            Pc.m_range(i) = s.m_range(i)
            '   比較電圧
            Pc.threshold(i) = s.threshold(i)

        Next

        If Me.ModuleType = 3 Then
            ' For ModuleType 3, pt_type(0) equal to 1 sets Edge2304Hi2Lo.
            Pc.Edge2304Hi2Lo = (s.pt_type(0) = 1)
        End If

        ' Runs last so default units and digits follow the ranges just copied.
        Me.SetDefaultDispSetting(Pc, Member)

    End Sub


    Private Function To2300LowPower(ByVal Pc As _Module_LR8410.ClassLowPower_LR8410, _
                                    ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As _Module_LR8410.ClassLR8410LowPower

        ' Refreshes the shared channel count before the record is created, so the record matches
        ' this instance.
        _Module_LR8410.mod_CH_COUNT_LR8410 = CH_COUNT_LR8410
        Dim ret As New _Module_LR8410.ClassLR8410LowPower
        With ret
            Dim iLoop As Integer
            .Comment = Pc.Comment
            .moni_mode = CByte(Pc.moni_mode)
            ' Reverses the split in ToPCLowPower by putting RecUseMoniMode back into the high bit.
            If Pc.RecUseMoniMode Then .moni_mode = .moni_mode Or CByte(&H80)

            ' Starts at 0 and is rewritten per channel only in the ordinary alarm mode. After the
            ' loop it holds the value written for the last channel, or 3 with pre-heat; in
            ' moni_mode 2 and 4 it stays 0.
            .alarm_out = 0
            For iLoop = 0 To CH_COUNT_LR8410 - 1

                .alarm_mode(iLoop) = H2300.To2300Bool(False)

                ' In moni_mode 2 and 4, alarm_mode stays False and only HiValue is written.
                If (Pc.moni_mode = 2) Then
                    '最大積算値
                    .Alarm(iLoop).HiValue = Pc.MaxInteg(iLoop)

                ElseIf Pc.moni_mode = 4 Then
                    '積算リセット時間
                    Dim nTime As Integer
                    ' Only the time of day counts: it is placed on 1 January 2000 before
                    ' conversion.
                    nTime = H2300.To2300Time(New Date(2000, 1, 1, Pc.IntegResetTime.Hour, Pc.IntegResetTime.Minute, Pc.IntegResetTime.Second))
                    ' The integer's four bytes are copied into HiValue as raw bits, mirroring the
                    ' reinterpretation in ToPCLowPower.
                    H2300.CopyMemory(.Alarm(iLoop).HiValue, nTime, 4)

                Else
                    .alarm_mode(iLoop) = H2300.To2300Bool(Member(iLoop).IntAlarm.Enabled)

                    .Alarm(iLoop).LoValue = Member(iLoop).IntAlarm.LoValue
                    .Alarm(iLoop).HiValue = Member(iLoop).IntAlarm.HiValue

                    If Pc.preheat Then
                        .alarm_out = 3
                    Else
                        .alarm_out = CByte(Member(iLoop).IntAlarm.AlarmOut)
                    End If
                End If


                ' The low byte of FilterWidth is sent only when the version allows the alarm
                ' filter. For example, 528 gives &H10.
                If AlarmFilterEnabled Then
                    .alarm_filter(iLoop) = CByte(Member(iLoop).IntAlarm.FilterWidth And &HFF)
                Else
                    .alarm_filter(iLoop) = 0
                End If

                '   スケール
                If Member(iLoop).Disp.ScaleMode = 0 Then
                    ' ScaleMode 0 is written as an identity scale with no exponent and no unit,
                    ' which is what IsScaleOff recognises on the way back.
                    .Scale(iLoop).A = 1 : .Scale(iLoop).B = 0
                    .scale_exp(iLoop) = 0
                    .Unit(iLoop).Text = ""
                Else
                    .Scale(iLoop).A = Member(iLoop).Disp.ScaleA
                    .Scale(iLoop).B = Member(iLoop).Disp.ScaleB

                    .scale_exp(iLoop) = ModuleValue.ToExpRealB(Member(iLoop).Disp.DgtExpIndex)
                    .Unit(iLoop).Text = Member(iLoop).Disp.UnitWithoutExp
                End If

                .ch_not_use(iLoop) = H2300.To2300Bool(Not Member(iLoop).Enabled)
                .ChComment(iLoop).Text = Member(iLoop).Comment

                ' With pre-heat, pt_type(0) carries heat_time on every pass, and the other pt_type
                ' entries keep their new-record values.
                If Pc.preheat Then
                    .pt_type(0) = CByte(Pc.heat_time)
                Else
                    .pt_type(iLoop) = CByte(Pc.pt_type(iLoop))
                End If
                .tc_type(iLoop) = CByte(Pc.tc_type(iLoop))
                ' Apart from ModuleType 3, m_filter receives the high byte of FilterWidth; for
                ' example, 528 gives 2.
                If Me.ModuleType = 3 Then
                    .m_filter(iLoop) = CByte(Pc.m_filter(iLoop))
                Else
                    '   フィルタ
                    .m_filter(iLoop) = CByte(&HFF And Member(iLoop).IntAlarm.FilterWidth >> 8)
                End If

                '   測定レンジ
                .m_range(iLoop) = CByte(Pc.m_range(iLoop))
                '   比較電圧
                .threshold(iLoop) = CByte(Pc.threshold(iLoop))


            Next

            ' For ModuleType 3, the edge flag overwrites pt_type(0) after the loop, including any
            ' heat time written there.
            If Me.ModuleType = 3 Then
                .pt_type(0) = CByte(IIf(Pc.Edge2304Hi2Lo, 1, 0))
            End If
        End With
        Return ret
    End Function
    ''' <summary>
    ''' Round-trips a device record through a fresh set of settings objects and back. Fields that
    ''' the conversion does not keep, or normalises, then come out the same way as in To2300LowPower
    ''' output.
    ''' </summary>
    Private Function Mask2300LowPower(ByVal Org As _Module_LR8410.ClassLR8410LowPower) As _Module_LR8410.ClassLR8410LowPower
        _Module_LR8410.mod_CH_COUNT_LR8410 = CH_COUNT_LR8410
        Dim i2300LowPower As New _Module_LR8410.ClassLowPower_LR8410
        Dim i2300Member() As ModuleMeasMember.ClassMeasMemberSetting = CreateMeasMemberSetting()

        '   2300形式→LowPower, Member
        ToPCLowPower(Org, i2300LowPower, i2300Member)
        '   LowPower, Member→2300形式
        Return To2300LowPower(i2300LowPower, i2300Member)
    End Function

    ''' <summary>
    ''' A channel counts as unscaled when A is 1, B is 0, the exponent is 0 and the unit is empty or
    ''' equal to an entry of Default230xUnit.
    ''' </summary>
    Private Function IsScaleOff(ByVal ChIndex As Integer, ByVal l As _Module_LR8410.ClassLR8410LowPower) As Boolean
        Dim unit As String = l.Unit(ChIndex).Text
        For i As Integer = 0 To Default230xUnit().GetUpperBound(0)
            If unit = Default230xUnit()(i) Then unit = ""
        Next
        Return (l.Scale(ChIndex).A = 1 And l.Scale(ChIndex).B = 0 And l.scale_exp(ChIndex) = 0 _
                And unit = "")
    End Function

    ''' <summary>
    ''' True only when the member already uses a scale (ScaleMode not 0) and every scale field and
    ''' the unit equal the record's. A member with ScaleMode 0 therefore always differs.
    ''' </summary>
    Private Function IsScaleSame(ByVal ChIndex As Integer, ByVal l As _Module_LR8410.ClassLR8410LowPower, ByVal Member As ModuleMeasMember.ClassMeasMemberSetting) As Boolean
        With Member
            Return (.Disp.ScaleMode <> 0 _
                    And .Disp.ScaleA = l.Scale(ChIndex).A _
                    And .Disp.ScaleB = l.Scale(ChIndex).B _
                    And .Disp.DgtExpIndex = ModuleValue.ToExpIndex(l.scale_exp(ChIndex)) _
                    And .Disp.UnitWithoutExp = l.Unit(ChIndex).Text)
        End With

    End Function

    ''' <summary>
    ''' Defaults are stored for every channel but applied only to members with ScaleMode 0. Digit
    ''' settings are applied only if the user has not customised them.
    ''' </summary>
    Public Sub SetDefaultDispSetting(ByVal l As _Module_LR8410.ClassLowPower_LR8410, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)
        For iLoop As Integer = 0 To Member.GetUpperBound(0)
            Dim sUnit As String = Nothing
            Dim iDgtNum As Integer
            Dim iExpIndex As Integer
            GetDefaultDispSetting(iLoop, l.m_range(iLoop), sUnit, iDgtNum, iExpIndex)
            With Member(iLoop).Disp
                .DefUnitWithoutExp = sUnit
                .DefDgtNum = iDgtNum
                .DefDgtExpIndex = iExpIndex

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
    ''' <summary>
    ''' The range argument does not affect the result. The unit is read from the instance's
    ''' MeasMemberSetting, not from the array passed to SetDefaultDispSetting, so the two must have
    ''' matching lengths.
    ''' </summary>
    Private Sub GetDefaultDispSetting(ByVal ChIndex As Integer, ByVal Range2305 As Integer, _
                                      ByRef UnitWithoutExp As String, _
                                      ByRef DgtNum As Integer, ByRef DgtExpIndex As Integer)
        UnitWithoutExp = MeasMemberSetting(ChIndex).Unit

        DgtNum = 1
        DgtExpIndex = ModuleValue.ToExpIndex(0)
    End Sub
#End Region

    ''' <summary>
    ''' The single-entry list that RecvFrom2300_LowPower and IsScaleOff match units against.
    ''' </summary>
    Private Function Default230xUnit() As String()
        Return New String() {"Default230xUnit"}
    End Function
    ''' <summary>
    ''' The single-entry list that RecvFrom2300_LowPower matches the module comment against.
    ''' </summary>
    Private Function Default230xComment() As String()
        Return New String() {"Default230xComment"}
    End Function

    ''' <summary>
    ''' Model, serial, module comment and per-channel defaults all come from the system manager.
    ''' </summary>
    Private Sub SetDefaultValue(ByVal Manager As ClassModuleManager, _
                                   ByVal ModuleType As Integer, _
                                   ByVal ModuleID As Integer, _
                                   ByVal ComModule As ClassComModule, _
                                   ByVal fNewCreate As Boolean)

        Me.Model = GetSystemManager.GetModelName()
        Me.Serial = GetSystemManager.GetSerialName()

        Me.LowPower.Comment = GetSystemManager.GetDefaultModuleComment()
        ' The internal ID is derived from the hash code of the default module comment string, so
        ' equal comments give equal IDs.
        Dim hcode As Long = GetSystemManager.GetDefaultModuleComment.GetHashCode
        SetInternalID(hcode)

        Dim i As Integer
        ' Each channel also gets one digit, exponent index 0 and a disabled alarm with fully open
        ' limits.
        For i = 0 To MeasMemberSetting.Length - 1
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
