' Holds the PC-side settings of one power-analyzer module and moves them between three places: a
' saved settings file, the per-channel MeasMemberSetting array with the LowPower object, and the
' fixed-layout device record ClassPW3390LowPower. The constructor either loads the file or builds
' defaults. SaveFile and LoadFile persist a StructSavePW3390 through the manager. Sending,
' uploading and SettingCheck convert with To2300LowPower and ToPCLowPower. The module-level
' mod_CH_COUNT_PW3390 sizes every array created by both LowPower classes, so it is set to this
' module's channel count just before each such object is constructed.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Public Class Class_PW3390
    Inherits Class_PowerAnalyzerBase
#Region "メンバー変数"
    ''' <summary>
    ''' PC-form low-power settings; replaced as a whole by LoadFile and SetSetting, and read by
    ''' every conversion to the device format.
    ''' </summary>
    Private LowPower As ClassLowPower_PW3390
#End Region

#Region "CH数プロパティ"
    ''' <summary>
    ''' Channel count; 1 until the constructor or LoadFile assigns the real value through the
    ''' property.
    ''' </summary>
    Private m_CH_COUNT_PW3390 As Integer = 1

    ''' <summary>
    ''' The setter also copies the value to the shared mod_CH_COUNT_PW3390 and to the system
    ''' manager, so LowPower objects created afterwards get arrays of this length.
    ''' </summary>
    Private Property CH_COUNT_PW3390() As Integer
        Get
            Return m_CH_COUNT_PW3390
        End Get
        Set(ByVal Value As Integer)
            mod_CH_COUNT_PW3390 = Value
            SystemManager.SetChCountModel(ComID, ModuleID, Value)
            m_CH_COUNT_PW3390 = Value
        End Set
    End Property
#End Region

#Region "モデルプロパティ"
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

#End Region

#Region "初期化関数"
    ''' <summary>
    ''' Builds the module; default settings are built unless an existing settings file loads
    ''' successfully.
    ''' </summary>
    Public Sub New( _
     ByVal Manager As ClassModuleManager, _
     ByVal ModuleType As Integer, _
     ByVal ModuleID As Integer, _
     ByVal ComModule As ClassComModule, _
     ByVal fNewCreate As Boolean _
     )
        MyBase.New(Manager, ModuleType, _
                    ModuleID, ComModule, fNewCreate _
                        )
        ' チャネル数の取得（モジュール名から）
        CH_COUNT_PW3390 = Manager.GetSystemManager.GetChCountModel(ComModule.ComID, ModuleID)

        ' Three cases reach Skip1: a new module, no settings file, or a file that fails to load.
        ' Only a successful LoadFile skips the default setup.
        If Not fNewCreate Then
            If MyManager.IsExistXmlSettingFile(Me) Then
                ' fNewCreate is forced to True before the jump, so SetDefaultValue treats a failed
                ' load like a new module.
                If Me.LoadFile() = False Then fNewCreate = True : GoTo Skip1
            Else
                GoTo Skip1
            End If
        Else
Skip1:
            ' Created after CH_COUNT_PW3390 is set, so its per-channel arrays already have the
            ' module's channel count.
            LowPower = New ClassLowPower_PW3390()

            '製造時Lowpower初期化
            Dim EtherLowPower As New ClassPW3390LowPower

            ' MeasMemberSetting の設定
            MeasMemberSetting = CreateMeasMemberSetting()

            ' EtherからPC型に変換する
            ToPCLowPower(EtherLowPower, Me.LowPower, MeasMemberSetting)

            ' Runs after ToPCLowPower, so its names, comments and units overwrite what the
            ' conversion put into MeasMemberSetting.
            SetDefaultValue(Manager, ModuleType, ModuleID, ComModule, fNewCreate)
            SetMeasMember(MeasMemberSetting)

        End If
    End Sub
#End Region

#Region "動作・中断処理"
    Protected Overrides Sub DisposeFunc()
        MyBase.DisposeFunc()
    End Sub

    Protected Overrides Sub RemoveFunc()
        MyBase.RemoveFunc()
    End Sub

#End Region

#Region "コメントプロパティ"
    Public Overrides ReadOnly Property ModuleComment() As String
        Get
            Return Me.LowPower.Comment
        End Get
    End Property
#End Region

#Region "MonitorClassID プロパティ"
    Public Overrides ReadOnly Property MonitorClassID() As Integer
        Get
            ' Fixed monitor class ID; equals the first entry of the RecClassID list.
            Return 103
        End Get
    End Property
#End Region


