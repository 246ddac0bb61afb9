' Keeps the settings of one measuring unit on the PC, saves and loads them as XML, and converts
' them to and from the byte-level low-power record that is exchanged with the device through the
' parent communication module. ToPCLowPower unpacks a device record (ClassPW3360LowPower) into the
' unit-wide ClassLowPower_PW3360 and the per-channel member settings, and To2300LowPower packs
' them back. Mask2300LowPower runs a received record through both so it can be compared fairly
' with the PC side. The module-level mod_CH_COUNT_PW3360 sizes every array in both record classes
' when they are created, so it must hold the channel count before any of them is constructed.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.MainObject.My.Resources

Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Public Class Class_PW3360
    Inherits Class_PowerLoggerBase

#Region "メンバ変数(計測ユニット全体の設定データ)"

    ''' <summary>
    ''' Unit-wide settings. This is Nothing until the constructor or LoadFile assigns it, and
    ''' ModuleComment, IsRecModeInstOnly and CheckRecord all read it.
    ''' </summary>
    Dim LowPower As ClassLowPower_PW3360

#End Region

    ''' <summary>
    ''' Holds 1 only until the constructor reads the real channel count from the system manager.
    ''' </summary>
    Private m_CH_COUNT_PW3360 As Integer = 1

    ''' <summary>
    ''' The setter writes the shared module count first, then the system manager, then the field.
    ''' Record objects created after an assignment therefore get arrays of the new length.
    ''' </summary>
    Private Property CH_COUNT_PW3360() As Integer
        Get
            Return m_CH_COUNT_PW3360
        End Get
        Set(ByVal Value As Integer)
            mod_CH_COUNT_PW3360 = Value
            SystemManager.SetChCountModel(Me.ComID, Me.ModuleID, Value)
            m_CH_COUNT_PW3360 = Value
        End Set
    End Property

    Dim m_ModelName As String
    Public Property Model() As String
        Get
            Return m_ModelName
        End Get
        Set(ByVal Value As String)
            m_ModelName = Value
        End Set
    End Property

    Dim m_Serial As String
    Public Property Serial() As String
        Get
            Return m_Serial
        End Get
        Set(ByVal Value As String)
            m_Serial = Value
        End Set
    End Property

    'コンストラクタ
    Public Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        ' If a settings file exists and loads, the constructor returns early and skips all
        ' defaults. If loading fails, it falls through to the default path as if the unit were
        ' newly created.
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

        ' This must run before LoadFile and before LowPower is created, because the setter fixes
        ' the shared count that sizes their arrays.
        CH_COUNT_PW3360 = Manager.GetSystemManager.GetChCountModel(ComModule.ComID, ModuleID)

        If fNewCreate = False AndAlso MyManager.IsExistXmlSettingFile(Me) Then
            If LoadFile() Then
                Exit Sub
            Else
                fNewCreate = True
            End If
        End If

        'XML設定ファイルが無ければ、以下の初期値設定を行う
        LowPower = New ClassLowPower_PW3360
        'ＸＭＬ保存用クラスを使用する
        Dim PCL As New ClassPW3360LowPower
        'ＸＭＬ保存用クラスに対する設定
        MeasMemberSetting = CreateMeasMemberSetting()
        ' Converts a freshly constructed device record, whose fields hold their initial values,
        ' into LowPower and the channel settings. This gives the PC side the same starting state
        ' as an empty device record.
        ToPCLowPower(PCL, LowPower, MeasMemberSetting)

        ' Overwrites model, serial, comments, names, units and alarm limits with the system
        ' manager's defaults. It runs after the conversion, so these values win.
        SetDefaultValue(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

        'メンバー情報の解釈を行う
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
    Public Overrides ReadOnly Property MonitorClassID() As Integer
        Get
            Return 103
        End Get
    End Property

    ''' <summary>
    ''' Versions of 900 or more are first reduced by 700. For example, 936 becomes 236, which passes
    ''' the 234 threshold, while 233 does not.
    ''' </summary>
    Private ReadOnly Property AlarmFilterEnabled() As Boolean
        Get
            Dim ver As Integer = Version
            If ver >= 900 Then ver -= 700
            Return (ver >= 234)
        End Get
    End Property

    ''' <summary>
    ''' Uses the same version folding as AlarmFilterEnabled with a threshold of 237. For example,
    ''' 937 becomes 237 and is enabled.
    ''' </summary>
    Public ReadOnly Property PreHeatEnabled() As Boolean
        Get
            Dim ver As Integer = Version
            If ver >= 900 Then ver -= 700
            Return (ver >= 237)
        End Get
    End Property

    ''' <summary>
    ''' Maps a heat_time index to seconds, so index 3 gives 10. Negative or too-large indexes give
    ''' 0.
    ''' </summary>
    Public Function PreHeatTime(ByVal item As Integer) As Integer
        Dim times() As Integer = {1, 2, 5, 10, 30, 60}
        If item >= 0 AndAlso item < times.Length Then
            Return times(item)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Uses the same folding with a threshold of 245. For example, 945 becomes 245 and is enabled.
    ''' </summary>
    Public ReadOnly Property IsEnabledVersion2304EdgeSelect() As Boolean
        Get
            Dim ver As Integer = Version
            If ver >= 900 Then ver -= 700
            Return (ver >= 245)
        End Get
    End Property

