' Holds the settings of one multi-channel measuring module and moves them between three forms: the
' PC-side objects (a ClassLowPower_3390 plus one ClassMeasMemberSetting per channel), the
' fixed-layout block exchanged with the device (Class3390LowPower), and the serialized
' StructSave3390 file. ToPCLowPower and To2300LowPower convert in each direction and are used by
' construction, device reads, writes and comparison. The module-level mod_CH_COUNT_3390 sizes
' every per-channel array when a block or ClassLowPower_3390 is constructed, so each path sets it
' from CH_COUNT_3390 before creating one. Any device status other than 1 stops a sequence and is
' passed back to the caller.
Imports Brilavel.SmartSite.Lib

Public Class Class_3390
    Inherits Class_PowerAnalyzerBase

#Region "class初期化"

    ''' <summary>
    ''' PC-side form of the device block, replaced as a whole by LoadFile, SetSetting and the
    ''' constructor rather than edited in place by those paths.
    ''' </summary>
    Private LowPower As _Module_3390.ClassLowPower_3390

    '2300の構造体に依存する配列の要素数に対する数を保持する
    Private m_CH_COUNT_3390 As Integer = 1
    Private m_ModelName As String
    Private m_Serial As String

    ''' <summary>
    ''' The setter keeps three copies equal: the module-level count used to size new arrays, the
    ''' count held by the system manager, and the local field. Assigning it before constructing any
    ''' block is what makes the arrays the right length.
    ''' </summary>
    Private Property CH_COUNT_3390() As Integer
        Get
            Return m_CH_COUNT_3390
        End Get
        Set(ByVal Value As Integer)
            mod_CH_COUNT_3390 = Value
            SystemManager.SetChCountModel(Me.ComID, Me.ModuleID, Value)
            Me.m_CH_COUNT_3390 = Value
        End Set
    End Property

    ''' <summary>
    ''' Filled from the system manager by SetDefaultValue and not used elsewhere in this class.
    ''' </summary>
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

    ''' <summary>
    ''' Loads the saved file when the module is not new and a file exists, and returns early on
    ''' success. Otherwise it builds defaults: a fresh block whose fields are all zero is converted,
    ''' so alarm_out 0 gives preheat off and moni_mode 0 takes the alarm branch, and SetDefaultValue
    ''' then overwrites names, comments and units.
    ''' </summary>
    Public Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, _
        ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)
        ' Must run before anything is constructed, because the property also sets the module-level
        ' count that sizes the arrays of ClassLowPower_3390 and Class3390LowPower.
        Me.CH_COUNT_3390 = Manager.GetSystemManager().GetChCountModel(ComModule.ComID, ModuleID)

        If (fNewCreate = False) AndAlso (Me.MyManager.IsExistXmlSettingFile(Me) = True) Then
            If LoadFile() = True Then
                Return
            End If
            ' A failed load is treated like a new module, so the code below builds default
            ' settings instead of leaving the fields empty.
            fNewCreate = True
        End If
        Me.LowPower = New ClassLowPower_3390
        Dim l As Class3390LowPower = New Class3390LowPower()
        Me.MeasMemberSetting = Me.CreateMeasMemberSetting()
        Me.ToPCLowPower(l, Me.LowPower, Me.MeasMemberSetting)
        Me.SetDefaultValue(Manager, ModuleType, ModuleID, ComModule, fNewCreate)
        Me.SetMeasMember(Me.MeasMemberSetting)

    End Sub

    Protected Overrides Sub DisposeFunc()
        MyBase.DisposeFunc()
    End Sub

    Protected Overrides Sub RemoveFunc()
        MyBase.RemoveFunc()
    End Sub

#End Region