#Region "アラームフィルタプロパティ"  '$$
    ''' <summary>
    ''' Firmware versions of 900 and above are shifted down by 700 before the test, e.g. 934 becomes
    ''' 234 and enables the alarm filter, while 233 does not.
    ''' </summary>
    Private ReadOnly Property AlarmFilterEnabled() As Boolean
        Get
            Dim Version As Integer = Me.Version
            If Version >= 900 Then Version -= 700

            Return Version >= 234
        End Get
    End Property
    ''' <summary>
    ''' Same version shift as AlarmFilterEnabled with threshold 237, e.g. 936 becomes 236 and gives
    ''' False.
    ''' </summary>
    Public ReadOnly Property PreHeatEnabled() As Boolean
        Get
            Dim Version As Integer = Me.Version
            If Version >= 900 Then Version -= 700

            Return Version >= 237
        End Get
    End Property
    ''' <summary>
    ''' Maps a preheat index to the time that CheckRecord treats as seconds, e.g. index 3 gives 10.
    ''' Any index outside 0..5 gives 0, and then every interval passes the check.
    ''' </summary>
    Public Function PreHeatTime(ByVal item As Integer) As Integer
        Dim Times() As Integer = New Integer() {1, 2, 5, 10, 30, 60}
        If item >= 0 AndAlso item < Times.Length Then
            Return Times(item)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same version shift with threshold 245, e.g. 945 becomes 245 and gives True.
    ''' </summary>
    Public ReadOnly Property IsEnabledVersion2304EdgeSelect() As Boolean
        Get
            Dim Version As Integer = Me.Version
            If Version >= 900 Then Version -= 700

            Return Version >= 245
        End Get
    End Property
#End Region

#Region "外部I/F(ファイル関連)"
    ''' <summary>
    ''' Refreshes the per-channel alarm-filter flags from the current firmware version first, so the
    ''' saved member settings match what this firmware supports.
    ''' </summary>
    Public Overrides Function SaveFile() As Boolean
        SetMeasMemberSettingDependentUponVersion(Me.MeasMemberSetting)

        Dim s As StructSavePW3390
        s.Identity = Me.Identity
        s.LowPower = Me.LowPower
        s.Record = Me.Record
        s.MemberSetting = Me.MeasMemberSetting
        Return Me.MyManager.SerializeSetting(Me, s)


    End Function
    ''' <summary>
    ''' Replaces Identity (when present), LowPower, Record and MeasMemberSetting with the file
    ''' contents and returns True. It returns False after a message when deserialization yields
    ''' Nothing, a required part is missing, or the channel count does not match.
    ''' </summary>
    Public Overrides Function LoadFile() As Boolean
        Dim PrevRecord As H2300.ClassRecord = Me.Record
        Dim obj As Object = Me.MyManager.DeserializeSetting(Me, GetType(StructSavePW3390))
        If obj IsNot Nothing Then
            Try
                ' The channel count comes from the saved array length. A missing MemberSetting
                ' throws here and is routed to ErrorPoint by the Catch.
                CH_COUNT_PW3390 = DirectCast(obj, StructSavePW3390).MemberSetting.Length
                With DirectCast(obj, StructSavePW3390)
                    If .Identity IsNot Nothing Then
                        Me.Identity = .Identity
                    End If

                    Me.LowPower = .LowPower
                    Me.Record = .Record
                    Me.MeasMemberSetting = .MemberSetting
                    If Me.Record Is Nothing OrElse Me.LowPower Is Nothing OrElse _
                            Me.MeasMemberSetting Is Nothing OrElse _
                            Me.MeasMemberSetting.GetUpperBound(0) <> Me.CH_COUNT_PW3390 - 1 Then
                        GoTo ErrorPoint
                    End If

                    SetMeasMemberSettingDependentUponVersion(Me.MeasMemberSetting)
                End With
            Catch ex As Exception
                GoTo ErrorPoint
            End Try
            ' Called only after every check passes, so the published members always come from a
            ' complete loaded set.
            Call SetMeasMember(Me.MeasMemberSetting)
            Return True
        End If
' On failure only Record is restored to its value on entry. Fields assigned before the failing
' check keep the loaded values.
ErrorPoint:
        Me.Record = PrevRecord
        ' IDs are formatted as two digits, e.g. parent 3 and module 5 give "03" and "-05".
        MessageBox.Show(String.Format(My.Resources.Res_Class230x.Res_SettingFileError, Me.Parent.ID.ToString("00"), ID.ToString("-00")))
        Return False
    End Function
#End Region

#Region "Private Sub Code"

    ''' <summary>
    ''' GetSetting．
    ''' </summary>
    ''' <remarks>設定値をディープコピーする。</remarks>
    Public Sub GetSetting(ByRef r As H2300.ClassRecord, _
         ByRef l As Module230x.ClassLowPower, _
         ByRef m As ModuleMeasMember.ClassMeasMemberSetting() _
    )
        ' Each result is a clone. The member array is rebuilt element by element, so the caller's
        ' array shares no element with this module.
        r = Me.Record.Clone
        l = DirectCast(Me.LowPower.Clone, ClassLowPower_PW3390)

        Dim MeasMemberSetting As ModuleMeasMember.ClassMeasMemberSetting() _
            = New ModuleMeasMember.ClassMeasMemberSetting(Me.MeasMemberSetting.GetUpperBound(0)) {}

        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            MeasMemberSetting(i) = Me.MeasMemberSetting(i).Clone
        Next
        m = MeasMemberSetting
    End Sub

    ''' <summary>
    ''' SetSetting．
    ''' </summary>
    ''' <remarks>他のモジュールから設定をコピーする。</remarks>
    Public Sub SetSetting(ByVal r As H2300.ClassRecord, _
         ByVal l As Module230x.ClassLowPower, _
         ByVal m As ModuleMeasMember.ClassMeasMemberSetting(), _
         ByVal ModuleID As Integer _
    )
        ' The loop bound comes from this module's own MeasMemberSetting, so m must hold at least
        ' that many elements. The existing array is refilled, not replaced.
        Me.SetModuleID(ModuleID)

        Me.Record = r.Clone
        Me.LowPower = DirectCast(l.Clone, ClassLowPower_PW3390)

        For i As Integer = 0 To Me.MeasMemberSetting.GetUpperBound(0)
            Me.MeasMemberSetting(i) = m(i).Clone
        Next

        ' Unit, DgtNum, DgtExpIndex をまとめて、表示設定としてセット
        Call SetDefaultDispSetting(Me.LowPower, Me.MeasMemberSetting)
        ' Default display settings are recomputed from the copied ranges before the members are
        ' published.
        Call SetMeasMember(Me.MeasMemberSetting)
    End Sub
