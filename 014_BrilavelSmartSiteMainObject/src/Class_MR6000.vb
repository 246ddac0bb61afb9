' Represents one MR6000 module. It keeps its settings in three parts: the PC-side settings in
' LowPower, the per-channel measurement settings in MeasMemberSetting, and the recorder settings
' in Record. It converts between these and the device image class ClassMR6000LowPower with
' ToPCLowPower and To2300LowPower. The parent communication module sends that image, reads it
' back, or compares it with the device's copy. Settings persist through a serialized
' StructSaveMR6000. The channel count is copied into the shared mod_CH_COUNT_MR6000 before any
' device or PC image is constructed, because that shared value sizes their per-channel arrays.
Imports Brilavel.MemoryHicorderBase
Imports Brilavel.SmartSite.Lib.Lib2300
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite

''' <summary>
''' MR6000用
''' </summary>
''' <remarks></remarks>
Public Class Class_MR6000
    Inherits Class_RecorderBase

    ''' <summary>
    ''' Module単位で保存するデータ
    ''' </summary>
    ''' <remarks></remarks>
    Private LowPower As _Module_MR6000.ClassLowPower_MR6000

    ''' <summary>
    ''' チャンネル数
    ''' </summary>
    ''' <remarks></remarks>
    Private m_CH_COUNT_MR6000 As Integer = 1

    ''' <summary>
    ''' The setter first updates the module-wide count that sizes arrays in newly built images, then
    ''' updates the system manager, and only then updates this instance's field. Any image created
    ''' afterwards therefore matches this module.
    ''' </summary>
    Private Property CH_COUNT_MR6000() As Integer
        Get
            Return m_CH_COUNT_MR6000
        End Get
        Set(ByVal Value As Integer)
            mod_CH_COUNT_MR6000 = Value
            SystemManager.SetChCountModel(ComID, ModuleID, Value)
            m_CH_COUNT_MR6000 = Value
        End Set
    End Property

    '======================= 以下パブリック =========================

    ''' <summary>
    ''' 型名
    ''' </summary>
    ''' <remarks></remarks>
    Private m_ModelName As String
    Public Property Model() As String
        Get
            Return m_ModelName
        End Get
        Set(ByVal Value As String)
            m_ModelName = Value
        End Set
    End Property

    ''' <summary>
    ''' シリアル
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Serial As String
    Public Property Serial() As String
        Get
            Return m_Serial
        End Get
        Set(ByVal Value As String)
            m_Serial = Value
        End Set
    End Property

    Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

        ' The count must be set before LoadFile, CreateMeasMemberSetting or any image
        ' construction, since they all size their arrays from it.
        CH_COUNT_MR6000 = Manager.GetSystemManager.GetChCountModel(ComModule.ComID, ModuleID)

        ' An existing setting file is tried first. If it loads, construction ends here and the
        ' defaults below are skipped. If it fails, construction falls through and builds defaults
        ' as for a new module.
        If Not fNewCreate AndAlso MyManager.IsExistXmlSettingFile(Me) Then
            If Not LoadFile() Then
                fNewCreate = True
            Else
                Exit Sub
            End If
        End If

        ' The new object's arrays take their length from the channel count set above.
        LowPower = New _Module_MR6000.ClassLowPower_MR6000

        ' A freshly constructed device image is converted into LowPower and the new channel
        ' settings, so the defaults follow the same mapping used for data read from the device.
        Dim mr6000Lowpower = New _Module_MR6000.ClassMR6000LowPower
        MeasMemberSetting = CreateMeasMemberSetting()
        ToPCLowPower(mr6000Lowpower, LowPower, MeasMemberSetting)

        ' These values overwrite parts of what the conversion produced, such as the comments,
        ' names, units and alarm bounds.
        SetDefaultValue(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

        ''測定系メンバ作成
        SetMeasMember(MeasMemberSetting)
    End Sub

    Protected Overrides Sub DisposeFunc()
        MyBase.DisposeFunc()
    End Sub

    Protected Overrides Sub RemoveFunc()
        MyBase.RemoveFunc()
    End Sub

    Public Overrides ReadOnly Property ModuleComment As String
        Get
            ' The comment lives in LowPower, so it is saved and sent along with the other module
            ' settings.
            Return LowPower.Comment
        End Get
    End Property

    Public Overrides ReadOnly Property MonitorClassID() As Integer
        Get
            Return 103
        End Get
    End Property

    ''' <summary>
    ''' アラームフィルタ有効判定
    ''' </summary>
    Private ReadOnly Property AlarmFilterEnabled() As Boolean
        Get
            ' Versions of 900 or more are first reduced by 700 before the comparison. For example,
            ' 934 becomes 234 and enables the filter, while 233 stays 233 and does not.
            Dim ver As Integer = Me.Version
            If ver >= 900 Then
                ver -= 700
            End If
            Return ver >= 234
        End Get
    End Property

    ''' <summary>
    ''' ヒート機能有効判定
    ''' </summary>
    Public ReadOnly Property PreHeatEnabled() As Boolean
        Get
            ' Uses the same adjustment as AlarmFilterEnabled. For example, 937 becomes 237 and
            ' enables pre-heat; 236 does not.
            Dim ver As Integer = Me.Version
            If ver >= 900 Then
                ver -= 700
            End If
            Return ver >= 237
        End Get
    End Property

    ''' <summary>
    ''' ヒート機能の時間選択肢
    ''' </summary>
    ''' <param name="item">選択肢インデックス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PreHeatTime(ByVal item As Integer) As Integer
        ' Maps a stored index to seconds. For example, index 3 gives 10. Any index outside 0 to 5
        ' gives 0, which makes the interval check in CheckRecord always pass.
        Dim values() As Integer = {1, 2, 5, 10, 30, 60}
        If 0 <= item AndAlso item < values.Length Then
            Return values(item)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' 2304でのエッジ選択可能なバージョンかどうか
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property IsEnabledVersion2304EdgeSelect() As Boolean
        Get
            ' Uses the same adjustment as the other version checks. For example, 945 becomes 245
            ' and enables edge selection.
            Dim ver As Integer = Me.Version
            If ver >= 900 Then
                ver -= 700
            End If
            Return ver >= 245
        End Get
    End Property

    Public Overrides Function SaveFile() As Boolean
        ' Before saving, the alarm-filter flag on each channel is reapplied from the current
        ' version, so the stored flag matches it.
        SetMeasMemberSettingDependentUponVersion(MeasMemberSetting)

        Dim SaveObj As _Module_MR6000.StructSaveMR6000

        SaveObj.Identity = Identity
        SaveObj.LowPower = LowPower
        SaveObj.Record = Record
        SaveObj.MemberSetting = MeasMemberSetting

        Return MyManager.SerializeSetting(Me, SaveObj)
    End Function

    Public Overrides Function LoadFile() As Boolean
        Dim PrevRecord As H2300.ClassRecord = Me.Record
        ' The previous Record is kept so it can be restored if the file cannot be used.
        Dim Obj As Object = MyManager.DeserializeSetting(Me, GetType(_Module_MR6000.StructSaveMR6000))
        If Not Obj Is Nothing Then
            Dim bResult As Boolean = False
            Try
                ' The channel count comes from the saved channel array. A file without that array
                ' throws here, and the catch turns that into the same failure path as a failed
                ' check.
                CH_COUNT_MR6000 = CType(Obj, _Module_MR6000.StructSaveMR6000).MemberSetting.Length

                Dim mds As _Module_MR6000.StructSaveMR6000 = CType(Obj, _Module_MR6000.StructSaveMR6000)
                If Not mds.Identity Is Nothing Then
                    Identity = mds.Identity
                End If

                LowPower = mds.LowPower
                Record = mds.Record
                MeasMemberSetting = mds.MemberSetting

                ' A file is accepted only if all three parts are present and the channel array
                ' length agrees with the count.
                If Record Is Nothing OrElse _
                        LowPower Is Nothing OrElse _
                        MeasMemberSetting Is Nothing OrElse _
                        MeasMemberSetting.GetUpperBound(0) <> CH_COUNT_MR6000 - 1 Then
                    Exit Try
                End If

                SetMeasMemberSettingDependentUponVersion(MeasMemberSetting)
                bResult = True
            Catch ex As System.Exception
                Exit Try
            End Try
            If bResult Then
                ' Measurement members are rebuilt only after every check has passed.
                SetMeasMember(MeasMemberSetting)
                Return True
            End If
        End If
        ' Only Record is put back here. Identity, LowPower and MeasMemberSetting keep whatever was
        ' assigned to them before the failure.
        Me.Record = PrevRecord
        ' The parent ID is formatted as two digits and this module's ID with a leading dash. For
        ' example, parent 3 and module 5 give "03" and "-05".
        MessageBox.Show(String.Format(My.Resources.Res_Class230x.Res_SettingFileError, Me.Parent.ID.ToString("00"), Me.ID.ToString("-00")))
        Return False
    End Function

    ''' <summary>
    ''' モジュール設定更新　PC保存用
    ''' </summary>
    ''' <param name="r">[out]４ＬレコーダRecord</param>
    ''' <param name="l">[out]固有設定</param>
    ''' <param name="m">[out]測定系設定</param>
    ''' <remarks></remarks>
    Public Sub GetSetting(ByRef r As H2300.ClassRecord, ByRef l As Module230x.ClassLowPower, ByRef m() As ModuleMeasMember.ClassMeasMemberSetting)
        ' Hands out Clone results rather than the live objects, built channel by channel for the
        ' setting array.
        r = Record.Clone
        l = CType(LowPower.Clone, _Module_MR6000.ClassLowPower_MR6000)
        Dim tmp(MeasMemberSetting.GetUpperBound(0)) As ModuleMeasMember.ClassMeasMemberSetting
        For i As Integer = 0 To tmp.GetUpperBound(0)
            tmp(i) = MeasMemberSetting(i).Clone
        Next
        m = tmp
    End Sub

    Public Sub SetSetting(ByVal r As H2300.ClassRecord, ByVal l As Module230x.ClassLowPower, ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, ByVal ModuleID As Integer)
        ' The loop walks this module's existing channel array. The array m must therefore have at
        ' least that many entries, and any extra entries are ignored.
        SetModuleID(ModuleID)
        Record = r.Clone

        LowPower = CType(l.Clone, _Module_MR6000.ClassLowPower_MR6000)

        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            MeasMemberSetting(i) = m(i).Clone
        Next
        ' Default display values are recomputed from the new ranges before the measurement members
        ' are rebuilt.
        SetDefaultDispSetting(LowPower, MeasMemberSetting)
        SetMeasMember(MeasMemberSetting)
    End Sub

    Protected Overrides Function ShowSettingFormFunc() As DialogResult
        Return ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function

    '=============以下Private===========================================

    ''' <summary>
    ''' 他通信関数
    ''' </summary>
    ''' <remarks>[GetListOfModuleSettingsの内部処理]</remarks>
    Protected Overrides Function _GetListOfModuleSettings() As System.Collections.Generic.List(Of H2300.I2300ClassData)
        ' The module's settings are reported as one device image built from the current PC
        ' settings.
        Return New List(Of H2300.I2300ClassData) From {To2300LowPower(Me.LowPower, Me.MeasMemberSetting)}
    End Function

    ''' <summary>
    ''' 他通信関数
    ''' </summary>
    ''' <remarks>[GetListOfModuleSettingsの内部処理][Send時はNothing]</remarks>
    Protected Overrides Sub _GetListOfModuleSettingsCommand(ClassIDList As List(Of Byte), InstIDList As List(Of Byte))
        ' These values match the ClassID of ClassMR6000LowPower and the instance number passed to
        ' SetAttributeAll and GetAttributeAll.
        ClassIDList.Add(141)
        InstIDList.Add(1)
    End Sub

    ''' <summary>
    ''' 2300へ設定を送る
    ''' </summary>
    ''' <param name="CommRes"></param>
    ''' <returns>-1:範囲なし  100:3021　0:1に変更  1:そのまま  10000:中止</returns>
    ''' <remarks>ComMemMove内部処理</remarks>
    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        ' The base class handles the common part first. The module-specific image is sent only
        ' when the base result is 1.
        Dim iret As Integer = MyBase.FuncSendSetting(CommRes)
        If iret <> 1 Then
            Return iret
        End If

        Return Me.SendTo2300_LowPower(CommRes, Me.LowPower, Me.MeasMemberSetting)
    End Function

    ''' <summary>
    ''' 2300に設定されている値と比較
    ''' </summary>
    ''' <param name="fResultSame">true:同じでした</param>
    ''' <param name="fToPC">True:PC値をコントローラへ送る  False:コントローラにある値をPCへ反映</param>
    ''' <returns></returns>
    ''' <remarks>ComMemCheck内部処理</remarks>
    Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer

        ' The steps are: read the device's image, normalize it, then compare it with what the PC
        ' would send. If they differ, fResultSame is set to False. Then fToPC decides whether the
        ' PC copy is sent to the device or the device copy replaces the PC settings.
        Dim iret As Integer = MyBase.SettingCheck(CommRes, fToPC, fResultSame)
        If iret <> 1 Then
            Return iret
        End If

        ' Sets the shared count so the image about to be constructed has this module's channel
        ' length.
        mod_CH_COUNT_MR6000 = CH_COUNT_MR6000
        Dim l As New _Module_MR6000.ClassMR6000LowPower

        iret = RecvFrom2300_LowPower(CommRes, l)           'このMemberの2300からの設定を読み込む
        If iret <> 1 Then
            Return iret
        End If

        Dim s2300 As _Module_MR6000.ClassMR6000LowPower = To2300LowPower(Me.LowPower, Me.MeasMemberSetting)

        ' The device copy is passed through the same PC round trip as the local one. This way,
        ' fields the PC side does not keep cannot cause a mismatch.
        l = Mask2300LowPower(l)

        If Not H2300.CompMemory(l, s2300) Then
            fResultSame = False
            If fToPC Then
                Return SendTo2300_LowPower(CommRes, Me.LowPower, Me.MeasMemberSetting)
            Else
                ToPCLowPower(l, Me.LowPower, Me.MeasMemberSetting)
                SetMeasMember(MeasMemberSetting)
            End If
        End If

        Return 1
    End Function

    ''おそらく MR8847, MR6000, LR8410, MR8880, MR8875, HiTester用
    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        ' Unlike SettingCheck, this always takes the device's settings into the PC, without
        ' comparing, whenever the read succeeds.
        Dim iret As Integer = MyBase.GetSettingFromRealModule(CommRes)
        If iret <> 1 Then
            Return iret
        End If

        mod_CH_COUNT_MR6000 = CH_COUNT_MR6000
        Dim l As New _Module_MR6000.ClassMR6000LowPower

        iret = RecvFrom2300_LowPower(CommRes, l)           'このMemberの2300からの設定を読み込む
        If iret = 1 Then
            ToPCLowPower(l, Me.LowPower, Me.MeasMemberSetting)
            SetMeasMember(MeasMemberSetting)
        End If
        Return iret
    End Function

    ''' <summary>
    ''' 2300に設定を送る Module_MR6000用
    ''' </summary>
    ''' <returns>-1:範囲なし  100:3021　0:1に変更  1:そのまま  10000:中止</returns>
    ''' <remarks>ComMemMove内部処理</remarks>
    Private Function SendTo2300_LowPower(ByVal CommRes As Object, ByVal pcl As _Module_MR6000.ClassLowPower_MR6000, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Integer
        Return CType(Parent, H2300.I2300ComModule).SetAttributeAll(CommRes, To2300LowPower(pcl, Member), ModuleID, 1)
    End Function

    ''' <summary>
    ''' 2300から設定を読み込む  ModuleMr6000用
    ''' </summary>
    ''' <param name="CommRes"></param>
    ''' <param name="l">2300から設定が読み込まれる</param>
    ''' <returns>-1:範囲なし  100:3021　0:1に変更  1:そのまま  10000:中止</returns>
    ''' <remarks>ComMemMove内部処理/ComMemCheck内部処理</remarks>
    Private Function RecvFrom2300_LowPower(ByVal CommRes As Object, ByRef l As _Module_MR6000.ClassMR6000LowPower) As Integer
        ' In simulation, no device is read. The image comes from the current PC settings, so later
        ' comparisons always match.
        If ModuleSystem.SIMULATION Then
            l = To2300LowPower(Me.LowPower, Me.MeasMemberSetting)
            Return 1
        End If

        '情報を取得
        Dim s As H2300.I2300ClassData = l
        ' The interface reference is filled by the parent and then cast back to the concrete image
        ' type.
        Dim iret As Integer = CType(Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, s, ModuleID, 1)
        If iret <> 1 Then
            Return iret
        End If
        l = CType(s, _Module_MR6000.ClassMR6000LowPower)

        ' A device comment equal to one of the listed default comments is replaced with the
        ' default module name for this module type.
        For i As Integer = 0 To Me.Default230xComment.GetUpperBound(0)
            If l.Comment = Me.Default230xComment()(i) Then
                l.Comment = SysDefine.GetDefaultModuleName(ModuleType)
                Exit For
            End If
        Next

        ' On channels whose scale is otherwise identity, a default unit text is blanked. This
        ' keeps the unit consistent with IsScaleOff.
        For i As Integer = 0 To CH_COUNT_MR6000 - 1
            If Me.IsScaleOff(i, l) Then
                For ii As Integer = 0 To Me.Default230xUnit.GetUpperBound(0)
                    If l.Unit(i).Text = Me.Default230xUnit()(ii) Then
                        l.Unit(i).Text = ""
                        Exit For
                    End If
                Next
            End If
        Next

        Return 1
    End Function

#Region "２Ｌレコーダ周り"
    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="RecordMode"></param>
    ''' <value></value>
    ''' <returns>データの種類</returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            ' Whenever the module is limited to instance data, 103 is returned whatever the mode.
            If IsRecModeInstOnly() Then
                Return 103
            End If

            ' The mode indexes a three-entry table, and -1 means the mode stored in Record. For
            ' example, mode 2 gives 105. A mode outside 0 to 2 raises an index error.
            Return (New Integer() {103, _
                                   104, _
                                   105})(IIf(RecordMode = -1, Record.record_mode, RecordMode))
        End Get
    End Property

    ''' <summary>
    ''' レコーダの設定がインスタンスのみ可能条件か判定
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
        Get
            ' ModuleType 3 or an active pre-heat limits recording to instance data.
            Return (ModuleType = 3) OrElse _
                (Me.LowPower.preheat)
        End Get
    End Property

    ''' <summary>
    ''' 設定チェック(2300のLCDに表示される)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>ComMemCheck内部処理</remarks>
    Public Overrides Function CheckRecord(ByVal s As ModuleRecord.ClassRecordSetting, ByRef msg As String) As Boolean
        '測定-記録　共通条件
        'プレヒート
        If Not Me.LowPower.preheat Then
            ' Only the pre-heat rule is checked, so without pre-heat every record setting passes.
            Return True
        End If

        ' A common interval passes if it is at least the pre-heat time. For example, with
        ' heat_time index 2 (5 s), a 10 s interval passes and a 1 s interval fails and fills msg.
        If Not s.Setting.Common OrElse _
            H2300.GetIntervalSec(s.Setting.CommonInterval) >= Me.PreHeatTime(Me.LowPower.heat_time) Then
            Return True
        End If

        '条件違反がある
        msg = String.Format(My.Resources.Res_Class230x.Res_CheckRecordError1, Me.FullName, Me.PreHeatTime(Me.LowPower.heat_time).ToString + My.Resources.Res_Class230x.Res_sec, H2300.GetRecIntervalString(s.Setting.CommonInterval)) + vbCrLf + _
            My.Resources.Res_Class230x.Res_Note1
        Return False
    End Function

#End Region

#Region "測定メンバー設定の比較"
    ''' <summary>
    ''' 測定系設定の生成
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>ComMemMove,生成時内部処理</remarks>
    Private Function CreateMeasMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting()
        ' Channels are named CH1 to CHn for n equal to the current count. The alarm-filter flag
        ' set below is replaced by the version check at the end.
        Dim n(CH_COUNT_MR6000 - 1) As ModuleMeasMember.ClassMeasMemberSetting
        For i As Integer = 0 To n.GetUpperBound(0)
            n(i) = New ModuleMeasMember.ClassMeasMemberSetting

            With n(i)
                .Name = "CH" + (i + 1).ToString
                .Comment = .Name
                .Enabled = True
                .ScaleEnabled = True            '_MR6000にスケール有り
                .ModuleScale = True
                .ModuleAlarm = True
                .ModuleAlarmOut = True
                .ModuleAlarmFilter = False      'デフォルトは1ch:2300モニタなし 2ch~:2300モニタ有り
                With n(i).Disp
                    .DgtCustomized = False
                    .ScaleMode = 0
                End With
            End With
        Next
        SetMeasMemberSettingDependentUponVersion(n)
        Return n
    End Function

    ''' <summary>
    ''' Version に応じた測定系設定の作成
    ''' </summary>
    ''' <param name="m">測定系設定</param>
    ''' <remarks>ComMemMove[PCのみ],スケールはすべて無変換</remarks>
    Public Sub SetMeasMemberSettingDependentUponVersion(ByVal m() As ModuleMeasMember.ClassMeasMemberSetting)
        '[変数初期化]
        Dim AlarmFilter As Boolean = Me.AlarmFilterEnabled     'アラームフィルタ Ver.2.03.04以降有効

        ' Every channel gets the same flag, taken from the adjusted firmware version.
        For i As Integer = 0 To m.GetUpperBound(0)
            'if true の時、測定-モニタの中にアラームフィルタ
            m(i).ModuleAlarmFilter = AlarmFilter    'Ver.2.03.04以降有効
        Next
    End Sub
#End Region

#Region "２３０ｘ"
    ''' <summary>
    ''' ２３００記録設定からPcの記録設定へ
    ''' </summary>
    ''' <param name="Source"></param>
    ''' <param name="Pc"></param>
    ''' <param name="Member"></param>
    ''' <remarks>GetSetting内部処理</remarks>
    Private Sub ToPCLowPower(ByVal Source As _Module_MR6000.ClassMR6000LowPower, _
                             ByVal Pc As _Module_MR6000.ClassLowPower_MR6000, _
                             ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)

        ' Converts a device image into PC settings, filling Pc and each Member in place.
        ' To2300LowPower does the reverse, and the pair forms the round trip used by
        ' Mask2300LowPower.
        With Source
            Pc.Comment = .Comment
            ' The top bit of moni_mode is kept as a separate flag. For example, &H82 gives mode 2
            ' with RecUseMoniMode True.
            Pc.moni_mode = .moni_mode And Not &H80
            Pc.RecUseMoniMode = (.moni_mode And &H80) <> 0

            For i As Integer = 0 To Member.GetUpperBound(0)

                'Pcデータ作成
                Member(i).IntAlarm.Enabled = False
                ' An alarm_out of 3 is stored as pre-heat on the PC side, with the channel's alarm
                ' output set to 0. Every channel sees the same value, so the last pass through the
                ' loop decides.
                If .alarm_out = 3 Then
                    'アラームバスタイプなら
                    Member(i).IntAlarm.AlarmOut = 0
                    Pc.preheat = True
                Else
                    Member(i).IntAlarm.AlarmOut = .alarm_out
                    Pc.preheat = False
                End If

                '最大積算量
                If Pc.moni_mode = 2 Then
                    ' In mode 2, the alarm high value carries each channel's maximum integration
                    ' value.
                    Pc.MaxInteg(i) = .Alarm(i).HiValue
                ElseIf Pc.moni_mode = 4 Then
                    'クリア時刻
                    Dim tmp As Integer = BitConverter.ToInt32(BitConverter.GetBytes(.Alarm(0).HiValue), 0)
                    ' In mode 4, the bits of channel 0's high value are read as a 32-bit time
                    ' rather than as a float.
                    Pc.IntegResetTime = H2300.ToDate(tmp)
                Else
                    'その他
                    Member(i).IntAlarm.Enabled = H2300.ToVbBool(.alarm_mode(i))
                    'MR6000の場合MAX50ms
                    Dim filt As Integer = .alarm_filter(i)
                    If Me.ModuleType <> 3 Then
                        ' Outside ModuleType 3, m_filter carries the high byte of the filter
                        ' width. For example, alarm_filter 44 and m_filter 1 give 300.
                        filt = filt + (CInt(.m_filter(i)) << 8)
                    End If
                    ' A width of 0 leaves the channel's existing FilterWidth unchanged.
                    If filt > 0 Then
                        Member(i).IntAlarm.FilterWidth = filt
                    End If

                    If Member(i).IntAlarm.Enabled Then
                        Member(i).IntAlarm.LoValue = .Alarm(i).LoValue
                        Member(i).IntAlarm.HiValue = .Alarm(i).HiValue
                    Else
                        ' A disabled alarm gets the widest float range, so it can never trip.
                        Member(i).IntAlarm.LoValue = -FLT_MAX
                        Member(i).IntAlarm.HiValue = FLT_MAX
                    End If
                End If

                'スケール
                If Me.IsScaleOff(i, Source) Then
                    ' An identity scale clears the channel scale. A scale equal to the current one
                    ' is left untouched.
                    Member(i).ClearScale()
                ElseIf Not Me.IsScaleSame(i, Source, Member(i)) Then
                    'すでに外部スケール表示されていた場合はクリアを読み込んだ2300設定に切り替えるためこのように記載されている
                    Member(i).ClearScale()
                    ' A differing device scale becomes an explicit scale, with digits marked as
                    ' customized so SetDefaultDispSetting will not overwrite them.
                    Member(i).Disp.ScaleMode = 1
                    Member(i).Disp.ScaleA = .Scale(i).A
                    Member(i).Disp.ScaleB = .Scale(i).B
                    Member(i).Disp.DgtExpIndex = ModuleValue.ToExpIndex(.scale_exp(i))
                    Member(i).Disp.UnitWithoutExp = .Unit(i).Text
                    Member(i).Disp.DgtCustomized = True
                End If

                Member(i).Comment = .ChComment(i).Text
                Member(i).Enabled = Not H2300.ToVbBool(.ch_not_use(i))

                'Pcデータ作成
                If Pc.preheat Then
                    ' With pre-heat, pt_type(0) holds the heat-time index instead of a per-channel
                    ' type.
                    Pc.heat_time = .pt_type(0)
                Else
                    ' Types outside 0 to 1 are stored as 0.
                    If .pt_type(i) < 0 OrElse .pt_type(i) > 1 Then
                        Pc.pt_type(i) = 0
                    Else
                        Pc.pt_type(i) = .pt_type(i)
                    End If
                End If
                Pc.tc_type(i) = .tc_type(i)
                ' For other module types, m_filter was already folded into FilterWidth above.
                If Me.ModuleType = 3 Then
                    Pc.m_filter(i) = .m_filter(i)
                End If
                Pc.m_range(i) = .m_range(i)
                Pc.threshold(i) = .threshold(i)
            Next

            ' Default display values are filled from the ranges just copied.
            Me.SetDefaultDispSetting(Pc, Member)
        End With
    End Sub

    ''' <summary>
    ''' PCの記録設定から2300の記録設定へ
    ''' </summary>
    ''' <param name="Pc"></param>
    ''' <param name="Member">Nothing なら PC設定から ない場合は測定メンバー設定から読み出し</param>
    ''' <remarks>SendSetting内部処理</remarks>
    Private Function To2300LowPower(ByVal Pc As _Module_MR6000.ClassLowPower_MR6000, _
                                    ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As _Module_MR6000.ClassMR6000LowPower

        ' Builds a new device image from PC settings. Alarm, scale, filter and type fields are
        ' encoded as ToPCLowPower expects to decode them.
        mod_CH_COUNT_MR6000 = CH_COUNT_MR6000
        Dim l As New _Module_MR6000.ClassMR6000LowPower
        With l
            .Comment = Pc.Comment
            .moni_mode = Pc.moni_mode
            ' Sets the top bit again, so &H02 with the flag becomes &H82.
            If Pc.RecUseMoniMode Then
                .moni_mode = .moni_mode Or &H80
            End If

            '合格時アラーム

            .alarm_out = 0
            For i As Integer = 0 To CH_COUNT_MR6000 - 1
                .alarm_mode(i) = H2300.To2300Bool(False)
                If Pc.moni_mode = 2 Then

                    .Alarm(i).HiValue = Pc.MaxInteg(i)

                ElseIf Pc.moni_mode = 4 Then

                    '積算リセット時刻
                    Dim tmp As Integer = H2300.To2300Time(New Date(2000, 1, 1, Pc.IntegResetTime.Hour, Pc.IntegResetTime.Minute, Pc.IntegResetTime.Second))
                    ' Only the time of day is kept on a fixed date, and its four bytes are copied
                    ' into the float field unchanged.
                    H2300.CopyMemory(.Alarm(i).HiValue, tmp, 4)

                Else
                    .alarm_mode(i) = H2300.To2300Bool(Member(i).IntAlarm.Enabled)
                    .Alarm(i).LoValue = Member(i).IntAlarm.LoValue
                    .Alarm(i).HiValue = Member(i).IntAlarm.HiValue
                    ' alarm_out is a single module value, so the value written for the last
                    ' channel in this branch is the one sent.
                    If Pc.preheat Then
                        .alarm_out = 3
                    Else
                        .alarm_out = CType(Member(i).IntAlarm.AlarmOut, Byte)
                    End If
                End If

                If AlarmFilterEnabled Then
                    ' Only the low byte of the width goes here, and only for versions with the
                    ' alarm filter. For example, 300 gives 44.
                    .alarm_filter(i) = (Member(i).IntAlarm.FilterWidth And &HFF)
                Else
                    .alarm_filter(i) = 0
                End If

                ' Without a scale, the identity values are sent, which IsScaleOff recognizes when
                ' they are read back.
                If Member(i).Disp.ScaleMode = 0 Then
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
                If Pc.preheat Then
                    ' With pre-heat, every pass writes the heat-time index into pt_type(0).
                    .pt_type(0) = Pc.heat_time
                Else
                    .pt_type(i) = CType(Pc.pt_type(i), Byte)
                End If
                .tc_type(i) = CType(Pc.tc_type(i), Byte)
                If Me.ModuleType = 3 Then
                    .m_filter(i) = Pc.m_filter(i)
                Else
                    ' The high byte of the width, for example 1 for 300, rides in m_filter for
                    ' module types other than 3.
                    .m_filter(i) = ((Member(i).IntAlarm.FilterWidth >> 8) And &HFF)
                End If

                '以下汎用のため2302~を代表してしまっているが実際はMR6000の場合保存時に無効にされている
                .m_range(i) = Pc.m_range(i)
                .threshold(i) = Pc.threshold(i)
            Next

            '汎用データに代入するため
            If Me.ModuleType = 3 Then
                ' This runs after the loop, so for ModuleType 3 the edge direction overwrites
                ' whatever pt_type(0) received inside it.
                .pt_type(0) = CType(IIf(Pc.Edge2304Hi2Lo, 1, 0), Byte)
            End If
        End With

        Return l
    End Function

    ''' <summary>
    ''' 無関係な情報をマスク(あえてMIMで設定を行って)
    ''' </summary>
    ''' <param name="Org"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Mask2300LowPower(ByVal Org As _Module_MR6000.ClassMR6000LowPower) As _Module_MR6000.ClassMR6000LowPower
        ' Decodes and re-encodes a device image through fresh PC objects, which sets to the PC
        ' defaults every field the PC side does not carry.
        mod_CH_COUNT_MR6000 = CH_COUNT_MR6000
        Dim Pc As New _Module_MR6000.ClassLowPower_MR6000
        Dim Member() As ModuleMeasMember.ClassMeasMemberSetting = CreateMeasMemberSetting()
        ToPCLowPower(Org, Pc, Member)
        Return To2300LowPower(Pc, Member)
    End Function

    ''' <summary>
    ''' スケールは未使用かどうか
    ''' </summary>
    ''' <param name="ChIndex"></param>
    ''' <returns></returns>
    ''' <remarks>ComMemMove内部処理/Check内部処理</remarks>
    Private Function IsScaleOff(ByVal ChIndex As Integer, ByVal l As _Module_MR6000.ClassMR6000LowPower) As Boolean
        ' A unit matching one of the listed default units counts as blank.
        Dim s As String = l.Unit(ChIndex).Text
        For i As Integer = 0 To Me.Default230xUnit.GetUpperBound(0)
            If (s = Me.Default230xUnit()(i)) Then
                s = ""
                Exit For
            End If
        Next
        ' A scale counts as off only when A is 1, B is 0, the exponent is 0 and the unit is blank.
        Return (l.Scale(ChIndex).A = 1.0F And _
                l.Scale(ChIndex).B = 0.0F And _
                l.scale_exp(ChIndex) = 0 And _
                s = "")
    End Function

    ''' <summary>
    ''' 2300スケールと測定メンバ設定のスケールが同一かどうか
    ''' </summary>
    ''' <param name="ChIndex"></param>
    ''' <param name="l"></param>
    ''' <param name="Member"></param>
    ''' <returns></returns>
    ''' <remarks>ComMemMove内部処理</remarks>
    Private Function IsScaleSame(ByVal ChIndex As Integer, _
                                 ByVal l As _Module_MR6000.ClassMR6000LowPower, _
                                 ByVal Member As ModuleMeasMember.ClassMeasMemberSetting) As Boolean
        With Member
            ' The floats are compared exactly, and a channel without a scale never counts as the
            ' same.
            Return (.Disp.ScaleMode <> 0 And _
                    .Disp.ScaleA = l.Scale(ChIndex).A And _
                    .Disp.ScaleB = l.Scale(ChIndex).B And _
                    .Disp.DgtExpIndex = ModuleValue.ToExpIndex(l.scale_exp(ChIndex)) And _
                    .Disp.UnitWithoutExp = l.Unit(ChIndex).Text)
        End With
    End Function

    ''' <summary>
    ''' デフォルト 表示設定
    ''' </summary>
    ''' <param name="l"></param>
    ''' <param name="Member"></param>
    ''' <remarks>ComMemCheck[PCのみ]/ComMemMove内部処理</remarks>
    Public Sub SetDefaultDispSetting(ByVal l As _Module_MR6000.ClassLowPower_MR6000, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)
        ' The defaults are always refreshed. The current unit follows the default only without a
        ' scale, and the digits follow it only if they are not customized.
        For i As Integer = 0 To Member.GetUpperBound(0)
            Dim UnitWithoutExp As String = Nothing
            Dim DgtNum As Integer
            Dim DgtExpIndex As Integer
            Me.GetDefaultDispSetting(i, l.m_range(i), UnitWithoutExp, DgtNum, DgtExpIndex)
            With Member(i).Disp
                .DefUnitWithoutExp = UnitWithoutExp
                .DefDgtNum = DgtNum
                .DefDgtExpIndex = DgtExpIndex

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

    'Ver.2.01.06で追加 MM上の測定メンバー設定ダイヤログで
    '測定データタブ内の列メンバデータタイプをクリックした時にその項目がデフォルトになります
    'Ver2.02.01で追加 測定データタブ内の列メンバデータタイプをクリックした時にその項目がデフォルトになります
    Private Sub GetDefaultDispSetting(ByVal ChIndex As Integer, ByVal Range2305 As Integer, _
                                  ByRef UnitWithoutExp As String, ByRef DgtNum As Integer, ByRef DgtExpIndex As Integer)
        Dim ModuleType As Integer = Me.ModuleType

        ' The unit comes from this module's own channel array at the same index, not from the
        ' array passed to SetDefaultDispSetting.
        UnitWithoutExp = MeasMemberSetting(ChIndex).Unit
        DgtNum = 1
        DgtExpIndex = ModuleValue.ToExpIndex(0)
    End Sub

    ''' <summary>
    ''' デフォルト値として定義された単位(2300と互換処理用)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Default230xUnit() As String()
        ' RecvFrom2300_LowPower and IsScaleOff both compare unit text against this list.
        Return {"Default230xUnit"}
    End Function

    ''' <summary>
    ''' デフォルト値として定義されたコメント(2300と互換処理用)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Default230xComment() As String()
        ' RecvFrom2300_LowPower compares the device comment against this list.
        Return {"Default230xComment"}
    End Function
#End Region

#Region "初期化関連"
    Private Sub SetDefaultValue(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        ' Model, serial and the module comment all come from the system manager.
        Me.Model = Me.GetSystemManager.GetModelName
        Me.Serial = Me.GetSystemManager.GetSerialName
        Me.LowPower.Comment = Me.GetSystemManager.GetDefaultModuleComment
        ' The internal ID is derived from the hash of the default module comment string.
        Dim name_hashcode As Long = Me.GetSystemManager.GetDefaultModuleComment.GetHashCode()
        Me.SetInternalID(name_hashcode)
        '測定メンバーデフォルト
        For i As Integer = 0 To Me.MeasMemberSetting.Length - 1
            ' Each channel gets its comment, name and unit from the system manager, one digit at
            ' exponent 0, and a disabled alarm with the widest float bounds.
            Me.MeasMemberSetting(i).Comment = Me.GetSystemManager.GetDefaultChComment(i)
            Me.MeasMemberSetting(i).Name = Me.GetSystemManager.GetDefaultChId(i)
            Me.MeasMemberSetting(i).Disp.UnitWithoutExp = Me.GetSystemManager().GetDefaultUnit(i)
            Me.MeasMemberSetting(i).Disp.DgtNum = 1
            Me.MeasMemberSetting(i).Disp.DgtExpIndex = ModuleValue.ToExpIndex(0)
            Me.MeasMemberSetting(i).Alarm.Enabled = False
            Me.MeasMemberSetting(i).Alarm.HiValue = FLT_MAX
            Me.MeasMemberSetting(i).Alarm.LoValue = -FLT_MAX
        Next
    End Sub
#End Region
End Class
