' Wraps one multi-channel power meter module as a Class_PowerMeterBase subclass. It keeps its
' settings in two forms: the PC-side ClassLowPower_PQ3198 plus a per-channel
' ClassMeasMemberSetting array, and the device-side ClassPQ3198LowPower record. ToPCLowPower and
' To2300LowPower convert between the two forms. Settings are loaded from or saved to an XML file
' through the manager, and sent to, read from or compared with the real module through the parent
' com module. The channel count in m_CH_COUNT_PQ3198 is mirrored into the module-wide
' _Module_PQ3198.mod_CH_COUNT_PQ3198, which is refreshed before each device record is built.
Option Strict On
Option Explicit On
Option Infer Off

Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge

#Region "Class_PQ3198"
#Region "Class_PQ3198"
Public Class Class_PQ3198
    Inherits Class_PowerMeterBase

#Region "Variable & Property"
    ''' <summary>
    ''' PC-side module settings. They are created in the constructor or replaced by LoadFile and
    ''' SetSetting, and read by every conversion method.
    ''' </summary>
    Private LowPower As _Module_PQ3198.ClassLowPower_PQ3198
    Private m_CH_COUNT_PQ3198 As Integer = 1
    Private Property CH_COUNT_PQ3198() As Integer
        Get
            Return m_CH_COUNT_PQ3198
        End Get
        Set(ByVal Value As Integer)
            ' The setter pushes the count to the shared module field and to the system manager
            ' before keeping it locally, so all three stay equal after any assignment.
            _Module_PQ3198.mod_CH_COUNT_PQ3198 = Value
            SystemManager.SetChCountModel(ComID, ModuleID, Value)
            m_CH_COUNT_PQ3198 = Value
        End Set
    End Property
    Private m_ModelName As String
    Public Property Model() As String
        Get
            Return m_ModelName
        End Get
        Set(ByVal value As String)
            m_ModelName = value
        End Set
    End Property
    Private m_Serial As String
    Public Property Serial() As String
        Get
            Return m_Serial
        End Get
        Set(ByVal value As String)
            m_Serial = value
        End Set
    End Property
#End Region

    '================================================================
    ' Constructor
    '================================================================
#Region "Constructor"
    Public Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)
        ' The channel count must be set before LoadFile or CreateMeasMemberSetting runs, because
        ' both size or validate the per-channel array against it.
        CH_COUNT_PQ3198 = Manager.GetSystemManager.GetChCountModel(ComModule.ComID, ModuleID)
        ' For an existing module with a settings file, a successful load ends construction. A
        ' failed load falls through and builds fresh default settings instead.
        If (fNewCreate = False) AndAlso (MyManager.IsExistXmlSettingFile(Me) <> False) Then
            If (LoadFile() <> False) Then
                Exit Sub
            End If
            fNewCreate = True
        End If
        '------------------------
        ' Create New Setting.
        '------------------------
        LowPower = New _Module_PQ3198.ClassLowPower_PQ3198
        ' An empty device record is converted once, so the PC settings and channel array start
        ' from the same values a blank device record would give.
        Dim tmp_LowPower As New _Module_PQ3198.ClassPQ3198LowPower
        MeasMemberSetting = CreateMeasMemberSetting()
        ToPCLowPower(tmp_LowPower, LowPower, MeasMemberSetting)
        SetDefaultValue(Manager, ModuleType, ModuleID, ComModule, fNewCreate)
        '=========================================
        ' Set DispMember's User Settings.
        '=========================================
        SetMeasMember(MeasMemberSetting)
    End Sub

    Protected Overloads Overrides Sub DisposeFunc()
        MyBase.DisposeFunc()
    End Sub

    Protected Overrides Sub RemoveFunc()
        MyBase.RemoveFunc()
    End Sub