#End Region

#Region "設定ウインドウ表示関連"
    Protected Overrides Function ShowSettingFormFunc() As DialogResult
        ' Passes the map-editor flag and 0 through to the bridge dialog.
        Return Brilavel.SmartSite.LibBridge.ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function
#End Region

#Region "送受信関連"
    Protected Overrides Function _GetListOfModuleSettings() As List(Of H2300.I2300ClassData)
        ' Always one entry: the current settings converted to the device record.
        Dim iClass As H2300.I2300ClassData = Me.To2300LowPower(Me.LowPower, Me.MeasMemberSetting)

        Return New List(Of H2300.I2300ClassData) From {iClass}
    End Function

    Protected Overrides Sub _GetListOfModuleSettingsCommand(ClassIDList As List(Of Byte), InstIDList As List(Of Byte))
        '*** 自身のクラスIDを追加
        ClassIDList.Add(141)
        InstIDList.Add(1)
    End Sub

    ''' <summary>
    ''' SendSetting．
    ''' </summary>
    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        ' Status 1 means success throughout; the low-power record is sent only after the base
        ' settings succeed.
        Dim Status As Integer = MyBase.FuncSendSetting(CommRes)
        If Status <> 1 Then
            Return Status
        End If

        ' Lowpowerクラスの送信
        Return SendTo2300_LowPower(CommRes, Me.LowPower, Me.MeasMemberSetting)
    End Function

    ''' <summary>
    ''' SettingCheck．
    ''' </summary>
    Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
        ' Compares the device's low-power record with the current PC settings. fResultSame is only
        ' ever cleared here, never set, so the caller must preset it. When the two differ, the PC
        ' settings are pushed to the device or taken from it, depending on fToPC.
        Dim Status As Integer = MyBase.SettingCheck(CommRes, fToPC, fResultSame)
        If Status <> 1 Then
            Return Status
        End If

        ' Lowpowerクラスの確認
        mod_CH_COUNT_PW3390 = CH_COUNT_PW3390
        Dim l2300 As New ClassPW3390LowPower
        Status = RecvFrom2300_LowPower(CommRes, l2300)
        If Status <> 1 Then
            Return Status
        End If

        ' パソコン使用bit を取り除く処理
        Dim lPC As ClassPW3390LowPower = Me.To2300LowPower(Me.LowPower, Me.MeasMemberSetting)
        ' The received record goes through the same PC round trip as lPC. Fields the PC form drops
        ' or rewrites, such as the alarm filter on older firmware or the unit of an unscaled
        ' channel, therefore compare equal instead of causing a false mismatch.
        l2300 = Mask2300LowPower(l2300)
        If H2300.CompMemory(l2300, lPC) = False Then

            ' 設定が違っていた場合はアップロード
            fResultSame = False

            ' True pushes the PC settings to the device. False adopts the masked device data into
            ' LowPower and the member settings.
            If fToPC Then
                ' PC -> 2300
                Return SendTo2300_LowPower(CommRes, Me.LowPower, Me.MeasMemberSetting)
            Else
                ' 2300 -> PC
                ToPCLowPower(l2300, Me.LowPower, Me.MeasMemberSetting)

                Call SetMeasMember(Me.MeasMemberSetting)
            End If
        End If
        ' Returns 1 whether or not a difference was resolved; the caller reads fResultSame to
        ' tell.
        Return 1
    End Function

#End Region