#Region "設定ファイル入出力"

    ''' <summary>
    ''' Version-dependent flags are reapplied before serializing, so the stored ModuleAlarmFilter
    ''' matches the current Version.
    ''' </summary>
    Public Overrides Function SaveFile() As Boolean
        '設定ファイル(XML)保存
        'バージョンアップによる設定差異を吸収
        SetMeasMemberSettingDependentUponVersion(MeasMemberSetting)

        Dim s As New StructSavePW3360
        s.Identity = Me.Identity
        s.LowPower = Me.LowPower
        s.Record = Me.Record
        s.MemberSetting = Me.MeasMemberSetting
        Return MyManager.SerializeSetting(Me, s)

    End Function
    ''' <summary>
    ''' Record is kept so it can be restored if the file cannot be deserialized or fails the
    ''' consistency check.
    ''' </summary>
    Public Overrides Function LoadFile() As Boolean
        Dim PrevRecord As H2300.ClassRecord = Me.Record
        '設定ファイル(XML)読み込み
        Dim cls As Object
        cls = MyManager.DeserializeSetting(Me, GetType(StructSavePW3360))
        If cls IsNot Nothing Then
            Dim fLoaded As Boolean = False
            Try
                ' The channel count comes from the saved array length, so the shared count matches
                ' the file. If MemberSetting is Nothing, this throws, the exception is caught, and
                ' fLoaded stays False.
                Me.CH_COUNT_PW3360 = CType(cls, StructSavePW3360).MemberSetting.Length

                With CType(cls, StructSavePW3360)
                    If .Identity IsNot Nothing Then
                        Me.Identity = .Identity
                    End If

                    Me.LowPower = (.LowPower)
                    Me.Record = (.Record)
                    Me.MeasMemberSetting = (.MemberSetting)

                    '必要なデータとCHカウントが一致しているかチェック
                    If ((Me.Record Is Nothing) OrElse (Me.LowPower Is Nothing) OrElse (Me.MeasMemberSetting Is Nothing)) OrElse (Me.MeasMemberSetting.GetUpperBound(0) <> Me.CH_COUNT_PW3360 - 1) Then
                        Exit Try
                    End If

                    'バージョンアップによる設定差異を吸収
                    SetMeasMemberSettingDependentUponVersion(Me.MeasMemberSetting)
                End With
                ' This is reached only when every check passed and no exception occurred.
                fLoaded = True
            Catch ex As Exception
            End Try

            If fLoaded Then
                'メンバー情報の解釈を行う
                SetMeasMember(MeasMemberSetting)

                Return True
            End If
        End If

        ' Only Record is put back on failure. LowPower and MeasMemberSetting keep whatever was
        ' assigned before the failure point.
        Me.Record = PrevRecord
        ' The parent ID is shown with two digits and the own ID with a leading dash. For example,
        ' 3 and 5 give "03" and "-05".
        MessageBox.Show(String.Format(Res_Class230x.Res_SettingFileError, Parent.ID.ToString("00"), Me.ID.ToString("-00")))
        Return False

    End Function

    ''' <summary>
    ''' Returns Clone results of the record and low-power settings. Each channel setting is also
    ''' cloned into a newly allocated array of the same length.
    ''' </summary>
    Public Sub GetSetting(ByRef r As H2300.ClassRecord, ByRef l As Module230x.ClassLowPower, ByRef m() As ModuleMeasMember.ClassMeasMemberSetting)
        r = Me.Record.Clone
        l = CType(Me.LowPower.Clone, ClassLowPower_PW3360)
        Dim tmpMeasMemberSetting(Me.MeasMemberSetting.GetUpperBound(0)) As ModuleMeasMember.ClassMeasMemberSetting
        For i As Integer = 0 To tmpMeasMemberSetting.GetUpperBound(0)
            tmpMeasMemberSetting(i) = Me.MeasMemberSetting(i).Clone
        Next
        m = tmpMeasMemberSetting
    End Sub

    ''' <summary>
    ''' The loop is bounded by this module's own array, so m must have at least that many entries.
    ''' Elements are replaced in place, and the array length never changes.
    ''' </summary>
    Public Sub SetSetting(ByVal r As H2300.ClassRecord, ByVal l As Module230x.ClassLowPower, ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, ByVal ModuleID As Integer)
        Me.SetModuleID(ModuleID)

        Me.Record = r.Clone
        Me.LowPower = CType(l.Clone, ClassLowPower_PW3360)

        For i As Integer = 0 To Me.MeasMemberSetting.GetUpperBound(0)
            Me.MeasMemberSetting(i) = m(i).Clone
        Next
        'ゼロ点補正を表示設定に反映
        SetDefaultDispSetting(LowPower, Me.MeasMemberSetting)

        'メンバー情報の解釈を行う
        SetMeasMember(MeasMemberSetting)
    End Sub