#End Region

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

    '----------------------
    ' アラームフィルタ
    '----------------------
    Private ReadOnly Property AlarmFilterEnabled() As Boolean
        Get
            ' Versions of 900 or more are shifted down by 700 before comparing. For example, 936
            ' becomes 236, which passes the 234 threshold, while 230 stays 230 and fails it.
            Dim ver As Integer = Me.Version
            If ver >= 900 Then
                ver = ver - 700
            End If
            Return (ver >= 234)
        End Get
    End Property

    ReadOnly Property PreHeatEnabled() As Boolean
        Get
            ' Uses the same version shift as AlarmFilterEnabled, with a threshold of 237. For
            ' example, 937 becomes 237 and enables preheat.
            Dim ver As Integer = Me.Version
            If ver >= 900 Then
                ver = ver - 700
            End If
            Return (ver >= 237)
        End Get
    End Property

    ''' <summary>
    ''' Maps a preheat index to seconds (CheckRecord appends the seconds unit). Index 0 to 5 gives
    ''' 1, 2, 5, 10, 30 or 60, and any other index gives 0.
    ''' </summary>
    Public Function PreHeatTime(ByVal item As Integer) As Integer
        Dim times() As Integer = {1, 2, 5, 10, 30, 60}
        If (0 <= item) AndAlso (item < times.Length) Then
            Return times(item)
        End If
        Return 0
    End Function

    Public ReadOnly Property IsEnabledVersion2304EdgeSelect() As Boolean
        Get
            ' Uses the same version shift, with a threshold of 245. For example, 945 becomes 245
            ' and enables the feature.
            Dim ver As Integer = Me.Version
            If ver >= 900 Then
                ver = ver - 700
            End If
            Return (ver >= 245)
        End Get
    End Property

    '----------------------------------------------------
    ' Load and Set Setting.
    '----------------------------------------------------
#Region "Load and Set Setting."
    '****************************************************
    ' Save Setting File.
    '****************************************************
    Public Overrides Function SaveFile() As Boolean
        ' 互換性を確保するため，
        ' バージョンに応じて MeasMemberSetting を書き換える。
        SetMeasMemberSettingDependentUponVersion(MeasMemberSetting)

        ' The saved structure bundles identity, PC settings, record settings and channel array.
        ' LoadFile expects the same shape back.
        Dim p As New _Module_PQ3198.StructSavePQ3198
        p.Identity = Identity
        p.LowPower = LowPower
        p.Record = Record
        p.MemberSetting = MeasMemberSetting
        Return MyManager.SerializeSetting(Me, p)
    End Function

    '****************************************************
    ' Load Setting File.
    '****************************************************
    Public Overrides Function LoadFile() As Boolean
        ' The current record is kept so that a failed load can put it back, since Record may
        ' already have been overwritten from the file.
        Dim PrevRecord As H2300.ClassRecord = Me.Record
        Dim p As Object = (MyManager.DeserializeSetting(Me, GetType(_Module_PQ3198.StructSavePQ3198)))
        If p IsNot Nothing Then
            Try
                ' The channel count is taken from the saved array length, so a file written with a
                ' different count resizes the module before the rest is read.
                CH_COUNT_PQ3198 = CType(p, _Module_PQ3198.StructSavePQ3198).MemberSetting.Length
                With CType(p, _Module_PQ3198.StructSavePQ3198)
                    If (Not .Identity Is Nothing) Then
                        Identity = .Identity
                    End If
                    LowPower = .LowPower
                    Record = .Record
                    MeasMemberSetting = .MemberSetting
                    ' All three parts must be present and the array bound must equal count minus
                    ' one. Otherwise the load is treated as a file error.
                    If (Not Record Is Nothing) AndAlso _
                       (Not LowPower Is Nothing) AndAlso _
                       (MeasMemberSetting IsNot Nothing) AndAlso (MeasMemberSetting.GetUpperBound(0) = CH_COUNT_PQ3198 - 1) Then
                        ' 互換性を確保する ******
                        SetMeasMemberSettingDependentUponVersion(MeasMemberSetting)
                    Else
                        GoTo LoadError
                    End If
                End With
            Catch ex As Exception
                GoTo LoadError
            End Try
            ' Display members are refreshed only after every field has loaded successfully.
            SetMeasMember(MeasMemberSetting)
            Return True
        End If