#Region "単体アップロード処理"
    ''' <summary>
    ''' GetSettingFromRealModule
    ''' </summary>
    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        ' Reads the base settings, then the low-power record, and overwrites the PC settings with
        ' the device values.
        Dim Status As Integer = MyBase.GetSettingFromRealModule(CommRes)
        If Status <> 1 Then
            Return Status
        End If

        ' Lowpowerを読み込みます。
        mod_CH_COUNT_PW3390 = CH_COUNT_PW3390
        ' The shared count was set just before, so this record is sized for this module's
        ' channels.
        Dim lPC As New ClassPW3390LowPower
        Status = RecvFrom2300_LowPower(CommRes, lPC)
        If Status <> 1 Then
            Return Status
        End If
        ' After the conversion the member settings are republished.
        ToPCLowPower(lPC, Me.LowPower, Me.MeasMemberSetting)
        Call SetMeasMember(Me.MeasMemberSetting)

        Return 1

    End Function
#End Region

#Region "Lowpower送受信処理"
    ''' <summary>
    ''' Converts the current PC settings and writes them as instance 1 of this module on the parent
    ''' communication module.
    ''' </summary>
    Private Function SendTo2300_LowPower(ByVal CommRes As Object, ByVal pcl As ClassLowPower_PW3390, ByVal Member As ModuleMeasMember.ClassMeasMemberSetting()) As Integer
        Dim c2300 As ClassPW3390LowPower = Me.To2300LowPower(pcl, Member)
        Return DirectCast(Me.Parent, H2300.I2300ComModule).SetAttributeAll(CommRes, c2300, Me.ModuleID, 1)
    End Function

    ''' <summary>
    ''' In simulation the current PC settings are converted and returned as success, so SettingCheck
    ''' always sees equal data.
    ''' </summary>
    Private Function RecvFrom2300_LowPower(ByVal CommRes As Object, ByRef l As ClassPW3390LowPower) As Integer
        If Brilavel.SmartSite.Lib.ModuleSystem.SIMULATION Then
            l = Me.To2300LowPower(Me.LowPower, Me.MeasMemberSetting)
            Return 1
        Else
            ' GetAttributeAll may replace the object behind iClass, so the result is read back
            ' from iClass and not from l.
            Dim iClass As H2300.I2300ClassData = l
            Dim Status As Integer = DirectCast(Me.Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, iClass, Me.ModuleID, 1)
            If Status <> 1 Then
                'ダイナミックキャストが失敗した場合は、ダミークラスが戻ってくる可能性があるので、
                'エラー時は、キャストに頼らず、従来の方法で値を復帰する
                Return Status
            End If
            ' On success the reply is cast back to the concrete record type.
            l = DirectCast(iClass, ClassPW3390LowPower)

            ' Comment
            For i As Integer = 0 To Me.Default230xComment.GetUpperBound(0)
                ' A comment equal to a placeholder string is replaced by the default module name
                ' for this module type.
                If l.Comment = Me.Default230xComment(i) Then
                    l.Comment = SysDefine.GetDefaultModuleName(Me.ModuleType)
                    Exit For
                End If
            Next

            ' 単位
            For i As Integer = 0 To Me.CH_COUNT_PW3390 - 1
                ' Only unscaled channels have a placeholder unit cleared; scaled channels keep
                ' their unit text.
                If Me.IsScaleOff(i, l) Then
                    For j As Integer = 0 To Me.Default230xUnit.GetUpperBound(0)
                        If l.Unit(i).Text = Me.Default230xUnit(j) Then
                            l.Unit(i).Text = ""
                            Exit For
                        End If
                    Next
                End If
            Next

            Return 1
        End If
    End Function
#End Region

#Region "モジュールクラスのコメント設定、Comment機能追加"
    '以下は必須

    '***********************************************************************************
    ' レコーダモードに応じた「1個の監視クラスID」を返す
    ' RecModeに-1を指定すると、現在のレコーダモードにあったクラスIDを獲得する。
    Public Overrides ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            ' Instant-only modules always use 103. Otherwise the record mode (the argument, or
            ' Record.record_mode when it is -1) indexes the list: 0 gives 103, 1 gives 104, 2
            ' gives 105. Any other index raises IndexOutOfRangeException.
            If Me.IsRecModeInstOnly Then
                Return 103
            Else
                Dim ClsIDList() As Integer = {103, _
                                              104, _
                                              105}
                Return ClsIDList(CInt(IIf(RecordMode = -1, Record.record_mode, RecordMode)))
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
        Get
            ' Instant-only for module type 3 or whenever preheat is enabled.
            Return (Me.ModuleType = 3) OrElse Me.LowPower.preheat
        End Get
    End Property

    'Preheattimeとインターバルのチェックを行う (2007,4,16)
    Public Overrides Function CheckRecord(ByVal s As ModuleRecord.ClassRecordSetting, ByRef msg As String) As Boolean
        ' The check applies only with preheat enabled and a common interval. It passes when that
        ' interval in seconds reaches the preheat time, e.g. heat_time 2 means 5 s, so a 1 s
        ' interval fails and msg is filled.
        If Me.LowPower.preheat = False Then Return True
        If s.Setting.Common = False Then Return True

        If H2300.GetIntervalSec(s.Setting.CommonInterval) >= PreHeatTime(Me.LowPower.heat_time) Then Return True

        msg = String.Format(My.Resources.Res_Class230x.Res_CheckRecordError1, FullName, PreHeatTime(Me.LowPower.heat_time).ToString() + My.Resources.Res_Class230x.Res_sec, H2300.GetRecIntervalString()(s.Setting.CommonInterval)) + vbCrLf + My.Resources.Res_Class230x.Res_Note1
        Return False
    End Function
#End Region

#Region "Measmember のデフォルト設定メンバー ver -0.9 対応"
    ''' <summary>
    ''' Builds default per-channel settings named CH1, CH2 and so on, with the comment equal to the
    ''' name. It uses CH_COUNT_PW3390, so the count must be set first.
    ''' </summary>
    Private Function CreateMeasMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting()
        Dim m(CH_COUNT_PW3390 - 1) As ModuleMeasMember.ClassMeasMemberSetting
        For i As Integer = 0 To m.GetUpperBound(0)
            m(i) = New ModuleMeasMember.ClassMeasMemberSetting
            With m(i)
                .Name = "CH" & (i + 1).ToString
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

        SetMeasMemberSettingDependentUponVersion(m)

        Return m
    End Function
    ''' <summary>
    ''' version により enabled/disabledを切り分ける機能を付加したファームウェアのメンバー格納
    ''' </summary>
    Public Sub SetMeasMemberSettingDependentUponVersion(ByVal m As ModuleMeasMember.ClassMeasMemberSetting())
        ' The version is read once, and every channel gets the same alarm-filter flag.
        Dim AlarmFilterEnabled As Boolean = Me.AlarmFilterEnabled
        For i As Integer = 0 To m.GetUpperBound(0)
            m(i).ModuleAlarmFilter = AlarmFilterEnabled
        Next
    End Sub
#End Region