#Region "ユーザーインターフェイスの為に参照される関数群"
    ''' <summary>
    ''' Shown as the module comment, which comes from the device block or the system manager
    ''' default.
    ''' </summary>
    Public Overrides ReadOnly Property ModuleComment() As String
        Get
            Return Me.LowPower.Comment
        End Get
    End Property

    ''' <summary>
    ''' Same ID as RecClassID returns when recording is limited to instantaneous values.
    ''' </summary>
    Public Overrides ReadOnly Property MonitorClassID() As Integer
        Get
            Return 103
        End Get
    End Property

    ''' <summary>
    ''' Firmware versions of 900 or more are shifted down by 700 before the check, so 934 becomes
    ''' 234 and passes, while 933 becomes 233 and fails. The result also decides whether alarm
    ''' filter widths are sent to the device.
    ''' </summary>
    Private ReadOnly Property AlarmFilterEnabled() As Boolean
        Get
            Dim v As Integer = Me.Version
            If (900 <= v) Then
                v -= 700
            End If
            Return (234 <= v)
        End Get
    End Property

    ''' <summary>
    ''' Same version shift as AlarmFilterEnabled with a threshold of 237, so 937 and 237 both
    ''' qualify.
    ''' </summary>
    Public ReadOnly Property PreHeatEnabled() As Boolean
        Get
            Dim v As Integer = Me.Version
            If (900 <= v) Then
                v -= 700
            End If
            Return (237 <= v)
        End Get
    End Property


    ''' <summary>
    ''' Maps a stored preheat index to seconds, for example index 3 gives 10 and index 5 gives 60;
    ''' negative or too large indexes give 0.
    ''' </summary>
    Public Function PreHeatTime(ByVal item As Integer) As Integer
        Dim table() As Integer = New Integer() {1, 2, 5, 10, 30, 60}
        If (((item >= 0) AndAlso (item < table.Length))) Then
            Return table(item)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Same version shift with a threshold of 245, so 945 qualifies and 944 does not.
    ''' </summary>
    Public ReadOnly Property IsEnabledVersion2304EdgeSelect() As Boolean
        Get
            Dim v As Integer = Me.Version
            If (900 <= v) Then
                v -= 700
            End If
            Return (245 <= v)
        End Get
    End Property

    ''' <summary>
    ''' Refreshes the version-dependent alarm filter flag on every channel first, so the file always
    ''' stores the flag for the firmware version current at save time.
    ''' </summary>
    Public Overrides Function SaveFile() As Boolean
        SetMeasMemberSettingDependentUponVersion(Me.MeasMemberSetting)
        Dim mode As New StructSave3390
        mode.Identity = Me.Identity
        mode.LowPower = Me.LowPower
        mode.Record = Me.Record
        mode.MemberSetting = Me.MeasMemberSetting
        Return Me.MyManager.SerializeSetting(Me, mode)
    End Function

    ''' <summary>
    ''' Takes the channel count from the saved member array, so a file written for a different count
    ''' resizes this module instead of being rejected. Any missing part, a mismatched bound or an
    ''' exception restores the previous record and reports the error.
    ''' </summary>
    Public Overrides Function LoadFile() As Boolean
        Dim PrevRecord As H2300.ClassRecord = Me.Record
        Dim r As Object
        r = Me.MyManager.DeserializeSetting(Me, GetType(StructSave3390))
        If r IsNot Nothing Then
            Try
                ' Setting the count here also updates the module-level and system-manager copies
                ' before any conversion runs.
                Me.CH_COUNT_3390 = CType(r, StructSave3390).MemberSetting.Length
                Dim mode As StructSave3390 = CType(r, StructSave3390)
                If mode.Identity IsNot Nothing Then
                    Me.Identity = mode.Identity
                End If
                Me.LowPower = mode.LowPower
                Me.Record = mode.Record
                Me.MeasMemberSetting = mode.MemberSetting
                If (Me.Record Is Nothing) OrElse (Me.LowPower Is Nothing) OrElse _
                    (Me.MeasMemberSetting Is Nothing) OrElse _
                   ((Me.MeasMemberSetting.GetUpperBound(0) <> Me.CH_COUNT_3390 - 1)) Then
                    GoTo Err
                End If
                Me.SetMeasMemberSettingDependentUponVersion(Me.MeasMemberSetting)
            Catch exp As Exception
                GoTo Err
            End Try
            SetMeasMember(Me.MeasMemberSetting)
            Return True
        End If