#End Region

    Protected Overrides Function ShowSettingFormFunc() As System.Windows.Forms.DialogResult
        Return ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function

#Region "接続先への通信関連"

    ''' <summary>
    ''' Returns a single entry: the unit-wide record built from the current PC settings.
    ''' </summary>
    Protected Overrides Function _GetListOfModuleSettings() As System.Collections.Generic.List(Of H2300.I2300ClassData)
        Dim res As New List(Of H2300.I2300ClassData)

        'ユニット全体の下位側設定
        res.Add(To2300LowPower(LowPower, Me.MeasMemberSetting))

        Return res

    End Function

    ''' <summary>
    ''' Class ID 141 matches ClassPW3360LowPower.ClassID, and instance 1 matches the instance used
    ''' by SetAttributeAll and GetAttributeAll below.
    ''' </summary>
    Protected Overrides Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As System.Collections.Generic.List(Of Byte), ByVal InstIDList As System.Collections.Generic.List(Of Byte))
        ClassIDList.Add(141)
        InstIDList.Add(1)
    End Sub

    ''' <summary>
    ''' A result of 1 means success. Any other code from the base send is returned unchanged, and
    ''' the low-power record is not sent.
    ''' </summary>
    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        Dim Ret As Integer
        Ret = MyBase.FuncSendSetting(CommRes)
        If Ret <> 1 Then Return Ret
        'ユニット全体の下位設定
        Return SendTo2300_LowPower(CommRes, LowPower, Me.MeasMemberSetting)

    End Function

    ''' <summary>
    ''' Reads the device record, normalizes it, and compares it with the PC record. On a mismatch it
    ''' either pushes PC settings to the device (fToPC) or pulls device settings into the PC. When
    ''' the two match, fResultSame is left as the base call set it.
    ''' </summary>
    Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
        Dim Ret As Integer
        Ret = MyBase.SettingCheck(CommRes, fToPC, fResultSame)
        If Ret <> 1 Then Return Ret

        'ユニット全体の下位設定
        mod_CH_COUNT_PW3360 = CH_COUNT_PW3360
        ' Created after the shared count is refreshed, so its arrays have one slot per channel.
        Dim l2300 As New ClassPW3360LowPower
        Ret = RecvFrom2300_LowPower(CommRes, l2300)
        If Ret <> 1 Then Return Ret

        '下位で管理している実体のあるデータのマスク
        Dim pc2300 As ClassPW3360LowPower = To2300LowPower(LowPower, Me.MeasMemberSetting)
        ' Passing the received record through the PC form and back drops or normalizes fields the
        ' PC model does not keep. Without this, values such as out-of-range PT types would cause
        ' false mismatches.
        l2300 = Mask2300LowPower(l2300)

        If H2300.CompMemory(l2300, pc2300) = False Then
            fResultSame = False
            If fToPC Then
                'PCの設定を2300側にセット
                Return SendTo2300_LowPower(CommRes, LowPower, Me.MeasMemberSetting)
            Else
                'XMLに設定
                ToPCLowPower(l2300, LowPower, Me.MeasMemberSetting)
                SetMeasMember(MeasMemberSetting)
            End If
        End If

        Return 1
    End Function

    ''' <summary>
    ''' Loads the device's unit-wide settings into the PC copy. The PC data is touched only when the
    ''' read returns 1.
    ''' </summary>
    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        Dim Ret As Integer = MyBase.GetSettingFromRealModule(CommRes)
        If Ret <> 1 Then Return Ret

        'ユニット全体の下位設定
        mod_CH_COUNT_PW3360 = CH_COUNT_PW3360
        Dim l2300 As New ClassPW3360LowPower
        Ret = RecvFrom2300_LowPower(CommRes, l2300)

        If Ret = 1 Then
            'PC内データにセット
            ToPCLowPower(l2300, LowPower, Me.MeasMemberSetting)
            SetMeasMember(MeasMemberSetting)
        End If
        Return Ret

    End Function

    '-ユニット全体の下位側設定
    Private Function SendTo2300_LowPower(ByVal CommRes As Object, ByVal pcl As ClassLowPower_PW3360, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Integer
        Dim l As ClassPW3360LowPower = To2300LowPower(pcl, Member)
        Return DirectCast(Me.Parent, H2300.I2300ComModule).SetAttributeAll(CommRes, l, ModuleID, 1)
    End Function

    '-ユニット全体の下位側設定
    Private Function RecvFrom2300_LowPower(ByVal CommRes As Object, ByRef l As ClassPW3360LowPower) As Integer

        ' In simulation mode, no device is queried. The current PC settings are returned, so
        ' checks see no difference.
        If ModuleSystem.SIMULATION Then
            l = To2300LowPower(LowPower, Me.MeasMemberSetting)
            Return 1
        End If

        Dim res As Integer = DirectCast(Me.Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, l, ModuleID, 1)
        If res <> 1 Then Return res


        'コメントが初期値と一致していれば初期値を入れる
        For i As Integer = 0 To Default230xComment.GetUpperBound(0)
            ' A comment equal to any entry of Default230xComment is replaced by the default name
            ' for this module type.
            If l.Comment = Default230xComment(i) Then
                l.Comment = SysDefine.GetDefaultModuleName(Me.ModuleType)
                Exit For
            End If
        Next

        'スケール単位を設定しゼロオフセットの十万以上を表示するとごみがはいるけど無視
        '2300の単位が初期値と一致していればからにする

        For i As Integer = 0 To CH_COUNT_PW3360 - 1
            ' Units are blanked only on channels whose scaling is otherwise at the identity
            ' values, so custom units on scaled channels survive.
            If IsScaleOff(i, l) Then
                For j As Integer = 0 To Default230xUnit.GetUpperBound(0)
                    If l.Unit(i).Text = Default230xUnit(j) Then
                        l.Unit(i).Text = ""
                        Exit For
                    End If
                Next
            End If
        Next
        '最後に正常終了を返してあげる
        Return 1

    End Function

    ''' <summary>
    ''' Instant-only mode always gives 103. Otherwise, the record mode, or the argument when it is
    ''' not -1, indexes the array, so mode 2 gives 105. A mode outside 0 to 2 raises an index
    ''' exception.
    ''' </summary>
    Public Overrides ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            'インスタントクラスの場合
            If Me.IsRecModeInstOnly Then Return 103
            '記録クラスの場合
            Return New Integer() _
                {103, _
                 104, _
                 105 _
                }(CInt(IIf(RecordMode = -1, Record.record_mode, RecordMode)))
        End Get
    End Property
    Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
        Get
            ' Module type 3 or an active preheat forces instant-only recording.
            Return (Me.ModuleType = 3) OrElse Me.LowPower.preheat
        End Get
    End Property

    'モジュール自体の記録設定のチェック
    Public Overrides Function CheckRecord(ByVal S As ModuleRecord.ClassRecordSetting, ByRef msg As String) As Boolean
        If Not Me.LowPower.preheat Then
            Return True
        End If
        If S.Setting.Common AndAlso H2300.GetIntervalSec(S.Setting.CommonInterval) < _
         Me.PreHeatTime(Me.LowPower.heat_time) Then
            msg = String.Format(Res_Class230x.Res_CheckRecordError1, Me.FullName, _
             Me.PreHeatTime(Me.LowPower.heat_time).ToString & Res_Class230x.Res_sec, _
             H2300.GetRecIntervalString()(S.Setting.CommonInterval)) & vbCrLf & _
             Res_Class230x.Res_Note1
            Return False
        End If
        Return True
    End Function

#End Region

#Region "ローカルサブ"
    ''' <summary>
    ''' Builds one default setting per channel, named CH1, CH2 and so on, with scaling shown off.
    ''' The version-dependent filter flag is applied before returning.
    ''' </summary>
    Private Function CreateMeasMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting()

        Dim CHSetting(CH_COUNT_PW3360 - 1) As ModuleMeasMember.ClassMeasMemberSetting
        For i As Integer = 0 To CHSetting.GetUpperBound(0)
            CHSetting(i) = New ModuleMeasMember.ClassMeasMemberSetting()
            With CHSetting(i)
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
                    .ScaleMode = 0
                End With

            End With
        Next
        Me.SetMeasMemberSettingDependentUponVersion(CHSetting)

        Return CHSetting

    End Function

    ''' <summary>
    ''' Sets every channel's ModuleAlarmFilter to the same version-based value.
    ''' </summary>
    Public Sub SetMeasMemberSettingDependentUponVersion(ByVal m() As ModuleMeasMember.ClassMeasMemberSetting)
        Dim B As Boolean = Me.AlarmFilterEnabled
        For i As Integer = 0 To m.GetUpperBound(0)
            m(i).ModuleAlarmFilter = B
        Next
    End Sub

    ''' <summary>
    ''' Unpacks a device record into PC settings. How each channel's Alarm values are read depends
    ''' on moni_mode: as a maximum integration value, as a reset time, or as ordinary alarm limits.
    ''' </summary>
    Private Sub ToPCLowPower(ByVal Source As ClassPW3360LowPower, ByVal Pc As ClassLowPower_PW3360, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)
        With Source
            Pc.Comment = .Comment
            'XMLには0x80を無視して設定する
            Pc.moni_mode = .moni_mode And (Not &H80)
            Pc.RecUseMoniMode = CBool(.moni_mode And &H80)
            For i As Integer = 0 To Member.GetUpperBound(0)
                'アラーム
                Member(i).IntAlarm.Enabled = False

                ' 2300との互換保証のための処理
                If .alarm_out = 3 Then
                    Member(i).IntAlarm.AlarmOut = 0
                    Pc.preheat = True
                Else
                    Member(i).IntAlarm.AlarmOut = .alarm_out
                    Pc.preheat = False
                End If

                If Pc.moni_mode = FormPW3360.mnCheckIntegration.gcHiMaxIntegration Then
                    Pc.MaxInteg(i) = .Alarm(i).HiValue
                ElseIf Pc.moni_mode = FormPW3360.mnCheckIntegration.gcTimeIntegration Then
                    ' The bits of channel 0's HiValue are reinterpreted as an Int32 time value.
                    ' This mirrors the CopyMemory in To2300LowPower.
                    Dim nTime As Integer = System.BitConverter.ToInt32(System.BitConverter.GetBytes(.Alarm(0).HiValue), 0)
                    Pc.IntegResetTime = H2300.ToDate(nTime)
                Else
                    Member(i).IntAlarm.Enabled = H2300.ToVbBool(.alarm_mode(i))
                    Dim nFilter As Integer = .alarm_filter(i)
                    ' For types other than PW3360, the filter width spans two bytes, with
                    ' alarm_filter as the low byte and m_filter as the high byte. For example,
                    ' 0x10 and 0x02 give 0x210 (528).
                    If Me.ModuleType <> H2300.__Dev.DevModule.ModuleID.PW3360 Then
                        nFilter = nFilter + (CInt(.m_filter(i)) << 8)
                    End If
                    ' A width of zero leaves the existing FilterWidth unchanged.
                    If nFilter > 0 Then
                        Member(i).IntAlarm.FilterWidth = nFilter
                    End If
                    If Member(i).IntAlarm.Enabled Then
                        Member(i).IntAlarm.LoValue = .Alarm(i).LoValue
                        Member(i).IntAlarm.HiValue = .Alarm(i).HiValue
                    Else
                        ' A disabled alarm gets the widest possible limits instead of the device
                        ' values.
                        Member(i).IntAlarm.LoValue = -FLT_MAX
                        Member(i).IntAlarm.HiValue = FLT_MAX
                    End If
                End If

                If IsScaleOff(i, Source) Then
                    'モジュールスケール = Off
                    Member(i).ClearScale()
                Else
                    ' The channel display is rebuilt only when the device scaling differs from it.
                    ' Matching settings keep their existing display values.
                    If Not IsScaleSame(i, Source, Member(i)) Then
                        '表示設定
                        With Member(i).Disp
                            Member(i).ClearScale()
                            .ScaleMode = mnScaleMode.ScaleModeCustom
                            .ScaleA = Source.Scale(i).A
                            .ScaleB = Source.Scale(i).B

                            .DgtExpIndex = ModuleValue.ToExpIndex(Source.scale_exp(i))
                            .UnitWithoutExp = Source.Unit(i).Text
                            .DgtCustomized = True
                        End With

                    End If
                End If
                Member(i).Comment = .ChComment(i).Text
                Member(i).Enabled = Not H2300.ToVbBool(.ch_not_use(i))

                ' In preheat mode, pt_type(0) carries the heat time and the per-channel PT types
                ' are left untouched.
                If Pc.preheat = True Then
                    Pc.heat_time = .pt_type(0)
                Else
                    'PT熱電対型
                    If .pt_type(i) < FormPW3360.mnPTTCType.gcPTTypeBig OrElse .pt_type(i) > FormPW3360.mnPTTCType.gcPTTypeMicro Then
                        Pc.pt_type(i) = 0
                    Else
                        Pc.pt_type(i) = .pt_type(i)
                    End If
                End If

                '熱電対形インテ
                Pc.tc_type(i) = .tc_type(i)

                'フィルタ
                If Me.ModuleType = H2300.__Dev.DevModule.ModuleID.PW3360 Then
                    Pc.m_filter(i) = .m_filter(i)
                End If
                '電圧レンジ
                Pc.m_range(i) = .m_range(i)
                'しきい値
                Pc.threshold(i) = .threshold(i)
            Next

            ' Refreshes the default display values and, on unscaled channels, the active ones as
            ' well.
            SetDefaultDispSetting(Pc, Member)

        End With

    End Sub

    ''' <summary>
    ''' Packs PC settings into a new device record. The per-channel Alarm fields carry a maximum
    ''' integration value, a reset time, or alarm limits, depending on moni_mode.
    ''' </summary>
    Private Function To2300LowPower(ByVal Pc As ClassLowPower_PW3360, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As ClassPW3360LowPower
        ' The shared count must be set before New, because the record sizes its arrays from it.
        mod_CH_COUNT_PW3360 = CH_COUNT_PW3360
        Dim l As New ClassPW3360LowPower
        With l
            .Comment = Pc.Comment
            .moni_mode = CByte(Pc.moni_mode)
            If Pc.RecUseMoniMode Then
                .moni_mode = CByte(.moni_mode Or &H80)
            End If
            ' Starts at 0 and is overwritten on every channel pass in alarm mode, so the last
            ' channel's value is the one sent.
            .alarm_out = 0

            For i As Integer = 0 To CH_COUNT_PW3360 - 1
                .alarm_mode(i) = H2300.To2300Bool(False)
                'HiMax積分の場合
                If Pc.moni_mode = FormPW3360.mnCheckIntegration.gcHiMaxIntegration Then
                    .Alarm(i).HiValue = Pc.MaxInteg(i)
                Else
                    If Pc.moni_mode = FormPW3360.mnCheckIntegration.gcTimeIntegration Then
                        ' Integration Reset Time
                        Dim cTime As Integer = H2300.To2300Time(New Date(2000, 1, 1, Pc.IntegResetTime.Hour, Pc.IntegResetTime.Minute, Pc.IntegResetTime.Second))
                        H2300.CopyMemory(.Alarm(i).HiValue, cTime, 4)
                    Else
                        .alarm_mode(i) = H2300.To2300Bool(Member(i).IntAlarm.Enabled)
                        .Alarm(i).LoValue = CType(Member(i).IntAlarm.LoValue, Single)
                        .Alarm(i).HiValue = CType(Member(i).IntAlarm.HiValue, Single)
                        ' 2300との互換保証
                        If Pc.preheat Then
                            .alarm_out = FormPW3360.mnAlarmOut.gcAlarmOutPreHeat
                        Else
                            .alarm_out = CByte(Member(i).IntAlarm.AlarmOut)
                        End If
                    End If
                End If

                If AlarmFilterEnabled Then
                    ' Only the low byte of the filter width fits here. The high byte goes into
                    ' m_filter for types other than PW3360.
                    .alarm_filter(i) = CByte(Member(i).IntAlarm.FilterWidth And &HFF)
                Else
                    .alarm_filter(i) = 0
                End If

                'スケーリング
                'スケールＯＦＦ
                If Member(i).Disp.ScaleMode = 0 Then
                    .Scale(i).A = 1
                    .Scale(i).B = 0
                    .scale_exp(i) = 0
                    .Unit(i).Text = ""
                Else
                    .Scale(i).A = CType(Member(i).Disp.ScaleA, Single)
                    .Scale(i).B = CType(Member(i).Disp.ScaleB, Single)
                    .scale_exp(i) = ModuleValue.ToExpRealB(Member(i).Disp.DgtExpIndex)
                    .Unit(i).Text = Member(i).Disp.UnitWithoutExp
                End If

                '測定1/0
                .ch_not_use(i) = H2300.To2300Bool(Not Member(i).Enabled)

                'チャンネルコメント
                .ChComment(i).Text = Member(i).Comment

                'HI Preheat 
                If Pc.preheat Then
                    ' The heat time occupies pt_type(0), and the other channels' PT types are not
                    ' written.
                    .pt_type(0) = CByte(Pc.heat_time)
                Else
                    .pt_type(i) = CByte(Pc.pt_type(i))
                End If

                'TC Type
                .tc_type(i) = CByte(Pc.tc_type(i))

                If Me.ModuleType = H2300.__Dev.DevModule.ModuleID.PW3360 Then
                    'フィルタ
                    .m_filter(i) = CByte(Pc.m_filter(i))
                    '電圧レンジ
                    .m_range(i) = CByte(Pc.m_range(i))
                Else
                    .m_filter(i) = CByte((Member(i).IntAlarm.FilterWidth And &HFF00) >> 8)
                    '電圧レンジ
                    .m_range(i) = CByte(Pc.m_range(i))
                End If

                'しきい値
                .threshold(i) = CByte(Pc.threshold(i))
            Next

            ' This runs after the loop, so for the PW3360 type, pt_type(0) ends up holding the
            ' edge flag (1 or 0) regardless of what the loop wrote there.
            If Me.ModuleType = H2300.__Dev.DevModule.ModuleID.PW3360 Then .pt_type(0) = CByte(IIf(Pc.Edge2304Hi2Lo, 1, 0))
        End With
        Return l

    End Function

    ''' <summary>
    ''' Builds a scratch PC-side setting from a received record and packs it again. The result
    ''' contains only what the PC model represents, in its normalized form.
    ''' </summary>
    Private Function Mask2300LowPower(ByVal Org As ClassPW3360LowPower) As ClassPW3360LowPower
        mod_CH_COUNT_PW3360 = CH_COUNT_PW3360
        Dim Pc As New ClassLowPower_PW3360
        Dim Member() As ModuleMeasMember.ClassMeasMemberSetting = CreateMeasMemberSetting()

        ToPCLowPower(Org, Pc, Member)
        Return To2300LowPower(Pc, Member)

    End Function

    ''' <summary>
    ''' Treats a unit equal to any Default230xUnit entry as empty. Scaling counts as off only when A
    ''' is 1, B is 0, the exponent is 0 and the unit is empty.
    ''' </summary>
    Private Function IsScaleOff(ByVal ChIndex As Integer, ByVal l As ClassPW3360LowPower) As Boolean
        Dim Unit As String = l.Unit(ChIndex).Text
        For i As Integer = 0 To Me.Default230xUnit.GetUpperBound(0)
            If Unit = Me.Default230xUnit(i) Then
                Unit = ""
                Exit For
            End If
        Next
        Return (l.Scale(ChIndex).A = 1 And _
                l.Scale(ChIndex).B = 0 And _
                l.scale_exp(ChIndex) = 0 And _
                Unit = "")
    End Function

    ''' <summary>
    ''' True only when the channel already uses a scale mode other than 0 and its A, B, exponent
    ''' index and unit all equal the device values.
    ''' </summary>
    Private Function IsScaleSame(ByVal ChIndex As Integer, ByVal l As ClassPW3360LowPower, ByVal Member As ModuleMeasMember.ClassMeasMemberSetting) As Boolean
        With Member
            Return (.Disp.ScaleMode <> 0 And _
                    .Disp.ScaleA = l.Scale(ChIndex).A And _
                    .Disp.ScaleB = l.Scale(ChIndex).B And _
                    .Disp.DgtExpIndex = ModuleValue.ToExpIndex(l.scale_exp(ChIndex)) And _
                    .Disp.UnitWithoutExp = l.Unit(ChIndex).Text)
        End With
    End Function
    ''' <summary>
    ''' Default display values are always refreshed from GetDefaultDispSetting. They are copied into
    ''' the active unit only when ScaleMode is 0, and into the digits only when those have not been
    ''' customized.
    ''' </summary>
    Public Sub SetDefaultDispSetting(ByVal l As ClassLowPower_PW3360, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)
        Dim u As String

        Dim d, dx As Integer
        For i As Integer = 0 To Member.GetUpperBound(0)
            u = Nothing

            GetDefaultDispSetting(i, l.m_range(i), u, d, dx)

            With Member(i).Disp
                .DefUnitWithoutExp = u
                .DefDgtNum = d
                .DefDgtExpIndex = dx
                If .ScaleMode = 0 Then
                    .UnitWithoutExp = .DefUnitWithoutExp
                    If Not .DgtCustomized Then
                        .DgtExpIndex = .DefDgtExpIndex
                        .DgtNum = .DefDgtNum
                    End If
                End If
            End With
        Next
    End Sub
    ''' <summary>
    ''' The default unit comes from the channel's own Unit setting. The default digit count is 1,
    ''' and the exponent index is the one for exponent 0.
    ''' </summary>
    Private Sub GetDefaultDispSetting(ByVal ChIndex As Integer, ByVal Range2305 As Integer, ByRef UnitWithoutExp As String, ByRef DgtNum As Integer, ByRef DgtExpIndex As Integer)
        Dim m As Integer = Me.ModuleType
        UnitWithoutExp = Me.MeasMemberSetting(ChIndex).Unit
        DgtNum = 1
        DgtExpIndex = ModuleValue.ToExpIndex(0)

    End Sub

#End Region

    Private Function Default230xUnit() As String()
        Return New String() _
         {"Default230xUnit"}
    End Function
    Private Function Default230xComment() As String()
        Return New String() _
         {"Default230xComment"}
    End Function

    ''' <summary>
    ''' Fills identity and per-channel display and alarm values from the system manager. The
    ''' internal ID is derived from the hash code of the default module comment.
    ''' </summary>
    Private Sub SetDefaultValue(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        Me.Model = Me.GetSystemManager.GetModelName
        Me.Serial = Me.GetSystemManager.GetSerialName

        Me.LowPower.Comment = Me.GetSystemManager.GetDefaultModuleComment

        Dim codeInt As Long = Me.GetSystemManager.GetDefaultModuleComment().GetHashCode()
        Me.SetInternalID(codeInt)

        For i As Integer = 0 To Me.MeasMemberSetting.Length - 1
            Me.MeasMemberSetting(i).Comment = Me.GetSystemManager.GetDefaultChComment(i)
            Me.MeasMemberSetting(i).Name = Me.GetSystemManager.GetDefaultChId(i)
            Me.MeasMemberSetting(i).Disp.UnitWithoutExp = Me.GetSystemManager.GetDefaultUnit(i)
            Me.MeasMemberSetting(i).Disp.DgtNum = 1
            Me.MeasMemberSetting(i).Disp.DgtExpIndex = ModuleValue.ToExpIndex(0)
            Me.MeasMemberSetting(i).Alarm.Enabled = False
            Me.MeasMemberSetting(i).Alarm.HiValue = FLT_MAX
            Me.MeasMemberSetting(i).Alarm.LoValue = -FLT_MAX
        Next

    End Sub

End Class

''' <summary>
''' Holds the channel count shared by all record classes in this module. New instances size their
''' arrays from its current value.
''' </summary>
Public Module _Module_PW3360
    Private mmod_CH_COUNT_PW3360 As Integer = 0
    Public Property mod_CH_COUNT_PW3360() As Integer
        Get
            Return mmod_CH_COUNT_PW3360
        End Get
        Set(ByVal Value As Integer)
            mmod_CH_COUNT_PW3360 = Value
        End Set
    End Property

    ''' <summary>
    ''' Device-side layout of the unit-wide settings. The fixed string sizes and per-channel arrays
    ''' determine the byte image exchanged with the device.
    ''' </summary>
    <Serializable()> _
     Public Class ClassPW3360LowPower
        Implements H2300.I2300ClassData

        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 141
            End Get
        End Property

        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
        End Sub

        ''' <summary>
        ''' When marshaled, this is a fixed 44-character buffer, so longer comments do not fit.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=44)> _
        Public Comment As String

        Public Structure zPW3360Alarm
            Public LoValue As Single
            Public HiValue As Single
        End Structure
        ''' <summary>
        ''' Each array's length is fixed when the instance is created. For example, a shared count
        ''' of 4 gives indexes 0 to 3.
        ''' </summary>
        Public Alarm(mod_CH_COUNT_PW3360 - 1) As zPW3360Alarm
        Public alarm_mode(mod_CH_COUNT_PW3360 - 1) As Byte
        Public alarm_out As Byte
        Public moni_mode As Byte
        Public Structure zPW3360Scale
            Public A As Single
            Public B As Single
        End Structure
        Public Scale(mod_CH_COUNT_PW3360 - 1) As zPW3360Scale
        Public scale_exp(mod_CH_COUNT_PW3360 - 1) As Byte
        Public ch_not_use(mod_CH_COUNT_PW3360 - 1) As Byte
        Public Structure zPW3360Unit
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=24)> _
            Public Text As String
        End Structure
        Public Unit(mod_CH_COUNT_PW3360 - 1) As zPW3360Unit
        Public Structure zPW3360ChComment
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=44)> _
            Public Text As String
        End Structure
        Public ChComment(mod_CH_COUNT_PW3360 - 1) As zPW3360ChComment
        Public pt_type(mod_CH_COUNT_PW3360 - 1) As Byte
        Public tc_type(mod_CH_COUNT_PW3360 - 1) As Byte
        Public m_filter(mod_CH_COUNT_PW3360 - 1) As Byte
        Public m_range(mod_CH_COUNT_PW3360 - 1) As Byte
        Public alarm_filter(mod_CH_COUNT_PW3360 - 1) As Byte
        Public threshold(mod_CH_COUNT_PW3360 - 1) As Byte
    End Class

    <Serializable()> _
    Public Class ClassLowPower_PW3360
        Inherits Module230x.ClassLowPower

        ''' <summary>
        ''' Sizes all per-channel arrays from the shared count and sets every maximum integration
        ''' value to 99999.
        ''' </summary>
        Public Sub New()
            ReDim pt_type(mod_CH_COUNT_PW3360 - 1)
            ReDim tc_type(mod_CH_COUNT_PW3360 - 1)
            ReDim m_filter(mod_CH_COUNT_PW3360 - 1)
            ReDim m_range(mod_CH_COUNT_PW3360 - 1)
            ReDim threshold(mod_CH_COUNT_PW3360 - 1)
            ReDim MaxInteg(mod_CH_COUNT_PW3360 - 1)

            'Normal setting of Max Integration
            For i As Integer = 0 To MaxInteg.GetUpperBound(0)
                MaxInteg(i) = 99999
            Next

        End Sub
    End Class

    ''' <summary>
    ''' Shape written to and read from the XML settings file. On load, the length of MemberSetting
    ''' determines the channel count.
    ''' </summary>
    <Serializable()> _
    Public Structure StructSavePW3360
        Public Identity As H2300.ClassModuleIdentity
        Public Record As H2300.ClassRecord
        Public LowPower As ClassLowPower_PW3360
        Public MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
    End Structure


End Module