#Region "LowPower取得関連"

    ''' <summary>
    ''' Converts the device record into PC form. Bit 7 of moni_mode becomes RecUseMoniMode and the
    ''' low 7 bits the mode, e.g. &amp;H82 gives mode 2 with the flag set. alarm_out 3 means
    ''' preheat.
    ''' </summary>
    Private Sub ToPCLowPower(ByVal Source As ClassPW3390LowPower, ByVal Pc As ClassLowPower_PW3390, ByVal Member As ModuleMeasMember.ClassMeasMemberSetting())
        With Source
            Pc.Comment = .Comment
            Pc.moni_mode = .moni_mode And &H7F
            Pc.RecUseMoniMode = (.moni_mode And &H80) <> 0

            ' Pc.preheat is rewritten on every pass with the same value, because it depends only
            ' on alarm_out.
            For i As Integer = 0 To Member.GetUpperBound(0)
                Member(i).IntAlarm.Enabled = False
                If .alarm_out = 3 Then
                    Member(i).IntAlarm.AlarmOut = 0
                    Pc.preheat = True
                Else
                    Member(i).IntAlarm.AlarmOut = .alarm_out
                    Pc.preheat = False
                End If
                ' In modes 2 and 4 the alarm fields carry other data: per-channel maximum
                ' integration, or a reset time stored in channel 0. The internal alarm stays
                ' disabled in both modes.
                If Pc.moni_mode = 2 Then
                    Pc.MaxInteg(i) = .Alarm(i).HiValue
                ElseIf Pc.moni_mode = 4 Then
                    ' Reinterprets the bit pattern of the Single as an Int32 rather than
                    ' converting its numeric value; To2300LowPower stores the time the same way.
                    Dim tl As Integer = BitConverter.ToInt32(BitConverter.GetBytes(.Alarm(0).HiValue), 0)
                    Pc.IntegResetTime = H2300.ToDate(tl)
                Else
                    Member(i).IntAlarm.Enabled = H2300.ToVbBool(.alarm_mode(i))
                    Dim tmp As Integer
                    ' The filter width is rebuilt from two bytes, with m_filter as the high byte
                    ' except for module type 3, e.g. alarm_filter 10 and m_filter 1 give 266. A
                    ' result of 0 keeps the existing width.
                    tmp = .alarm_filter(i)
                    If Me.ModuleType <> 3 Then
                        tmp += (CInt(.m_filter(i)) << 8)
                    End If
                    If tmp > 0 Then
                        Member(i).IntAlarm.FilterWidth = tmp
                    End If
                    If Member(i).IntAlarm.Enabled = True Then
                        '分解能設定が異なるため、アラーム値をGetしない　2007/04/04
                        Member(i).IntAlarm.LoValue = .Alarm(i).LoValue
                        Member(i).IntAlarm.HiValue = .Alarm(i).HiValue
                    Else
                        '分解能設定が異なるため、アラーム値の初期値で問題ないが、安全のためにセットする　2007/04/04
                        Member(i).IntAlarm.LoValue = -FLT_MAX
                        Member(i).IntAlarm.HiValue = FLT_MAX
                    End If
                End If
                ' Three cases: an unscaled channel has its scale cleared, a different scale is
                ' copied in as a custom scale (mode 1), and an identical custom scale is left
                ' untouched.
                If Me.IsScaleOff(i, Source) Then
                    Member(i).ClearScale()
                Else
                    If Me.IsScaleSame(i, Source, Member(i)) = False Then
                        Member(i).ClearScale()
                        Member(i).Disp.ScaleMode = 1  '1=任意設定
                        Member(i).Disp.ScaleA = .Scale(i).A
                        Member(i).Disp.ScaleB = .Scale(i).B
                        Member(i).Disp.DgtExpIndex = Brilavel.SmartSite.Lib.ModuleValue.ToExpIndex(.scale_exp(i))
                        Member(i).Disp.UnitWithoutExp = .Unit(i).Text
                        Member(i).Disp.DgtCustomized = True
                    End If
                End If
                Member(i).Comment = .ChComment(i).Text
                Member(i).Enabled = Not H2300.ToVbBool(.ch_not_use(i))

                ' With preheat on, pt_type(0) carries the preheat index and Pc.pt_type is not
                ' updated. Otherwise values outside 0..1 are stored as 0.
                If Pc.preheat Then
                    Pc.heat_time = .pt_type(0)
                ElseIf .pt_type(i) < 0 OrElse .pt_type(i) > 1 Then
                    Pc.pt_type(i) = 0
                Else
                    Pc.pt_type(i) = .pt_type(i)
                End If
                Pc.tc_type(i) = .tc_type(i)
                ' m_filter is kept as a setting only for module type 3; for other types it is the
                ' high byte of the filter width read above.
                If Me.ModuleType = 3 Then
                    Pc.m_filter(i) = .m_filter(i)
                End If
                Pc.m_range(i) = .m_range(i)
                Pc.threshold(i) = .threshold(i)
            Next

            ' Unit, DgtNum, DgtExpIndex をまとめて、表示設定としてセット
            Call SetDefaultDispSetting(Pc, Member)
        End With
    End Sub

    ''' <summary>
    ''' Inverse of ToPCLowPower: builds a new device record from the PC settings. It sets the shared
    ''' count first so the new record's arrays match the channel count.
    ''' </summary>
    Private Function To2300LowPower(ByVal Pc As ClassLowPower_PW3390, ByVal Member As ModuleMeasMember.ClassMeasMemberSetting()) As ClassPW3390LowPower
        mod_CH_COUNT_PW3390 = CH_COUNT_PW3390
        Dim t As New ClassPW3390LowPower
        With t
            .Comment = Pc.Comment
            .moni_mode = CByte(Pc.moni_mode)
            If Pc.RecUseMoniMode Then
                .moni_mode = CByte(.moni_mode Or &H80)
            End If
            ' Stays 0 in the integration modes. Otherwise each channel overwrites it, so the last
            ' channel's alarm output, or 3 for preheat, is what gets sent.
            .alarm_out = 0
            For i As Integer = 0 To Me.CH_COUNT_PW3390 - 1
                .alarm_mode(i) = H2300.To2300Bool(False)
                If Pc.moni_mode = 2 Then
                    '最大積算
                    .Alarm(i).HiValue = Pc.MaxInteg(i)
                ElseIf Pc.moni_mode = 4 Then
                    '自動リセット予約
                    Dim Tmp As Integer = H2300.To2300Time(New Date(2000, 1, 1, Pc.IntegResetTime.Hour, Pc.IntegResetTime.Minute, Pc.IntegResetTime.Second))
                    ' Only the time of day is kept, on a fixed date. The 4 raw bytes of the
                    ' converted time are copied into the Single field, mirroring the BitConverter
                    ' read in ToPCLowPower.
                    H2300.CopyMemory(.Alarm(i).HiValue, Tmp, 4)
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
                ' The low byte of the filter width is sent only when the firmware supports alarm
                ' filtering; otherwise it is 0.
                If Me.AlarmFilterEnabled Then
                    .alarm_filter(i) = CByte(Member(i).IntAlarm.FilterWidth And 255)
                Else
                    .alarm_filter(i) = 0
                End If
                ' An unscaled channel is written as A=1, B=0, exponent 0 and an empty unit, which
                ' is exactly what IsScaleOff recognizes on the way back.
                If Member(i).Disp.ScaleMode = 0 Then
                    .Scale(i).A = 1.0
                    .Scale(i).B = 0.0
                    .scale_exp(i) = 0
                    .Unit(i).Text = ""
                Else
                    .Scale(i).A = Member(i).Disp.ScaleA
                    .Scale(i).B = Member(i).Disp.ScaleB
                    .scale_exp(i) = Brilavel.SmartSite.Lib.ModuleValue.ToExpRealB(Member(i).Disp.DgtExpIndex)
                    .Unit(i).Text = Member(i).Disp.UnitWithoutExp
                End If
                .ch_not_use(i) = H2300.To2300Bool(Not (Member(i).Enabled))
                .ChComment(i).Text = Member(i).Comment

                ' With preheat on, each pass writes the preheat index into pt_type(0), and the
                ' other pt_type entries stay 0.
                If Pc.preheat Then
                    .pt_type(0) = CByte(Pc.heat_time)
                Else
                    .pt_type(i) = CByte(Pc.pt_type(i))
                End If
                .tc_type(i) = CByte(Pc.tc_type(i))
                If Me.ModuleType = 3 Then
                    .m_filter(i) = CByte(Pc.m_filter(i))
                Else
                    ' The shift is evaluated before And, so a width of 266 gives 266 >> 8 = 1 as
                    ' the high byte.
                    .m_filter(i) = CByte(&HFF And Member(i).IntAlarm.FilterWidth >> 8)
                End If
                .m_range(i) = CByte(Pc.m_range(i))
                .threshold(i) = CByte(Pc.threshold(i))
            Next i
            ' PW3365用な為、またPW3390はthe same, PreHeatではないので大丈夫　'$$
            If Me.ModuleType = 3 Then
                ' Runs after the loop, so for module type 3 the edge flag (1 or 0) overrides
                ' anything written to pt_type(0) above.
                .pt_type(0) = CByte(IIf(Pc.Edge2304Hi2Lo, &H1, &H0))
            End If
        End With
        Return t
    End Function

    ''' <summary>
    ''' Normalizes a device record by converting it to fresh PC objects and back, so only what the
    ''' PC form can represent survives. The fresh objects leave the module's own settings unchanged.
    ''' </summary>
    Private Function Mask2300LowPower(ByVal Org As ClassPW3390LowPower) As ClassPW3390LowPower
        mod_CH_COUNT_PW3390 = CH_COUNT_PW3390
        Dim pc As New ClassLowPower_PW3390()
        Dim me2 As ModuleMeasMember.ClassMeasMemberSetting() = CreateMeasMemberSetting()

        ToPCLowPower(Org, pc, me2)
        Return To2300LowPower(pc, me2)
    End Function

    ''' <summary>
    ''' A channel counts as unscaled when A is 1, B is 0, the exponent is 0 and the unit is empty or
    ''' a placeholder. All four terms are evaluated because And does not short-circuit.
    ''' </summary>
    Private Function IsScaleOff(ByVal ChIndex As Integer, ByVal l As ClassPW3390LowPower) As Boolean
        Dim CurrUnit As String = l.Unit(ChIndex).Text
        For i As Integer = 0 To Me.Default230xUnit.GetUpperBound(0)
            If CurrUnit = Default230xUnit(i) Then
                CurrUnit = ""
                Exit For
            End If
        Next

        Return (l.Scale(ChIndex).A = 1.0) And _
            (l.Scale(ChIndex).B = 0.0) And _
            (l.scale_exp(ChIndex) = 0) And _
            (CurrUnit = "")
    End Function

    ''' <summary>
    ''' Returns False for any member still in scale mode 0, so ToPCLowPower copies the device scale
    ''' into such members whenever the device scale is not unscaled.
    ''' </summary>
    Private Function IsScaleSame(ByVal ChIndex As Integer, ByVal l As ClassPW3390LowPower, ByVal Member As ModuleMeasMember.ClassMeasMemberSetting) As Boolean
        With Member
            Return (.Disp.ScaleMode <> 0) And _
                (.Disp.ScaleA = l.Scale(ChIndex).A) And _
                (.Disp.ScaleB = l.Scale(ChIndex).B) And _
                (.Disp.DgtExpIndex = Brilavel.SmartSite.Lib.ModuleValue.ToExpIndex(l.scale_exp(ChIndex))) And _
                (.Disp.UnitWithoutExp = l.Unit(ChIndex).Text)
        End With
    End Function

    ''' <summary>
    ''' PCLowPowerから、Unit, DgtNum, DgtExpIndex をまとめて、表示設定としてセット
    ''' </summary>
    Public Sub SetDefaultDispSetting(ByVal l As ClassLowPower_PW3390, ByVal Member As ModuleMeasMember.ClassMeasMemberSetting())
        ' Stores default unit and digit settings on each channel. The displayed values are
        ' replaced only in scale mode 0, and the digit settings only when they were not
        ' customized.
        For ChIndex As Integer = 0 To Member.GetUpperBound(0)
            Dim UnitWithoutExp As String = Nothing
            Dim DgtNum As Integer
            Dim DgtExpIndex As Integer
            Call GetDefaultDispSetting(ChIndex, l.m_range(ChIndex), UnitWithoutExp, DgtNum, DgtExpIndex)

            With Member(ChIndex).Disp
                .DefUnitWithoutExp = UnitWithoutExp
                .DefDgtNum = DgtNum
                .DefDgtExpIndex = DgtExpIndex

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

    Private Sub GetDefaultDispSetting(ByVal ChIndex As Integer, ByVal Range2305 As Integer, _
                                    ByRef UnitWithoutExp As String, ByRef DgtNum As Integer, ByRef DgtExpIndex As Integer)
        ' The only case is Case Else, so every module type takes the same path. The default unit
        ' comes from this module's own MeasMemberSetting, not from the Member array passed to the
        ' caller.
        Select Case Me.ModuleType
            Case Else
                UnitWithoutExp = Me.MeasMemberSetting(ChIndex).Unit
                DgtNum = 1
                DgtExpIndex = Brilavel.SmartSite.Lib.ModuleValue.ToExpIndex(0)
        End Select
    End Sub