LoadError:
        ' On any failure the record is restored, and an error message names the module by parent
        ' and own ID. For example, parent 3 and ID 5 format as "03" and "-05".
        Me.Record = PrevRecord
        MessageBox.Show(String.Format(My.Resources.Res_Class230x.Res_SettingFileError, Parent.ID.ToString("00"), ID.ToString("-00")))
        Return False
    End Function

    ''' <summary>
    ''' Hands out deep copies of the record, the PC settings and each channel setting, so edits made
    ''' by the caller never reach this module.
    ''' </summary>
    Public Overloads Sub GetSetting(ByRef r As H2300.ClassRecord, ByRef l As Module230x.ClassLowPower, ByRef m() As ModuleMeasMember.ClassMeasMemberSetting)
        r = Record.Clone
        l = CType(LowPower.Clone, _Module_PQ3198.ClassLowPower_PQ3198)
        Dim tmp(MeasMemberSetting.GetUpperBound(0)) As ModuleMeasMember.ClassMeasMemberSetting
        Dim i As Integer
        For i = 0 To tmp.GetUpperBound(0)
            tmp(i) = MeasMemberSetting(i).Clone()
        Next
        m = tmp
    End Sub 'GetSetting


    ''' <summary>
    ''' Copies one entry of m into each slot of the existing channel array, so m needs at least as
    ''' many entries as this module has channels. Extra entries are ignored.
    ''' </summary>
    Public Overloads Sub SetSetting(ByVal r As H2300.ClassRecord, ByVal l As Module230x.ClassLowPower, ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, ByVal ModuleID As Integer)
        SetModuleID(ModuleID)
        Record = r.Clone()
        LowPower = CType(l.Clone(), _Module_PQ3198.ClassLowPower_PQ3198)
        Dim i As Integer
        For i = 0 To MeasMemberSetting.GetUpperBound(0)
            MeasMemberSetting(i) = m(i).Clone()
        Next
        ' 2009.7.3 適切なデフォルト値を設定する。
        SetDefaultDispSetting(LowPower, MeasMemberSetting)
        SetMeasMember(MeasMemberSetting)
    End Sub

    Protected Overrides Function ShowSettingFormFunc() As System.Windows.Forms.DialogResult
        Return ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function
#End Region