' Reached by GoTo, and also by falling through when deserialization returns Nothing.
Err:
        Me.Record = PrevRecord
        ' The parent ID is formatted as two digits and this module's ID as a dash followed by two
        ' digits, for example 03 and -07.
        MessageBox.Show(String.Format(My.Resources.Res_Class230x.Res_SettingFileError, Me.Parent.ID.ToString("00"), Me.ID.ToString("-00")))
        Return False
    End Function
    ''' <summary>
    ''' ダイレクトセットアップ用
    ''' </summary>
    Public Overloads Sub GetSetting(ByRef r As H2300.ClassRecord, ByRef l As Module230x.ClassLowPower, _
            ByRef m() As ModuleMeasMember.ClassMeasMemberSetting)
        ' Returns clones so the caller can edit the copies without changing this module's live
        ' settings.
        r = Me.Record.Clone()
        l = CType(Me.LowPower.Clone(), ClassLowPower_3390)
        Dim buf(Me.MeasMemberSetting.GetUpperBound(0)) As ModuleMeasMember.ClassMeasMemberSetting
        For ch As Integer = 0 To buf.GetUpperBound(0) Step 1
            buf(ch) = Me.MeasMemberSetting(ch).Clone()
        Next
        m = buf
    End Sub
    ''' <summary>
    ''' ダイレクトセットアップ用
    ''' </summary>
    Public Overloads Sub SetSetting(ByVal r As H2300.ClassRecord, ByVal l As Module230x.ClassLowPower _
            , ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, ByVal ModuleID As Integer)
        ' Copies the given member settings by index over the existing array, so m must have at
        ' least as many elements as this module has channels; extra elements are ignored.
        Me.SetModuleID(ModuleID)
        Me.Record = r.Clone()
        Me.LowPower = CType(l.Clone(), ClassLowPower_3390)
        For ch As Integer = 0 To Me.MeasMemberSetting.GetUpperBound(0) Step 1
            Me.MeasMemberSetting(ch) = m(ch).Clone()
        Next
        ' Recomputes default unit and digits from the new ranges before the members are applied.
        Me.SetDefaultDispSetting(Me.LowPower, Me.MeasMemberSetting)
        Me.SetMeasMember(Me.MeasMemberSetting)
    End Sub

    Protected Overrides Function ShowSettingFormFunc() As DialogResult
        Return LibBridge.ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function

    '設定変更時に呼ばれる関数群
    Protected Overrides Function _GetListOfModuleSettings() As Generic.List(Of H2300.I2300ClassData)
        ' The single entry is built from the current PC settings in the same form FuncSendSetting
        ' writes.
        Dim resList As Generic.List(Of H2300.I2300ClassData) = New Generic.List(Of H2300.I2300ClassData)
        resList.Add(Me.To2300LowPower(Me.LowPower, Me.MeasMemberSetting))
        Return resList
    End Function

    '設定変更時に呼ばれる関数群
    Protected Overrides Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As Generic.List(Of System.Byte), ByVal InstIDList As Generic.List(Of System.Byte))
        ' &H8D equals the 141 returned by Class3390LowPower.ClassID, and instance 1 matches the
        ' instance used by SetAttributeAll and GetAttributeAll below.
        ClassIDList.Add(&H8D)
        InstIDList.Add(&H1)
    End Sub

    '機器への設定書き込み
    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        ' The base settings are written first, and the block is sent only when that write returned
        ' 1.
        Dim sts As Integer = MyBase.FuncSendSetting(CommRes)
        If sts <> 1 Then
            Return sts
        End If
        Return Me.SendTo2300_LowPower(CommRes, Me.LowPower, Me.MeasMemberSetting)
    End Function

    ''' <summary>
    ''' 機器との設定比較
    ''' </summary>
    ''' <param name="CommRes"></param>
    ''' <param name="fToPC"></param>
    ''' <param name="fResultSame">設定の一致（不一致）の結果</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
        ' Reads the device block, normalizes it through Mask2300LowPower and compares it byte for
        ' byte with the block built from the PC settings. On a difference with fToPC True the PC
        ' settings are written to the device; otherwise the device settings replace the PC ones.
        ' fResultSame is only set to False here, never to True.
        Dim sts As Integer = MyBase.SettingCheck(CommRes, fToPC, fResultSame)
        If sts <> 1 Then
            Return sts
        End If
        ' Sets the shared count so the block created next has arrays for this module's channels.
        mod_CH_COUNT_3390 = Me.CH_COUNT_3390
        Dim rp2300 As New Class3390LowPower
        sts = Me.RecvFrom2300_LowPower(CommRes, rp2300)
        If sts <> 1 Then
            Return sts
        End If
        Dim l2300 As Class3390LowPower = Me.To2300LowPower(Me.LowPower, Me.MeasMemberSetting)
        ' The round trip drops anything in the device block that the PC form cannot hold, so only
        ' fields that both sides represent can cause a mismatch.
        rp2300 = Me.Mask2300LowPower(rp2300)
        If H2300.CompMemory(rp2300, l2300) = False Then
            fResultSame = False
            If fToPC = True Then
                Return Me.SendTo2300_LowPower(CommRes, Me.LowPower, Me.MeasMemberSetting)
            Else
                Me.ToPCLowPower(rp2300, Me.LowPower, Me.MeasMemberSetting)
                Me.SetMeasMember(Me.MeasMemberSetting)
            End If
        End If
        ' Returns 1 whether or not the settings differed; the comparison result is reported only
        ' through fResultSame.
        Return 1
    End Function

    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        Dim sts As Integer = MyBase.GetSettingFromRealModule(CommRes)
        If sts <> 1 Then
            Return sts
        End If
        ' Sets the shared count before constructing the block that receives the device data.
        mod_CH_COUNT_3390 = Me.CH_COUNT_3390
        Dim rp2300 As New Class3390LowPower
        sts = Me.RecvFrom2300_LowPower(CommRes, rp2300)
        If sts = 1 Then
            ' The device values are applied only when the read returned 1; the status is returned
            ' either way.
            Me.ToPCLowPower(rp2300, Me.LowPower, Me.MeasMemberSetting)
            Me.SetMeasMember(Me.MeasMemberSetting)
        End If
        Return sts
    End Function

    ''' <summary>
    ''' Sends the whole block through the parent communication module using instance 1.
    ''' </summary>
    Private Function SendTo2300_LowPower(ByVal CommRes As Object, ByVal pcl As ClassLowPower_3390, _
                ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Integer
        Dim l2300 As Class3390LowPower = Me.To2300LowPower(pcl, Member)
        Return CType(Me.Parent, H2300.I2300ComModule).SetAttributeAll(CommRes, l2300, Me.ModuleID, 1)
    End Function

    ''' <summary>
    ''' In simulation no device is read and the block built from the current PC settings is
    ''' returned, so a later comparison finds no difference.
    ''' </summary>
    Private Function RecvFrom2300_LowPower(ByVal CommRes As Object, ByRef l As Class3390LowPower) As Integer
        If ModuleSystem.SIMULATION Then
            l = Me.To2300LowPower(Me.LowPower, Me.MeasMemberSetting)
            Return 1
        Else
            Dim class_data As H2300.I2300ClassData = l
            Dim sts As Integer = CType(Me.Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, class_data, Me.ModuleID, 1)
            If sts <> 1 Then
                Return sts
            End If
            l = CType(class_data, Class3390LowPower)
            ' A device comment equal to a default comment string is replaced by the default module
            ' name for this module type.
            For jp As Integer = 0 To Me.Default230xComment.GetUpperBound(0) Step 1
                If l.Comment = Me.Default230xComment(jp) Then
                    l.Comment = SysDefine.GetDefaultModuleName(Me.ModuleType)
                    Exit For
                End If
            Next
            ' The unit text is cleared only on channels whose scale counts as off and whose unit
            ' matches a default unit string.
            For ch As Integer = 0 To Me.CH_COUNT_3390 - 1 Step 1
                If Me.IsScaleOff(ch, l) = True Then
                    For jp As Integer = 0 To Me.Default230xUnit.GetUpperBound(0) Step 1
                        If l.Unit(ch).Text = Me.Default230xUnit(jp) Then
                            l.Unit(ch).Text = ""
                            Exit For
                        End If
                    Next
                End If
            Next
            Return 1
        End If
    End Function
    ''' <summary>機器構成変化を２３００に返す。(Read Only）.</summary>
    ''' <remarks>機器に対する読み込み専用</remarks>
    Public Overloads Overrides ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            ' Modules that only record instantaneous values always use 103; otherwise record_mode
            ' 0, 1 or 2 selects 103, 104 or 105, and RecordMode -1 means use the current record's
            ' mode.
            If Me.IsRecModeInstOnly Then
                Return 103
            Else
                Dim res As Integer() = {103, 104, 105}
                Return res(CInt(IIf(RecordMode = -1, Me.Record.record_mode, RecordMode)))
            End If
        End Get
    End Property

    ''' <summary>
    ''' True for module type 3 or whenever preheat is on, which makes RecClassID ignore the record
    ''' mode.
    ''' </summary>
    Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
        Get
            '98はオシロスコープ機能なので自動的に「モニタのみ」扱い
            Return (Me.ModuleType = 3) OrElse (Me.LowPower.preheat = True)
        End Get
    End Property

    ''' <summary>
    ''' 機器固有記録設定チェック.
    ''' </summary>
    ''' <param name="s">単体記録設定</param>
    ''' <returns>Trueで成功.</returns>
    ''' <remarks></remarks>
    Public Overrides Function CheckRecord(ByVal s As ModuleRecord.ClassRecordSetting, ByRef msg As String) As Boolean
        ' With preheat off every record setting is accepted; with preheat on a common interval
        ' shorter than the preheat time is rejected. For example heat_time index 3 means 10
        ' seconds, so a 5 second interval fails and msg is filled.
        If Me.LowPower.preheat = False Then
            Return True
        End If
        If s.Setting.Common = True Then
            If H2300.GetIntervalSec(s.Setting.CommonInterval) < Me.PreHeatTime(Me.LowPower.heat_time) Then
                msg = String.Format(My.Resources.Res_Class230x.Res_CheckRecordError1, Me.FullName, _
                        Me.PreHeatTime(Me.LowPower.heat_time).ToString() & My.Resources.Res_Class230x.Res_sec, _
                        H2300.GetRecIntervalString()(s.Setting.CommonInterval)) & ControlChars.NewLine & My.Resources.Res_Class230x.Res_Note1
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Builds one member per channel named CH1, CH2 and so on, with scaling and the module alarm
    ''' and alarm output enabled, then applies the version-dependent alarm filter flag.
    ''' </summary>
    Private Function CreateMeasMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting()
        Dim r(Me.CH_COUNT_3390 - 1) As ModuleMeasMember.ClassMeasMemberSetting
        For i As Integer = 0 To r.GetUpperBound(0) Step 1
            r(i) = New ModuleMeasMember.ClassMeasMemberSetting()
            With r(i)
                .Name = "CH" & (i + 1).ToString
                .Comment = .Name
                .Enabled = True
                .ScaleEnabled = True
                .ModuleScale = True
                .ModuleAlarm = True
                .ModuleAlarmOut = True
                .ModuleAlarmFilter = False
                ' 画面表示設定
                With r(i).Disp
                    .DgtCustomized = False
                    .ScaleMode = 0
                End With ' 画面表示設定

            End With
        Next

        Me.SetMeasMemberSettingDependentUponVersion(r)
        Return r
    End Function

    ''' <summary>
    ''' Sets ModuleAlarmFilter on every channel to the same version-derived value, overwriting any
    ''' value that was loaded or edited.
    ''' </summary>
    Public Sub SetMeasMemberSettingDependentUponVersion(ByVal m() As ModuleMeasMember.ClassMeasMemberSetting)
        Dim enabled As Boolean = Me.AlarmFilterEnabled
        'サポートされるバージョンとサポートされないバージョンの
        'デフォルトの挙動が変わるような場合は以下に処理を記述
        For ch As Integer = 0 To m.GetUpperBound(0) Step 1
            m(ch).ModuleAlarmFilter = enabled
        Next
    End Sub

    ''' <summary>
    ''' Converts a device block into the PC form and the per-channel members. moni_mode selects what
    ''' the Alarm fields hold: 2 means per-channel maximum integration values, 4 means an
    ''' integration reset time, and any other mode means alarm limits.
    ''' </summary>
    Private Sub ToPCLowPower(ByVal Source As Class3390LowPower, ByVal Pc As ClassLowPower_3390 _
    , ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)
        With Source
            Pc.Comment = .Comment
            ' Bit 7 is kept separately as RecUseMoniMode, so &H82 gives moni_mode 2 with
            ' RecUseMoniMode True.
            Pc.moni_mode = .moni_mode And &H7F 'モニタモード「記録に従う」のビットを落とす
            Pc.RecUseMoniMode = ((.moni_mode And &H80) <> 0) 'モニタモード「記録に従う」のビットを判定
            For ch As Integer = 0 To Member.GetUpperBound(0) Step 1
                'アラームは機器上のアラーム出力モード設定に依存しているので
                'SetMeasMember()で正規の値を設定するため、ここではアラームをオフにしておく
                Member(ch).IntAlarm.Enabled = False
                ' alarm_out is a single byte shared by all channels, so every channel gets the
                ' same AlarmOut and the same preheat result; the value 3 means preheat on, with
                ' the alarm output shown as 0.
                If ((.alarm_out = 3)) Then
                    Member(ch).IntAlarm.AlarmOut = 0
                    Pc.preheat = True
                Else
                    Member(ch).IntAlarm.AlarmOut = CType(.alarm_out, System.Int32)
                    Pc.preheat = False
                End If
                ' アラーム 及び 積算
                If Pc.moni_mode = 2 Then
                    Pc.MaxInteg(ch) = .Alarm(ch).HiValue
                ElseIf Pc.moni_mode = 4 Then
                    ' Reinterprets the bits of channel 0's HiValue as a 32-bit integer time, the
                    ' reverse of the CopyMemory in To2300LowPower.
                    Dim t As Integer = BitConverter.ToInt32(BitConverter.GetBytes(.Alarm(0).HiValue), 0)
                    Pc.IntegResetTime = H2300.ToDate(t)
                Else 'アラーム
                    Member(ch).IntAlarm.Enabled = H2300.ToVbBool(.alarm_mode(ch))
                    ' The filter width is split over two bytes: alarm_filter is the low byte and,
                    ' for module types other than 3, m_filter is the high byte. alarm_filter &H10
                    ' with m_filter &H02 gives 528.
                    Dim w As Integer = .alarm_filter(ch)
                    If Me.ModuleType <> 3 Then
                        w += (CInt(.m_filter(ch)) << 8)
                    End If
                    ' A width of 0 leaves the member's existing FilterWidth unchanged.
                    If 0 < w Then
                        Member(ch).IntAlarm.FilterWidth = w
                    End If
                    'アラーム設定がオフの時は不定値を拾ってくることがあるので
                    If Member(ch).IntAlarm.Enabled = True Then
                        Member(ch).IntAlarm.LoValue = .Alarm(ch).LoValue
                        Member(ch).IntAlarm.HiValue = .Alarm(ch).HiValue
                    Else
                        Member(ch).IntAlarm.LoValue = -FLT_MAX
                        Member(ch).IntAlarm.HiValue = FLT_MAX
                    End If
                End If

                ' A device scale that counts as off resets the member scale; a scale different
                ' from the member's is copied in and marked customized; an identical scale is left
                ' untouched.
                If Me.IsScaleOff(ch, Source) = True Then
                    'スケールのデフォルト
                    Member(ch).ClearScale()
                ElseIf Me.IsScaleSame(ch, Source, Member(ch)) = False Then
                    Member(ch).ClearScale()
                    Member(ch).Disp.ScaleMode = 1
                    Member(ch).Disp.ScaleA = .Scale(ch).A
                    Member(ch).Disp.ScaleB = .Scale(ch).B
                    'expの値(-3～+3)をこれに対応するIDに変換する
                    Member(ch).Disp.DgtExpIndex = ModuleValue.ToExpIndex(.scale_exp(ch))
                    Member(ch).Disp.UnitWithoutExp = .Unit(ch).Text
                    Member(ch).Disp.DgtCustomized = True
                End If 'if スケールのデフォルト

                Member(ch).Comment = .ChComment(ch).Text
                Member(ch).Enabled = (H2300.ToVbBool(.ch_not_use(ch)) = False)

                ' With preheat on, channel 0's pt_type holds the preheat time index and the
                ' per-channel pt_type values are not updated.
                If Pc.preheat = True Then
                    Pc.heat_time = .pt_type(0)
                Else
                    'pt_type[0] を将来READY信号の極性設定とすると予測されるため、
                    '確実にエラーになる値でないと信用できない。
                    If (.pt_type(ch) < 0) _
                      OrElse (.pt_type(ch) > 1) Then
                        Pc.pt_type(ch) = 0
                    Else
                        Pc.pt_type(ch) = .pt_type(ch)
                    End If
                End If

                Pc.tc_type(ch) = .tc_type(ch)

                ' Only module type 3 keeps m_filter as its own setting; other types use it as the
                ' high byte of the filter width.
                If (Me.ModuleType = 3) Then
                    Pc.m_filter(ch) = .m_filter(ch)
                End If

                Pc.m_range(ch) = .m_range(ch)
                Pc.threshold(ch) = .threshold(ch)    'スレッショルド

            Next

            ' Recomputes default display values after the ranges have been copied.
            Me.SetDefaultDispSetting(Pc, Member)
        End With
    End Sub
    ''' <summary>
    ''' Converts the PC form back into a device block, sized by the shared count that is set first.
    ''' Unlike ToPCLowPower, this writes exactly CH_COUNT_3390 channels, so the Member array must be
    ''' at least that long.
    ''' </summary>
    Private Function To2300LowPower(ByVal Pc As ClassLowPower_3390 _
                , ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Class3390LowPower
        mod_CH_COUNT_3390 = Me.CH_COUNT_3390
        Dim l As Class3390LowPower = New Class3390LowPower
        With l
            .Comment = Pc.Comment

            .moni_mode = CType(Pc.moni_mode, System.Byte)
            If Pc.RecUseMoniMode Then
                .moni_mode = CType(.moni_mode Or &H80, Byte) 'モニタモード「記録に従う」のビットを立てる
            End If

            'アラームは機器上のアラーム出力モード設定に依存しているので
            'SetMeasMember()で正規の値を設定するため、ここで書き各存在前に影響が出るのを防ぐ
            .alarm_out = 0 '電源投入時のデフォルト値

            ' alarm_out is written inside the loop, so with several channels the last channel's
            ' AlarmOut is the one sent.
            For ch As Integer = 0 To Me.CH_COUNT_3390 - 1 Step 1

                .alarm_mode(ch) = H2300.To2300Bool(False)

                '積算
                If Pc.moni_mode = 2 Then
                    .Alarm(ch).HiValue = Pc.MaxInteg(ch)
                ElseIf Pc.moni_mode = 4 Then
                    ' Only the time of day is kept; the date is fixed to 2000-01-01 before
                    ' conversion, and the integer's bits are copied into HiValue without numeric
                    ' conversion.
                    Dim ts As DateTime = Pc.IntegResetTime
                    Dim t As Integer = H2300.To2300Time(New DateTime(2000, 1, 1, _
                                        ts.Hour, ts.Minute, ts.Second))
                    H2300.CopyMemory(.Alarm(ch).HiValue, t, 4)
                Else
                    'アラーム
                    .alarm_mode(ch) = H2300.To2300Bool(Member(ch).IntAlarm.Enabled)
                    .Alarm(ch).LoValue = Member(ch).IntAlarm.LoValue
                    .Alarm(ch).HiValue = Member(ch).IntAlarm.HiValue
                    'プレヒートオンの時、アラームに影響がでないように
                    If Pc.preheat = True Then
                        ' Preheat is sent as alarm_out 3, which ToPCLowPower reads back as preheat
                        ' on.
                        .alarm_out = 3  ' 推奨と異なる 0,255は不定と判定される為
                    Else
                        .alarm_out = CType(Member(ch).IntAlarm.AlarmOut, System.Byte)
                    End If
                End If 'if アラーム 及び 積算

                ' Firmware without the alarm filter always gets 0 for the low byte, whatever width
                ' is stored on the PC.
                If Me.AlarmFilterEnabled = True Then
                    .alarm_filter(ch) = CType(Member(ch).IntAlarm.FilterWidth And &HFF, System.Byte)
                Else
                    .alarm_filter(ch) = 0 'バグ修正 SM76-208対応
                End If

                'スケール
                If (Member(ch).Disp.ScaleMode = 0) Then
                    '単位無効
                    .Scale(ch).A = 1
                    .Scale(ch).B = 0
                    .scale_exp(ch) = 0
                    .Unit(ch).Text = ""
                Else '単位有効
                    .Scale(ch).A = Member(ch).Disp.ScaleA
                    .Scale(ch).B = Member(ch).Disp.ScaleB
                    .scale_exp(ch) = ModuleValue.ToExpRealB(Member(ch).Disp.DgtExpIndex)
                    .Unit(ch).Text = Member(ch).Disp.UnitWithoutExp
                End If

                .ch_not_use(ch) = H2300.To2300Bool(Member(ch).Enabled = False)
                .ChComment(ch).Text = Member(ch).Comment

                If Pc.preheat = True Then
                    .pt_type(0) = CType(Pc.heat_time, System.Byte)
                Else
                    .pt_type(ch) = CType(Pc.pt_type(ch), System.Byte)
                End If

                .tc_type(ch) = CType(Pc.tc_type(ch), System.Byte)

                If Me.ModuleType = 3 Then
                    .m_filter(ch) = CType(Pc.m_filter(ch), System.Byte)
                Else
                    ' Sends the high byte of the filter width, so a width of 528 goes out as
                    ' alarm_filter &H10 and m_filter &H02.
                    .m_filter(ch) = CType((&HFF And ((Member(ch).IntAlarm.FilterWidth >> 8))), System.Byte)
                End If

                .m_range(ch) = CType(Pc.m_range(ch), System.Byte)
                .threshold(ch) = CType(Pc.threshold(ch), System.Byte)
            Next

            ' Runs after the loop, so for module type 3 the edge selection overwrites channel 0's
            ' pt_type, including the preheat time index written above.
            If Me.ModuleType = 3 Then
                'エッジ選択(プレヒートオンの時は共通)
                '同じアドレスなのでモデル別にわけない
                .pt_type(0) = CByte(IIf(Pc.Edge2304Hi2Lo = True, 1, 0))
            End If 'if エッジ選択(プレヒートオンの時は共通)


        End With
        Return l
    End Function
    ''' <summary>
    ''' Converts the device block to the PC form and back, using fresh default objects so the
    ''' module's own settings are not changed.
    ''' </summary>
    Private Function Mask2300LowPower(ByVal Org As Class3390LowPower) As Class3390LowPower
        mod_CH_COUNT_3390 = Me.CH_COUNT_3390
        Dim ToPc As ClassLowPower_3390 = New ClassLowPower_3390
        Dim Member() As ModuleMeasMember.ClassMeasMemberSetting = Me.CreateMeasMemberSetting
        Me.ToPCLowPower(Org, ToPc, Member)
        Return Me.To2300LowPower(ToPc, Member)
    End Function

    ''' <summary>
    ''' A channel counts as scale off when A is 1, B is 0, the exponent is 0 and the unit is empty
    ''' or one of the default unit strings.
    ''' </summary>
    Private Function IsScaleOff(ByVal ChIndex As Integer, ByVal l As Class3390LowPower) As Boolean
        Dim UnitText As String = l.Unit(ChIndex).Text
        For t As Integer = 0 To Me.Default230xUnit().GetUpperBound(0) Step 1
            If UnitText = Me.Default230xUnit(t) Then
                UnitText = ""
                Exit For
            End If
        Next
        Return ((l.Scale(ChIndex).A = 1.0F) And (l.Scale(ChIndex).B = 0.0F) _
        And (l.scale_exp(ChIndex) = 0) And (UnitText = ""))
    End Function

    ''' <summary>
    ''' Always False when the member's scale mode is 0, so an off member scale is never treated as
    ''' matching a device scale.
    ''' </summary>
    Private Function IsScaleSame(ByVal ChIndex As Integer, ByVal l As Class3390LowPower, _
            ByVal Member As ModuleMeasMember.ClassMeasMemberSetting) As Boolean
        With Member
            Return ((.Disp.ScaleMode <> 0) _
            And (.Disp.ScaleA = l.Scale(ChIndex).A) _
            And (.Disp.ScaleB = l.Scale(ChIndex).B) _
            And (.Disp.DgtExpIndex = ModuleValue.ToExpIndex(l.scale_exp(ChIndex))) _
            And (.Disp.UnitWithoutExp = l.Unit(ChIndex).Text))
        End With
    End Function

    ''' <summary>
    ''' Stores the default unit and digits for every channel, and copies them into the displayed
    ''' values only for channels with scale mode 0; digit count and exponent are copied only when
    ''' not customized.
    ''' </summary>
    Public Sub SetDefaultDispSetting(ByVal l As ClassLowPower_3390 _
    , ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)
        For ch As Integer = 0 To Member.GetUpperBound(0) Step 1

            Dim str4 As String = Nothing
            Dim i1, i2 As Integer
            Me.GetDefaultDispSetting(ch, l.m_range(ch), str4, i1, i2)

            With Member(ch).Disp
                .DefUnitWithoutExp = str4
                .DefDgtNum = i1
                .DefDgtExpIndex = i2
                If (.ScaleMode = 0) Then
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
    ''' Takes the unit from this module's own MeasMemberSetting at the same index, not from the
    ''' array passed to SetDefaultDispSetting, and always gives one digit with the index for
    ''' exponent 0.
    ''' </summary>
    Private Sub GetDefaultDispSetting(ByVal ChIndex As Integer, ByVal Range2305 As Integer, _
            ByRef UnitWithoutExp As String, ByRef DgtNum As Integer, ByRef DgtExpIndex As Integer)
        Dim l As ModuleMeasMember.ClassMeasMemberSetting
        l = MeasMemberSetting(ChIndex)
        UnitWithoutExp = l.Unit
        DgtNum = 1
        DgtExpIndex = ModuleValue.ToExpIndex(0)

    End Sub
    Private Function Default230xUnit() As String()
        Return New String() {"Default230xUnit"}
    End Function
    Private Function Default230xComment() As String()
        Return New String() {"Default230xComment"}
    End Function
#End Region

#Region "ハードウェアメジャー/マイナーバージョン===プレヒートモード追加"

    ''' <summary>
    ''' Fills model, serial, comment and per-channel names, comments and units from the system
    ''' manager; the internal ID is derived from the hash code of the default module comment. Alarms
    ''' start disabled with limits at plus and minus FLT_MAX.
    ''' </summary>
    Private Sub SetDefaultValue(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, _
        ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        Me.Model = Me.GetSystemManager().GetModelName()
        Me.Serial = Me.GetSystemManager().GetSerialName()
        Me.LowPower.Comment = Me.GetSystemManager().GetDefaultModuleComment()
        Dim v As Long = Me.GetSystemManager().GetDefaultModuleComment().GetHashCode()
        Me.SetInternalID(v)
        For ch As Integer = 0 To Me.MeasMemberSetting.Length - 1 Step 1
            Me.MeasMemberSetting(ch).Comment = Me.GetSystemManager.GetDefaultChComment(ch)
            Me.MeasMemberSetting(ch).Name = Me.GetSystemManager.GetDefaultChId(ch)
            Me.MeasMemberSetting(ch).Disp.UnitWithoutExp = Me.GetSystemManager.GetDefaultUnit(ch)
            Me.MeasMemberSetting(ch).Disp.DgtNum = 1 'SmartSiteではグローバル設定で1にした
            Me.MeasMemberSetting(ch).Disp.DgtExpIndex = ModuleValue.ToExpIndex(0) 'デフォルトは(exp = 0)

            Me.MeasMemberSetting(ch).Alarm.Enabled = False
            Me.MeasMemberSetting(ch).Alarm.HiValue = FLT_MAX
            Me.MeasMemberSetting(ch).Alarm.LoValue = -FLT_MAX
        Next
    End Sub

#End Region

End Class

Public Module _Module_3390
    ''' <summary>
    ''' Shared by every instance of the class, so it is only valid for the module that set it last;
    ''' each conversion path sets it right before constructing arrays.
    ''' </summary>
    Private mmod_CH_COUNT_3390 As Integer = 0

    Public Property mod_CH_COUNT_3390() As Integer
        Get
            Return mmod_CH_COUNT_3390
        End Get
        Set(ByVal Value As Integer)
            mmod_CH_COUNT_3390 = Value
        End Set
    End Property


#Region "機器の保持する構造に対応するクラス"
    ''' <summary>
    ''' Sequential layout with fixed-length strings gives the block a fixed byte layout, so field
    ''' order and sizes must not change. All per-channel arrays take their length from
    ''' mod_CH_COUNT_3390 when the object is constructed.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Class Class3390LowPower
        Implements H2300.I2300ClassData

        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                ' Same value as the class ID listed in _GetListOfModuleSettingsCommand.
                Return 141
            End Get
        End Property

        Public Structure z230xAlarm
            Dim LoValue As Single
            Dim HiValue As Single
        End Structure

        Public Structure z230xScale
            Dim A As Single
            Dim B As Single
        End Structure

        Public Structure z230xUnit
            <Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, sizeconst:=24)> Dim Text As String
        End Structure

        Public Structure z230xChComment
            <Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, sizeconst:=44)> Dim Text As String
        End Structure
        <Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, sizeconst:=44)> Public Comment As String
        ''' <summary>
        ''' Its contents depend on moni_mode: alarm limits, maximum integration values, or in
        ''' channel 0's HiValue the bits of an integration reset time.
        ''' </summary>
        Public Alarm(mod_CH_COUNT_3390 - 1) As z230xAlarm  'N/a			struct z230xAlarm		Alarm[mod_CH_COUNT_3390];
        Public alarm_mode(mod_CH_COUNT_3390 - 1) As Byte  '[mod_CH_COUNT_3390] N/a			unsigned char			alarm_mode[mod_CH_COUNT_3390];
        Public alarm_out As Byte  'N/a			unsigned char			alarm_out;
        Public moni_mode As Byte  'N/a			unsigned char			moni_mode;
        Public Scale(mod_CH_COUNT_3390 - 1) As z230xScale  'N/a			struct z230xScale		Scale[mod_CH_COUNT_3390];
        Public scale_exp(mod_CH_COUNT_3390 - 1) As Byte  'N/a			signed char				scale_exp[mod_CH_COUNT_3390];
        '任意スケール非選択時にBを0に変換する
        Public ch_not_use(mod_CH_COUNT_3390 - 1) As Byte  '[mod_CH_COUNT_3390] N/a			unsigned char			ch_not_use[mod_CH_COUNT_3390];
        '任意スケール非選択時にstrcpy(Unit.Text,"" )
        Public Unit(mod_CH_COUNT_3390 - 1) As z230xUnit	'[mod_CH_COUNT_3390] N/a			struct z230xUnit		Unit[mod_CH_COUNT_3390];
        Public ChComment(mod_CH_COUNT_3390 - 1) As z230xChComment	'[mod_CH_COUNT_3390] N/a			struct z230xChComment	ChComment[mod_CH_COUNT_3390];
        Public pt_type(mod_CH_COUNT_3390 - 1) As Byte	'[mod_CH_COUNT_3390] N/a			unsigned char			pt_type;
        Public tc_type(mod_CH_COUNT_3390 - 1) As Byte	'[mod_CH_COUNT_3390] N/a			unsigned char			tc_type[mod_CH_COUNT_3390];
        Public m_filter(mod_CH_COUNT_3390 - 1) As Byte	'[mod_CH_COUNT_3390] N/a			unsigned char			m_filter[mod_CH_COUNT_3390];
        Public m_range(mod_CH_COUNT_3390 - 1) As Byte	'[mod_CH_COUNT_3390] N/a			unsigned char			m_range[mod_CH_COUNT_3390];
        Public alarm_filter(mod_CH_COUNT_3390 - 1) As Byte	'[mod_CH_COUNT_3390] N/a			unsigned char			alarm_filter;
        Public threshold(mod_CH_COUNT_3390 - 1) As Byte	'[mod_CH_COUNT_3390] N/a			unsigned char			threshold[mod_CH_COUNT_3390];

        ''' <summary>
        ''' Swaps the byte order of the four Single values in each channel by reinterpreting their
        ''' bits as integers; byte fields and strings are left as they are.
        ''' </summary>
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            Dim i As Integer
            Dim l As Integer
            Dim ub1 As Integer
            ub1 = Alarm.GetUpperBound(0)
            For i = 0 To ub1 Step 1
                l = H2300.Conv4ByteEndian(Alarm(i).HiValue)
                H2300.CopyMemory(Alarm(i).HiValue, l, 4)
                l = H2300.Conv4ByteEndian(Alarm(i).LoValue)
                H2300.CopyMemory(Alarm(i).LoValue, l, 4)
                l = H2300.Conv4ByteEndian(Scale(i).A)
                H2300.CopyMemory(Scale(i).A, l, 4)
                l = H2300.Conv4ByteEndian(Scale(i).B)
                H2300.CopyMemory(Scale(i).B, l, 4)
            Next
        End Sub

    End Class
#End Region

    ''' <summary>
    ''' Resizes the inherited per-channel arrays from the shared count, so mod_CH_COUNT_3390 must be
    ''' set before construction, and gives each channel a maximum integration value of 99999.
    ''' </summary>
    <Serializable()> _
    Public Class ClassLowPower_3390
        Inherits Module230x.ClassLowPower

        Public Sub New()
            ReDim pt_type(mod_CH_COUNT_3390 - 1)
            ReDim tc_type(mod_CH_COUNT_3390 - 1)
            ReDim m_filter(mod_CH_COUNT_3390 - 1)
            ReDim m_range(mod_CH_COUNT_3390 - 1)
            ReDim threshold(mod_CH_COUNT_3390 - 1)    'スレッショルド
            ReDim MaxInteg(mod_CH_COUNT_3390 - 1)
            For i As Integer = 0 To MaxInteg.GetUpperBound(0) Step 1
                MaxInteg(i) = 99999.0F
            Next
        End Sub
    End Class

#Region "単体保存形式"
    ''' <summary>
    ''' Serialized snapshot written by SaveFile; on load, the length of MemberSetting becomes the
    ''' module's channel count.
    ''' </summary>
    <Serializable()> _
    Public Structure StructSave3390
        Public Identity As H2300.ClassModuleIdentity
        Public Record As H2300.ClassRecord
        Public LowPower As ClassLowPower_3390
        Public MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
    End Structure 'SaveFile
#End Region

End Module