#End Region

#Region "固有かコメント文字列"

    ''' <summary>
    ''' Placeholder unit text from the device; a match is treated as "no unit".
    ''' </summary>
    Private Function Default230xUnit() As String()
        Return New String() {"Default230xUnit"}
    End Function
    ''' <summary>
    ''' Placeholder comment text from the device; a match is replaced by the default module name.
    ''' </summary>
    Private Function Default230xComment() As String()
        Return New String() {"Default230xComment"}
    End Function

#End Region

#Region "内部関数"
    ''' <summary>
    ''' Fills factory defaults from the system manager: model, serial, module comment, an internal
    ''' ID, and per-channel names, comments, units and alarm limits.
    ''' </summary>
    Private Sub SetDefaultValue(ByVal Manager As ClassModuleManager, _
                  ByVal ModuleType As Integer, _
                  ByVal ModuleID As Integer, _
                  ByVal ComModule As ClassComModule, _
                  ByVal fNewCreate As Boolean)
        ' **** MODELプロパティの設定
        Model = GetSystemManager.GetModelName
        ' Serial comes from the system manager, like the model above it.
        Serial = GetSystemManager.GetSerialName

        '製造時LowPower初期化
        'ファイルからデータを得ることができなかったので、製造時の値を設定する
        ' LowPower初期化
        LowPower.Comment = GetSystemManager.GetDefaultModuleComment

        '*** Comment機能追加 内部的に使用するIDを作成する
        Dim NewInternalID As Long = (GetSystemManager.GetDefaultModuleComment.GetHashCode)
        '*** InternalIDを設定する
        Call Me.SetInternalID(NewInternalID)

        For i As Integer = 0 To Me.MeasMemberSetting.Length - 1
            'デフォルトコメント
            Me.MeasMemberSetting(i).Comment = GetSystemManager.GetDefaultChComment(i)
            Me.MeasMemberSetting(i).Name = GetSystemManager.GetDefaultChId(i)
            Me.MeasMemberSetting(i).Disp.UnitWithoutExp = GetSystemManager.GetDefaultUnit(i)
            Me.MeasMemberSetting(i).Disp.DgtNum = 1
            Me.MeasMemberSetting(i).Disp.DgtExpIndex = Brilavel.SmartSite.Lib.ModuleValue.ToExpIndex(0)
            ' These lines set Alarm, while ToPCLowPower fills IntAlarm; both end up disabled with
            ' the full ±FLT_MAX range.
            Me.MeasMemberSetting(i).Alarm.Enabled = False
            Me.MeasMemberSetting(i).Alarm.HiValue = FLT_MAX
            Me.MeasMemberSetting(i).Alarm.LoValue = -FLT_MAX
        Next
    End Sub