#Region "Send and Recv Setting."
    Protected Overrides Function _GetListOfModuleSettings() As List(Of H2300.I2300ClassData)
        Dim list As New List(Of H2300.I2300ClassData)
        ' Exactly one device record is reported, built from the current PC settings.
        list.Add(To2300LowPower(LowPower, MeasMemberSetting))
        Return list
    End Function

    Protected Overrides Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As List(Of Byte), ByVal InstIDList As List(Of Byte))
        ' Adds one class ID and one instance ID, matching the single record returned by
        ' _GetListOfModuleSettings.
        ClassIDList.Add(&H8D)
        InstIDList.Add(&H1)
    End Sub


    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        ' A status of 1 means success. Any other base status is returned as is, and this module's
        ' own record is not sent.
        Dim stat As Integer = MyBase.FuncSendSetting(CommRes)
        If (stat <> 1) Then
            Return stat
        Else
            ' PQ3198(LowPower)
            stat = SendTo2300_LowPower(CommRes, LowPower, MeasMemberSetting)
        End If
        Return stat
    End Function

    Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
        ' Compares the device record with the PC settings. When they differ, the direction flag
        ' decides whether the PC is pushed to the device or the PC is updated from it. fResultSame
        ' is only ever set to False here.
        Dim stat As Integer = MyBase.SettingCheck(CommRes, fToPC, fResultSame)
        If (stat <> 1) Then
            Return stat
        Else
            ' PQ3198(LowPower)
            _Module_PQ3198.mod_CH_COUNT_PQ3198 = CH_COUNT_PQ3198
            Dim cl As New _Module_PQ3198.ClassPQ3198LowPower
            stat = RecvFrom2300_LowPower(CommRes, cl)
            If (stat <> 1) Then
                Return stat
            Else
                ' Convert PC Data to H2300 format.
                Dim PcSet2300Format As _Module_PQ3198.ClassPQ3198LowPower = To2300LowPower(LowPower, MeasMemberSetting)
                ' Mask Unused Field. 
                cl = Mask2300LowPower(cl)
                ' Compare PcSet2300Format with cl.
                If (H2300.CompMemory(cl, PcSet2300Format) = False) Then
                    fResultSame = False
                    If (fToPC <> False) Then
                        ' PC->Target
                        stat = SendTo2300_LowPower(CommRes, LowPower, MeasMemberSetting)
                        If (stat <> 1) Then
                            Return stat
                        End If
                    Else
                        ' PC<-Target
                        ToPCLowPower(cl, LowPower, MeasMemberSetting)
                        SetMeasMember(MeasMemberSetting)
                    End If
                End If
            End If
        End If
        ' Reaching the end means every step returned 1, so the check as a whole reports success.
        SettingCheck = 1
    End Function 'SettingCheck

    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        ' Reads the device record after the base class succeeds and overwrites the PC settings
        ' with it. Failure codes from either read are passed back unchanged.
        Dim stat As Integer = MyBase.GetSettingFromRealModule(CommRes)
        If (stat <> 1) Then
            Return stat
        Else
            ' PQ3198(LowPower)
            _Module_PQ3198.mod_CH_COUNT_PQ3198 = CH_COUNT_PQ3198
            Dim cl As New _Module_PQ3198.ClassPQ3198LowPower
            stat = RecvFrom2300_LowPower(CommRes, cl)
            If (stat <> 1) Then
                Return stat
            Else
                ToPCLowPower(cl, LowPower, MeasMemberSetting)
                SetMeasMember(MeasMemberSetting)
            End If
        End If
        Return stat
    End Function


    ' --- Low Power Class ---
    Private Function SendTo2300_LowPower(ByVal CommRes As Object, ByVal pcl As _Module_PQ3198.ClassLowPower_PQ3198, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Integer
        ' Converts the PC settings and writes the whole record to this module ID, with instance 1,
        ' through the parent com module.
        Dim l As _Module_PQ3198.ClassPQ3198LowPower = To2300LowPower(pcl, Member)
        Return CType(Parent, H2300.I2300ComModule).SetAttributeAll(CommRes, l, ModuleID, 1)
    End Function

    ''' <summary>
    ''' Returns 1 and a device record in l. In simulation mode the record is built from the current
    ''' PC settings, so a later comparison always matches.
    ''' </summary>
    Private Function RecvFrom2300_LowPower(ByVal CommRes As Object, ByRef l As _Module_PQ3198.ClassPQ3198LowPower) As Integer
        Dim stat As Integer
        Dim tmp As H2300.I2300ClassData = CType(l, H2300.I2300ClassData)
        If (ModuleSystem.SIMULATION <> False) Then
            l = To2300LowPower(LowPower, MeasMemberSetting)
            stat = 1
        Else
            ' Reads all attributes into the object l already referred to, then casts the result
            ' back into l.
            stat = CType(Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, tmp, ModuleID, 1)
            If (stat <> 1) Then
                Return stat
            Else
                l = CType(tmp, _Module_PQ3198.ClassPQ3198LowPower)
                Dim i As Integer
                ' Replace default comment and unit.
                For i = 0 To Default230xComment.GetUpperBound(0)
                    If l.Comment = Default230xComment()(i) Then
                        l.Comment = SysDefine.GetDefaultModuleName(ModuleType)
                        Exit For
                    End If
                Next
                ' On channels whose scaling counts as off, a factory-default unit is blanked, so
                ' it is not taken as a user-defined scaled unit.
                For i = 0 To CH_COUNT_PQ3198 - 1
                    If IsScaleOff(i, l) Then
                        Dim s As Integer
                        For s = 0 To Default230xUnit.GetUpperBound(0)
                            If l.Unit(i).Text = Default230xUnit()(s) Then
                                l.Unit(i).Text = ""
                                Exit For
                            End If
                        Next
                    End If
                Next
                stat = 1
            End If
        End If
        Return stat
    End Function
#End Region

#Region "Record Setting"

    Public Overrides ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            ' Instantaneous-only recording always uses one fixed class ID. Otherwise the record
            ' mode indexes the three-entry table.
            If IsRecModeInstOnly Then
                Return 103 ' PQ3198(Inst)
            Else
                Dim recID() As Integer = {103, &H68, &H69}
                ' A RecordMode of -1 means the stored record mode is used. Either value must be 0
                ' to 2 to index recID.
                Return recID(CInt(IIf(RecordMode = -1, Record.record_mode, RecordMode)))
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
        Get
            ' Module type 3, or preheat being on, forces instantaneous-only recording.
            Return (ModuleType = 3) OrElse LowPower.preheat
        End Get
    End Property

    ''' <summary>
    ''' Without preheat any record setting passes. With preheat, a common interval shorter than the
    ''' preheat time is rejected with a message. For example, heat_time 3 gives 10 s, so a 5 s
    ''' common interval fails.
    ''' </summary>
    Public Overrides Function CheckRecord(ByVal s As ModuleRecord.ClassRecordSetting, ByRef msg As String) As Boolean
        If (LowPower.preheat = False) Then
            Return True
        End If
        With s.Setting
            If .Common AndAlso H2300.GetIntervalSec(.CommonInterval) < PreHeatTime(LowPower.heat_time) Then
                msg = String.Format(My.Resources.Res_Class230x.Res_CheckRecordError1, FullName, _
                                    PreHeatTime(LowPower.heat_time).ToString & My.Resources.Res_Class230x.Res_sec, _
                                    H2300.GetRecIntervalString()(.CommonInterval)) & vbCrLf & My.Resources.Res_Class230x.Res_Note1
                Return False
            End If
        End With
        Return True
    End Function
#End Region

    '----------------------------------------------------
    ' Convert Data Style.
    '----------------------------------------------------
#Region "Convert Data Style."
#Region "Low Power Class."
    '****************************************************
    ' Create MeasMember Setting.
    '****************************************************
    Private Function CreateMeasMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting()
        Dim tmp_m() As ModuleMeasMember.ClassMeasMemberSetting
        ' One channel entry is created per channel. For example, a count of 3 gives entries named
        ' CH1, CH2 and CH3, each with its comment equal to its name.
        ReDim tmp_m(CH_COUNT_PQ3198 - 1)
        Dim i As Integer
        For i = 0 To tmp_m.GetUpperBound(0)
            tmp_m(i) = New ModuleMeasMember.ClassMeasMemberSetting()
            With tmp_m(i)
                .Name = "CH" & (i + 1).ToString
                .Comment = .Name
                .Enabled = True

                .ScaleEnabled = True
                .ModuleScale = True
                .ModuleAlarm = True
                .ModuleAlarmOut = True
                .ModuleAlarmFilter = False

                With tmp_m(i).Disp
                    .DgtCustomized = False
                    .ScaleMode = 0 'Not Scaling.
                End With
            End With
        Next
        ' The alarm filter flag is finally set from the module version, overriding the False set
        ' above.
        SetMeasMemberSettingDependentUponVersion(tmp_m)
        Return (tmp_m)
    End Function

    ''' <summary>
    ''' Sets the module alarm filter flag on every entry to the same version-based value. SaveFile
    ''' and LoadFile call it so stored settings match the module version.
    ''' </summary>
    Public Sub SetMeasMemberSettingDependentUponVersion(ByVal m() As ModuleMeasMember.ClassMeasMemberSetting)
        Dim enabled As Boolean = AlarmFilterEnabled
        For i As Integer = 0 To m.GetUpperBound(0)
            m(i).ModuleAlarmFilter = enabled
        Next
    End Sub

    '****************************************************
    ' To PC Low Power.
    '****************************************************
    Private Sub ToPCLowPower(ByVal Source As _Module_PQ3198.ClassPQ3198LowPower, ByVal Pc As _Module_PQ3198.ClassLowPower_PQ3198, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)
        With Source
            Pc.Comment = .Comment
            ' The top bit of the device mode is split off into a separate flag. For example, &H82
            ' gives mode 2 with RecUseMoniMode True.
            Pc.moni_mode = CInt(.moni_mode And &H7F) ' 最上位ビットの rec_moni_mode を抜く
            Pc.RecUseMoniMode = ((.moni_mode And &H80) <> 0)

            Dim iCh As Integer
            For iCh = 0 To Member.GetUpperBound(0)
                Member(iCh).IntAlarm.Enabled = False
                ' An alarm output value of 3 marks preheat, so the channel alarm output is reset
                ' to 0. Preheat is re-set for every channel from the same device byte.
                If .alarm_out = 3 Then
                    Member(iCh).IntAlarm.AlarmOut = 0
                    Pc.preheat = True
                Else
                    Member(iCh).IntAlarm.AlarmOut = .alarm_out
                    Pc.preheat = False
                End If
                ' In mode 2 the high alarm value holds a maximum integration value rather than an
                ' alarm limit.
                If Pc.moni_mode = 2 Then
                    Pc.MaxInteg(iCh) = .Alarm(iCh).HiValue
                ElseIf Pc.moni_mode = 4 Then
                    ' モニタ最終時刻のリセット
                    Dim sec2000 As Integer = System.BitConverter.ToInt32(System.BitConverter.GetBytes(.Alarm(0).HiValue), 0)
                    Pc.IntegResetTime = H2300.ToDate(sec2000)
                Else
                    ' Only outside modes 2 and 4 are the alarm fields real alarm settings.
                    Member(iCh).IntAlarm.Enabled = H2300.ToVbBool(.alarm_mode(iCh))
                    ' 2009.11.18 バージョン 3.00 未満の仕様ではフィルタが使用できないことの対策
                    Dim filter As Integer = .alarm_filter(iCh)
                    If ModuleType <> 3 Then
                        ' For module types other than 3, the filter width is split across two
                        ' bytes. For example, alarm_filter 16 and m_filter 1 combine to 16 + 256 =
                        ' 272.
                        filter = filter + (CInt(Source.m_filter(iCh)) << 8)
                    End If
                    ' A zero filter leaves the channel's existing FilterWidth as it was.
                    If filter > 0 Then
                        Member(iCh).IntAlarm.FilterWidth = filter
                    End If
                    If Member(iCh).IntAlarm.Enabled Then
                        Member(iCh).IntAlarm.LoValue = .Alarm(iCh).LoValue  ' Low Alarm  Value
                        Member(iCh).IntAlarm.HiValue = .Alarm(iCh).HiValue  ' High Alarm Value
                    Else
                        ' A disabled alarm is widened to the full float range, so no value can
                        ' trip it.
                        Member(iCh).IntAlarm.LoValue = -FLT_MAX ' Low Alarm  Value
                        Member(iCh).IntAlarm.HiValue = FLT_MAX ' High Alarm Value
                    End If
                End If
                ' Scale
                If IsScaleOff(iCh, Source) Then
                    ' この chはスケーリングオフとみなす。
                    Member(iCh).ClearScale()
                ElseIf Not IsScaleSame(iCh, Source, Member(iCh)) Then
                    ' スケーリングの式と ClassMeasMemberSetting の表示設定が異なる
                    ' Scale
                    Member(iCh).ClearScale()
                    Member(iCh).Disp.ScaleMode = 1 ' Set Scaling On.
                    Member(iCh).Disp.ScaleA = .Scale(iCh).A
                    Member(iCh).Disp.ScaleB = .Scale(iCh).B
                    Member(iCh).Disp.DgtExpIndex = ModuleValue.ToExpIndex(.scale_exp(iCh))
                    Member(iCh).Disp.UnitWithoutExp = .Unit(iCh).Text
                    Member(iCh).Disp.DgtCustomized = True
                End If
                Member(iCh).Comment = .ChComment(iCh).Text
                Member(iCh).Enabled = Not H2300.ToVbBool(.ch_not_use(iCh))

                ' During preheat, pt_type(0) carries the preheat time index, so per-channel
                ' pt_type values are not taken over.
                If Pc.preheat Then
                    ' 事前加熱中，pt_type は事前加熱時間の状態を示しているだけなので使えない。
                    Pc.heat_time = .pt_type(0)
                Else
                    ' Values outside 0 to 1 are coerced to 0.
                    If CInt(.pt_type(iCh)) < 0 OrElse _
                       CInt(.pt_type(iCh)) > 1 Then
                        Pc.pt_type(iCh) = 0
                    Else
                        Pc.pt_type(iCh) = CInt(.pt_type(iCh))
                    End If
                End If
                Pc.tc_type(iCh) = CInt(.tc_type(iCh))
                ' 2009.11.18 バージョン 3.00 未満の仕様では m_filter が使用できないことの対策
                If ModuleType = 3 Then
                    Pc.m_filter(iCh) = CInt(.m_filter(iCh))
                End If
                Pc.m_range(iCh) = CInt(.m_range(iCh))
                Pc.threshold(iCh) = CInt(.threshold(iCh))

            Next
            ' For module type 3, pt_type(0) holds the edge direction instead, and any non-zero
            ' value means high-to-low.
            If ModuleType = 3 Then
                ' pt_type(0) に Edge情報が入っている．
                Pc.Edge2304Hi2Lo = (.pt_type(0) <> 0)
            End If
        End With
        ' Default units and digits are recomputed after conversion, so unscaled channels show the
        ' default display again.
        SetDefaultDispSetting(Pc, Member)
    End Sub

    '****************************************************
    ' To H2300 Low Power.
    '****************************************************
    Private Function To2300LowPower(ByVal Pc As _Module_PQ3198.ClassLowPower_PQ3198, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As _Module_PQ3198.ClassPQ3198LowPower
        ' The module-wide count is refreshed before building the record.
        _Module_PQ3198.mod_CH_COUNT_PQ3198 = CH_COUNT_PQ3198
        Dim l As New _Module_PQ3198.ClassPQ3198LowPower
        With l
            .Comment = Pc.Comment
            .moni_mode = CByte(Pc.moni_mode)
            If Pc.RecUseMoniMode Then
                ' The record-mode flag goes into the top bit, the reverse of the split done in
                ' ToPCLowPower.
                .moni_mode = CByte(.moni_mode Or &H80UI) ' .moni_mode の最上位ビットに rec_moni_mode を転記
            End If
            ' alarm_out starts at 0 and, outside modes 2 and 4, is rewritten for each channel. The
            ' byte that remains comes from the last channel, or is 3 during preheat.
            .alarm_out = 0 ' Clear AlarmOut.

            Dim iCh As Integer
            For iCh = 0 To CH_COUNT_PQ3198 - 1
                ' 2009.10.1 PQ3198 アラームモード変更。
                .alarm_mode(iCh) = H2300.To2300Bool(False)
                If Pc.moni_mode = 2 Then
                    .Alarm(iCh).HiValue = CSng(Pc.MaxInteg(iCh))
                ElseIf Pc.moni_mode = 4 Then
                    ' モニタ最終時刻のリセット
                    Dim sec2000 As Integer
                    With Pc.IntegResetTime
                        ' Only the time of day is kept, placed on a fixed date. Its integer
                        ' seconds are then copied bit for bit into the float high-alarm field.
                        sec2000 = H2300.To2300Time(New Date(2000, 1, 1, .Hour, .Minute, .Second))
                    End With
                    H2300.CopyMemory(.Alarm(iCh).HiValue, sec2000, 4)
                Else
                    .alarm_mode(iCh) = H2300.To2300Bool(Member(iCh).IntAlarm.Enabled)
                    .Alarm(iCh).LoValue = Member(iCh).IntAlarm.LoValue
                    .Alarm(iCh).HiValue = Member(iCh).IntAlarm.HiValue
                    If Pc.preheat Then
                        .alarm_out = 3
                    Else
                        .alarm_out = CByte(Member(iCh).IntAlarm.AlarmOut)
                    End If
                End If

                If AlarmFilterEnabled Then
                    ' アラームフィルタの下位バイトは alarm_filter に格納する。
                    .alarm_filter(iCh) = CByte(Member(iCh).IntAlarm.FilterWidth And &HFFS)
                Else
                    .alarm_filter(iCh) = 0
                End If

                ' Unscaled channels are written as the identity scale with no unit, which
                ' IsScaleOff recognises when the record is read back.
                If Member(iCh).Disp.ScaleMode = 0 Then
                    .Scale(iCh).A = 1
                    .Scale(iCh).B = 0
                    .scale_exp(iCh) = 0
                    .Unit(iCh).Text = ""
                Else
                    ' Scale
                    .Scale(iCh).A = Member(iCh).Disp.ScaleA
                    .Scale(iCh).B = Member(iCh).Disp.ScaleB
                    .scale_exp(iCh) = ModuleValue.ToExpRealB(Member(iCh).Disp.DgtExpIndex)
                    .Unit(iCh).Text = Member(iCh).Disp.UnitWithoutExp
                End If

                .ch_not_use(iCh) = H2300.To2300Bool(Not Member(iCh).Enabled)
                .ChComment(iCh).Text = Member(iCh).Comment

                ' PQ3198(Setting)
                If Pc.preheat Then
                    ' 事前加熱期間中は pt_type[0] に 事前加熱時間が入る
                    .pt_type(0) = CByte(Pc.heat_time)
                Else
                    .pt_type(iCh) = CByte(Pc.pt_type(iCh))
                End If
                .tc_type(iCh) = CByte(Pc.tc_type(iCh))

                If ModuleType = 3 Then
                    ' PQ3198の時
                    .m_filter(iCh) = CByte(Pc.m_filter(iCh))
                Else
                    ' PQ3198以外の時、m_filterにAlarmFilterWidthの上位バイトを格納
                    .m_filter(iCh) = CByte(&HFFS And Member(iCh).IntAlarm.FilterWidth >> 8)
                End If


                .m_range(iCh) = CByte(Pc.m_range(iCh))
                .threshold(iCh) = CByte(Pc.threshold(iCh))

            Next
            ' For module type 3, after the loop, the edge flag takes over pt_type(0), replacing
            ' anything the loop wrote there.
            If ModuleType = 3 Then
                ' pt_type に Edge情報を入れる必要がある．
                .pt_type(0) = CByte(IIf(Pc.Edge2304Hi2Lo, 1, 0))
            End If
        End With
        Return l
    End Function

    '****************************************************
    ' Mask 2300 Low Power.
    '****************************************************
    Private Function Mask2300LowPower(ByVal Org As _Module_PQ3198.ClassPQ3198LowPower) As _Module_PQ3198.ClassPQ3198LowPower
        ' Temporary Class.
        _Module_PQ3198.mod_CH_COUNT_PQ3198 = CH_COUNT_PQ3198
        ' Temporary settings are used so that the round trip leaves this module's own state
        ' untouched.
        Dim tmpPcLp As New _Module_PQ3198.ClassLowPower_PQ3198
        Dim tmpMeasSet() As ModuleMeasMember.ClassMeasMemberSetting = CreateMeasMemberSetting()
        ToPCLowPower(Org, tmpPcLp, tmpMeasSet)
        Return To2300LowPower(tmpPcLp, tmpMeasSet)
    End Function

#End Region

#Region "Member Value's Setting Function."
    ''' <summary>
    ''' Scaling counts as off when A is 1, B is 0, the exponent is 0 and the unit is blank or a
    ''' factory default. All four checks are always evaluated, because And does not short-circuit.
    ''' </summary>
    Private Function IsScaleOff(ByVal ChIndex As Integer, ByVal l As _Module_PQ3198.ClassPQ3198LowPower) As Boolean
        Dim unit As String = l.Unit(ChIndex).Text
        Dim i As Integer
        'unit欄に出荷時の単位が入っていたらそれを空白に書き換える
        For i = 0 To Default230xUnit.GetUpperBound(0)
            If unit = Default230xUnit()(i) Then
                unit = ""
                Exit For
            End If
        Next
        Return (l.Scale(ChIndex).A = 1 And _
                l.Scale(ChIndex).B = 0 And _
                l.scale_exp(ChIndex) = 0 And _
                unit = "")
    End Function

    ''' <summary>
    ''' Scaling counts as the same only when display scaling is on and A, B, exponent index and unit
    ''' all equal the device values.
    ''' </summary>
    Private Function IsScaleSame(ByVal ChIndex As Integer, ByVal l As _Module_PQ3198.ClassPQ3198LowPower, ByVal Member As ModuleMeasMember.ClassMeasMemberSetting) As Boolean
        With Member
            Return (.Disp.ScaleMode <> 0) And _
                (.Disp.ScaleA = l.Scale(ChIndex).A) And _
                (.Disp.ScaleB = l.Scale(ChIndex).B) And _
                (.Disp.DgtExpIndex = ModuleValue.ToExpIndex(l.scale_exp(ChIndex))) And _
                (.Disp.UnitWithoutExp = l.Unit(ChIndex).Text)
        End With
    End Function
#End Region
#End Region

#Region "For Module Value."

    ''' <summary>
    ''' Stores the default unit and digits on each channel. Unscaled channels always take the
    ''' default unit, but take the default digits only when the user has not customised them.
    ''' </summary>
    Public Sub SetDefaultDispSetting(ByVal l As _Module_PQ3198.ClassLowPower_PQ3198, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)
        Dim UnitWithoutExp As String
        Dim DgtNum As Integer
        Dim DgtExpIndex As Integer
        Dim i As Integer
        For i = 0 To Member.GetUpperBound(0)
            GetDefaultDispSetting(i, l.m_range(i), UnitWithoutExp, DgtNum, DgtExpIndex)
            With Member(i).Disp
                .DefUnitWithoutExp = UnitWithoutExp
                .DefDgtNum = DgtNum
                .DefDgtExpIndex = DgtExpIndex
                If .ScaleMode = 0 Then
                    'Not Scaling.
                    .UnitWithoutExp = .DefUnitWithoutExp
                    If Not .DgtCustomized Then
                        .DgtExpIndex = .DefDgtExpIndex
                        .DgtNum = .DefDgtNum
                    End If
                End If
            End With
        Next
    End Sub

    Private Sub GetDefaultDispSetting( _
                    ByVal ChIndex As Integer, _
                    ByVal Range2305 As Integer, ByRef UnitWithoutExp As String, _
                    ByRef DgtNum As Integer, ByRef DgtExpIndex As Integer)

        ' The default unit is read from this module's own channel array, not from a member passed
        ' by the caller. Digits default to 1, with the exponent index for 0.
        Dim ModuleType As Integer = Me.ModuleType
        Dim Unit As String = MeasMemberSetting(ChIndex).Unit

        UnitWithoutExp = Unit
        DgtNum = 1
        DgtExpIndex = ModuleValue.ToExpIndex(0)
    End Sub


    ''' <summary>
    ''' Factory unit strings that IsScaleOff and RecvFrom2300_LowPower treat as "no unit".
    ''' </summary>
    Private Function Default230xUnit() As String()
        Return New String() {"Default230xUnit"}
    End Function

    ''' <summary>
    ''' Factory comment strings that RecvFrom2300_LowPower replaces with the default module name.
    ''' </summary>
    Private Function Default230xComment() As String()
        Return New String() {"Default230xComment"}
    End Function
#End Region

#Region " For Module Value "
    Private Sub SetDefaultValue(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        Model = GetSystemManager.GetModelName
        Serial = GetSystemManager.GetSerialName
        LowPower.Comment = GetSystemManager.GetDefaultModuleComment()
        ' ここでユニークな(測定器が異なれば異なる)InternalID を設定してあげる
        Dim einternalID As Long = GetSystemManager.GetDefaultModuleComment().GetHashCode
        SetInternalID(einternalID)

        ' Each channel receives the system manager's default comment, ID and unit, one digit,
        ' exponent index 0, and a disabled alarm spanning the full float range.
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
#End Region

End Class
#End Region
#End Region