#End Region
End Class

''' <summary>
''' Holds the shared channel count used to size the record arrays, the fixed-layout device record,
''' the serializable PC form and the save structure.
''' </summary>
Public Module _Module_PW3390

    '2305のLowPower配列のサイス
    Public Property mod_CH_COUNT_PW3390() As Integer
        Get
            Return mmod_CH_COUNT_PW3390
        End Get
        Set(ByVal Value As Integer)
            mmod_CH_COUNT_PW3390 = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0, so any record built before a count is assigned gets zero-length per-channel
    ''' arrays.
    ''' </summary>
    Private mmod_CH_COUNT_PW3390 As Integer = 0

#Region "Ver308以前 Unusable"
    '2308 Format
    <StructLayout(LayoutKind.Sequential)> _
    Public Class ClassPW3390LowPower
        Implements H2300.I2300ClassData

        ''' <summary>
        ''' Fixed 44-character field in the sequential layout exchanged with the device.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=44)> _
        Public Comment As String
        'BlockAlarm;

        <StructLayout(LayoutKind.Sequential)> _
        Public Structure z230xAlarm
            Public LoValue As Single
            Public HiValue As Single
        End Structure

        ''' <summary>
        ''' Every per-channel array is sized once, when the instance is created, from the shared
        ''' count at that moment.
        ''' </summary>
        Public Alarm(mod_CH_COUNT_PW3390 - 1) As z230xAlarm
        Public alarm_mode(mod_CH_COUNT_PW3390 - 1) As Byte
        '0BlockAlarmOut
        Public alarm_out As Byte

        Public moni_mode As Byte

        ' 表示単位
        '========================
        <StructLayout(LayoutKind.Sequential)> _
        Public Structure z230xScale
            Public A As Single
            Public B As Single
        End Structure

        <StructLayout(LayoutKind.Sequential)> _
        Public Structure z230xUnit
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=24)> _
            Public Text As String  ' 半角文字23文字
        End Structure

        Public Scale(mod_CH_COUNT_PW3390 - 1) As z230xScale
        Public scale_exp(mod_CH_COUNT_PW3390 - 1) As Byte
        Public ch_not_use(mod_CH_COUNT_PW3390 - 1) As Byte
        Public Unit(mod_CH_COUNT_PW3390 - 1) As z230xUnit

        ' ５文字分のコメント領域
        '========================
        <StructLayout(LayoutKind.Sequential)> _
        Public Structure z230xChComment
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=44)> _
            Public Text As String
        End Structure

        Public ChComment(mod_CH_COUNT_PW3390 - 1) As z230xChComment


        Public pt_type(mod_CH_COUNT_PW3390 - 1) As Byte
        Public tc_type(mod_CH_COUNT_PW3390 - 1) As Byte
        Public m_filter(mod_CH_COUNT_PW3390 - 1) As Byte
        Public m_range(mod_CH_COUNT_PW3390 - 1) As Byte
        Public alarm_filter(mod_CH_COUNT_PW3390 - 1) As Byte
        Public threshold(mod_CH_COUNT_PW3390 - 1) As Byte

        ''' <summary>
        ''' Class ID 141 identifies this record in device transfers, matching
        ''' _GetListOfModuleSettingsCommand.
        ''' </summary>
        Public ReadOnly Property ClassID() As Byte _
          Implements H2300.I2300ClassData.ClassID
            Get
                ' 2305 クラスIDは141
                Return 141
            End Get
        End Property

        ' 製造メーカーのソースとバイトオーダーが異なるため変換
        Public Sub ConvEndian() _
            Implements H2300.I2300ClassData.ConvEndian

            ' Swaps the byte order of the 4-byte float fields only (alarm limits and scale
            ' factors); byte and string fields are left unchanged.
            For i As Integer = 0 To Me.Alarm.GetUpperBound(0)
                Dim tmp As Integer
                ' The swapped bits come back as an Integer and are copied raw into the Single, so
                ' no numeric conversion changes them.
                tmp = H2300.Conv4ByteEndian(Me.Alarm(i).HiValue)
                H2300.CopyMemory(Me.Alarm(i).HiValue, tmp, 4)

                tmp = H2300.Conv4ByteEndian(Me.Alarm(i).LoValue)
                H2300.CopyMemory(Me.Alarm(i).LoValue, tmp, 4)

                tmp = H2300.Conv4ByteEndian(Me.Scale(i).A)
                H2300.CopyMemory(Me.Scale(i).A, tmp, 4)
                tmp = H2300.Conv4ByteEndian(Me.Scale(i).B)
                H2300.CopyMemory(Me.Scale(i).B, tmp, 4)
            Next
        End Sub
    End Class

#End Region

#Region "Ver310~"
    ''' <summary>
    ''' Serializable PC form of the low-power settings that is saved in files and cloned between
    ''' modules.
    ''' </summary>
    <Serializable()> _
     Public Class ClassLowPower_PW3390
        Inherits Module230x.ClassLowPower

        Public Sub New()
            ' Resizes the per-channel arrays to the shared count at construction time, so that
            ' count must be set before New is called.
            ReDim pt_type(mod_CH_COUNT_PW3390 - 1)
            ReDim tc_type(mod_CH_COUNT_PW3390 - 1)
            ReDim m_filter(mod_CH_COUNT_PW3390 - 1)
            ReDim m_range(mod_CH_COUNT_PW3390 - 1)
            ReDim threshold(mod_CH_COUNT_PW3390 - 1)
            ReDim MaxInteg(mod_CH_COUNT_PW3390 - 1)
            For i As Integer = 0 To MaxInteg.GetUpperBound(0)
                ' Every channel starts with a maximum integration value of 99999.
                MaxInteg(i) = 99999
            Next
        End Sub
    End Class
#End Region

    ''' <summary>
    ''' Unit written and read by SaveFile and LoadFile; LoadFile takes the channel count from the
    ''' MemberSetting length.
    ''' </summary>
    <Serializable()> _
    Public Structure StructSavePW3390
        Public Identity As H2300.ClassModuleIdentity
        Public Record As H2300.ClassRecord
        Public LowPower As ClassLowPower_PW3390
        Public MemberSetting As ModuleMeasMember.ClassMeasMemberSetting()
    End Structure
End Module
