' Keeps one power-logger module's settings and moves them between the saved XML file and the
' device. The settings are a PC-side low-power object, a per-channel array of measurement-member
' settings and a record. The constructor either loads the saved file or builds defaults. SaveFile
' and LoadFile serialize a StructSavePW3365, while SettingCheck and GetSettingFromRealModule read
' the device packet through the parent communication module and push or pull on a difference. The
' channel count is mirrored into the shared mod_CH_COUNT_PW3365, which sizes the arrays of each
' newly built packet object, so it is reassigned before each one is built.
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject.My.Resources

Public Class Class_PW3365
  Inherits Class_PowerLoggerBase

  Dim LowPower As _Module_PW3365.ClassLowPower_PW3365

  ''' <summary>
  ''' The setter writes the count to three places: the shared module property that sizes new packet
  ''' arrays, the system manager's per-module record, and the backing field. The getter reads only
  ''' the backing field.
  ''' </summary>
  Private Property CH_COUNT_PW3365 As Integer
    Get
      Return m_CH_COUNT_PW3365
    End Get
    Set(ByVal value As Integer)
      mod_CH_COUNT_PW3365 = value
      SystemManager.SetChCountModel(ComID, ModuleID, value)
      m_CH_COUNT_PW3365 = value
    End Set
  End Property
  ''' <summary>
  ''' Stays 1 until the constructor takes the count from the system manager or LoadFile takes it
  ''' from the saved member array length.
  ''' </summary>
  Dim m_CH_COUNT_PW3365 As Integer = 1

  Dim m_ModelName As String
  Dim m_Serial As String

#Region "初期処理、終了処理"


  Public Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer,
                 ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
    MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

    ' The count must be set first so that CreateMeasMemberSetting and the ClassLowPower_PW3365
    ' constructor size their arrays to it.
    CH_COUNT_PW3365 = Manager.GetSystemManager().GetChCountModel(ComModule.ComID, ModuleID)

    ' When a saved file loads, the constructor returns early with its settings. When loading
    ' fails, LoadFile has already shown its error and the code falls through to build defaults as
    ' for a new module.
    If fNewCreate = False AndAlso MyManager.IsExistXmlSettingFile(Me) Then
      If LoadFile() = True Then Exit Sub
      fNewCreate = True
    End If

    LowPower = New _Module_PW3365.ClassLowPower_PW3365

    ' A freshly constructed device packet is converted through ToPCLowPower so the PC-side object
    ' and member settings start from the packet's initial values before SetDefaultValue overrides
    ' names, comments, units and alarm limits.
    Dim l As New ClassPW3365LowPower
    MeasMemberSetting = CreateMeasMemberSetting() 'デフォルトの測定子を生成
    ToPCLowPower(l, LowPower, MeasMemberSetting)
    SetDefaultValue(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

    ' Applied last so the member settings in use are the final defaults.
    SetMeasMember(MeasMemberSetting)
  End Sub

  Protected Overrides Sub DisposeFunc()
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
      ' The same id that RecClassID returns when recording is instantaneous only.
      Return 103
    End Get
  End Property

  'アラームフィルタが使用できる最小バージョン
  Private ReadOnly Property AlarmFilterEnabled() As Boolean
    Get
      ' Versions of 900 or more are shifted down by 700 before comparing: 934 becomes 234 and
      ' passes, while 233 stays 233 and fails.
      Dim v As Integer = Version
      If v >= 900 Then v -= 700
      Return v >= 234
    End Get
  End Property

  ''' <summary>
  ''' プレヒートが使用できるかを返します
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property PreHeatEnabled() As Boolean
    Get
      ' Same shift as the alarm filter check: 936 becomes 236 and fails, 937 becomes 237 and
      ' passes.
      Dim v As Integer = Version
      If v >= 900 Then v -= 700
      Return v >= 237
    End Get
  End Property

  ''' <summary>
  ''' Maps a preheat time index to seconds, which CheckRecord compares against the record interval.
  ''' Index 3 gives 10, and any index outside 0 to 5 gives 0.
  ''' </summary>
  Public Function PreHeatTime(ByVal item As Integer) As Integer
    Dim ar() As Integer = {1, 2, 5, 10, 30, 60}
    If item >= 0 AndAlso item < ar.Length Then
      Return ar(item)
    Else : Return 0
    End If
  End Function

  ''' <summary>
  ''' 4 バージョン以降をチェックする
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property IsEnabledVersion2304EdgeSelect() As Boolean
    Get
      ' Same version shift with threshold 245: 945 becomes 245 and passes.
      Dim v As Integer = Version
      If v >= 900 Then v -= 700
      Return v >= 245
    End Get
  End Property

#Region "PCへのロード"

  Public Overrides Function SaveFile() As Boolean
    ' The alarm filter flag is refreshed from the current version before saving, so the file holds
    ' the flag this version supports.
    SetMeasMemberSettingDependentUponVersion(MeasMemberSetting)

    Dim l As New StructSavePW3365
    l.Identity = Identity
    l.LowPower = LowPower
    l.Record = Record
    l.MemberSetting = MeasMemberSetting
    Return MyManager.SerializeSetting(Me, l)
  End Function
  Public Overrides Function LoadFile() As Boolean
    Dim L As Object = MyManager.DeserializeSetting(Me, GetType(_Module_PW3365.StructSavePW3365))
    ' Nothing means no readable file, which leads straight to the error message.
    If L IsNot Nothing Then
      Dim fLoaded As Boolean = False
      Try
        ' Taken from the saved array before validation. A Nothing MemberSetting throws here, the
        ' Catch ends the Try, and the load counts as failed.
        CH_COUNT_PW3365 = CType(L, _Module_PW3365.StructSavePW3365).MemberSetting.Length
        With CType(L, _Module_PW3365.StructSavePW3365)
          If .Identity IsNot Nothing Then Identity = .Identity
          LowPower = .LowPower
          MeasMemberSetting = .MemberSetting
          ' Exit Try leaves fLoaded False. Identity, LowPower and MeasMemberSetting are already
          ' replaced by then, and the constructor rebuilds LowPower and MeasMemberSetting on that
          ' path.
          If .Record Is Nothing OrElse LowPower Is Nothing OrElse _
             MeasMemberSetting Is Nothing OrElse _
             MeasMemberSetting.GetUpperBound(0) <> CH_COUNT_PW3365 - 1 Then Exit Try
          Record = .Record
          SetMeasMemberSettingDependentUponVersion(MeasMemberSetting)
        End With
        fLoaded = True
      Catch ex As Exception
        Exit Try
      End Try

      If fLoaded Then
        '起動時にMeasMemberに設定を行う
        SetMeasMember(MeasMemberSetting)
        Return True
      End If
    End If

    ' Parent id is shown with two digits and own id with a leading dash, so parent 3 and id 5 give
    ' "03" and "-05".
    MessageBox.Show(String.Format(Res_Class230x.Res_SettingFileError, Parent.ID.ToString("00"), ID.ToString("-00")))
    Return False
  End Function

  Public Sub GetSetting(ByRef r As H2300.ClassRecord, ByRef l As Module230x.ClassLowPower, ByRef m() As ModuleMeasMember.ClassMeasMemberSetting)
    ' Clones are returned so the caller can edit them without changing this module's state.
    r = Record.Clone()
    l = CType(LowPower.Clone, _Module_PW3365.ClassLowPower_PW3365)
    Dim ar(MeasMemberSetting.GetUpperBound(0)) As ModuleMeasMember.ClassMeasMemberSetting
    For i As Integer = 0 To ar.GetUpperBound(0)
      ar(i) = MeasMemberSetting(i).Clone
    Next
    m = ar
  End Sub

  Public Sub SetSetting(ByVal r As H2300.ClassRecord, ByVal l As Module230x.ClassLowPower, ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, ByVal ModuleID As Integer)
    SetModuleID(ModuleID)
    Record = r.Clone
    LowPower = l.Clone
    ' Copies into the existing array, so m needs at least as many elements as this module has
    ' channels; any extra elements are ignored.
    For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
      MeasMemberSetting(i) = m(i).Clone
    Next
    ' Display defaults are recomputed from the new low-power settings before the members are
    ' applied.
    SetDefaultDispSetting(LowPower, MeasMemberSetting)
    SetMeasMember(MeasMemberSetting)
  End Sub

#End Region '======================================================

#Region "ダイアログ関連"

  Protected Overrides Function ShowSettingFormFunc() As DialogResult
    Return ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
  End Function

#End Region '======================================================

#Region "通信へ渡す設定値作成"

  Protected Overrides Function _GetListOfModuleSettings() As System.Collections.Generic.List(Of H2300.I2300ClassData)
    Dim l As New List(Of H2300.I2300ClassData)
    ' The list holds a single item, the current settings converted to the device packet.
    l.Add(CType(To2300LowPower(LowPower, MeasMemberSetting), H2300.I2300ClassData))
    Return l
  End Function
  Protected Overrides Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As System.Collections.Generic.List(Of Byte), ByVal InstIDList As System.Collections.Generic.List(Of Byte))
    ' Class id &H8D matches ClassPW3365LowPower.ClassID, and instance 1 matches the instance used
    ' by SetAttributeAll and GetAttributeAll.
    ClassIDList.Add(&H8D)
    InstIDList.Add(&H1)
  End Sub
  '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

  '設定値を通信レイヤに設定格納
  Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
    Dim i As Integer = MyBase.FuncSendSetting(CommRes)
    ' Return code 1 means success throughout. Any other value from the base is passed on, and the
    ' low-power settings are not sent.
    If i <> 1 Then Return i
    Return SendTo2300_LowPower(CommRes, LowPower, MeasMemberSetting)
  End Function

  '設定を2300に設定値を送信し、同じ設定を得られることで、設定を確認します.
  Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
    Dim i As Integer = MyBase.SettingCheck(CommRes, fToPC, fResultSame)
    If i <> 1 Then Return i

    ' Re-set because the count is shared by all modules, and the packet created next must be sized
    ' for this module's channels.
    mod_CH_COUNT_PW3365 = CH_COUNT_PW3365
    Dim l2300 As New ClassPW3365LowPower()
    i = RecvFrom2300_LowPower(CommRes, l2300)
    If i <> 1 Then Return i

    Dim SendData2300 As ClassPW3365LowPower = To2300LowPower(LowPower, MeasMemberSetting)
    ' The device packet is round-tripped through the PC conversion so that it is normalized the
    ' same way as SendData2300 before the memory comparison.
    l2300 = Mask2300LowPower(l2300)
    ' On a difference, fToPC True pushes the PC settings to the device and False pulls the device
    ' settings into this module. fResultSame is only ever cleared here, never set.
    If CompMemory(l2300, SendData2300) = False Then
      fResultSame = False
      If fToPC Then
        Return SendTo2300_LowPower(CommRes, LowPower, MeasMemberSetting)
      Else
        ToPCLowPower(l2300, LowPower, MeasMemberSetting)
        SetMeasMember(MeasMemberSetting)
      End If
    End If

    Return 1
  End Function

  '実機から設定を取得
  Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
    Dim i As Integer = MyBase.GetSettingFromRealModule(CommRes)
    If i <> 1 Then Return i

    ' Re-set so the receive packet is sized for this module's channel count.
    mod_CH_COUNT_PW3365 = CH_COUNT_PW3365
    Dim lPw3365 As New ClassPW3365LowPower
    i = RecvFrom2300_LowPower(CommRes, lPw3365)
    ' The PC settings change only on a successful read; a failure code is returned as is.
    If i = 1 Then
      ToPCLowPower(lPw3365, LowPower, MeasMemberSetting)
      SetMeasMember(MeasMemberSetting)
    End If
    Return i

  End Function

  Private Function SendTo2300_LowPower(ByVal CommRes As Object, ByVal pcl As _Module_PW3365.ClassLowPower_PW3365,
                                       ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Integer
    Dim Send2300 As ClassPW3365LowPower = To2300LowPower(pcl, Member)
    ' Sends the whole attribute set of instance 1 for this module through the parent, which is
    ' cast to I2300ComModule.
    Return CType(Parent, H2300.I2300ComModule).SetAttributeAll(CommRes, Send2300, ModuleID, 1)
  End Function
  Private Function RecvFrom2300_LowPower(ByVal CommRes As Object, ByRef l As ClassPW3365LowPower) As Integer
    ' In simulation the current settings stand in for the device read, so a later comparison in
    ' SettingCheck finds no difference.
    If SIMULATION Then
      l = To2300LowPower(LowPower, MeasMemberSetting)
      Return 1
    End If

    Dim lRecv As H2300.I2300ClassData = l
    Dim ret As Integer = CType(Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, lRecv, ModuleID, 1)
    If ret <> 1 Then Return ret
    l = lRecv

    'コメント
    For i As Integer = 0 To Default230xComment.GetUpperBound(0)
      If l.Comment = Default230xComment(i) Then l.Comment = SysDefine.GetDefaultModuleName(ModuleType) : Exit For
    Next

    'スケール
    For i As Integer = 0 To CH_COUNT_PW3365 - 1
      If IsScaleOff(i, l) Then
        For j As Integer = 0 To Default230xUnit.GetUpperBound(0)
          If l.Unit(i).Text = Default230xUnit(j) Then l.Unit(i).Text = "" : Exit For
        Next
      End If
    Next
    Return 1
  End Function

#End Region '======================================================

#Region " 測定子名称 "

  Public Overrides ReadOnly Property [RecClassID](Optional ByVal RecordMode As Integer = -1) As Integer
    Get
      If IsRecModeInstOnly Then
        Return 103
      Else
        ' A RecordMode of -1 means Record.record_mode is used. Modes 0, 1 and 2 map to 103, 104
        ' and 105, so mode 2 gives 105, and any other mode throws an index error.
        Return New Integer() {103, 104, 105}(IIf(RecordMode = -1, Record.record_mode, RecordMode))
      End If
    End Get
  End Property
  Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
    Get
      ' Module type 3, or preheat being on, forces instantaneous-only recording.
      Return ModuleType = 3 OrElse LowPower.preheat
    End Get
  End Property

#End Region '======================================================

#Region "設定チェック"

  Public Overrides Function CheckRecord(ByVal s As ModuleRecord.ClassRecordSetting, ByRef msg As String) As Boolean

    If LowPower.preheat = False Then Return True  'プレヒートを使用しない場合はエラーは起こりえない
    ' Passes when the interval is not common or is at least the preheat time. With heat_time index
    ' 2 (5 s), a 10 s interval passes and a 2 s interval fails.
    If s.Setting.Common = False OrElse GetIntervalSec(s.Setting.CommonInterval) >= PreHeatTime(LowPower.heat_time) Then Return True

    ' プレヒートのアイドリング時間があります。
    ' 記録間隔は{0}に設定してください。
    ' 注1 ステーションの記録モードが記録インスタントモードの場合は、チェックを行いません。

    msg = String.Format(Res_Class230x.Res_CheckRecordError1 _
            , FullName, PreHeatTime(LowPower.heat_time).ToString & Res_Class230x.Res_sec, GetRecIntervalString(s.Setting.CommonInterval)) & vbCrLf & _
          Res_Class230x.Res_Note1

    Return False
  End Function

#End Region '======================================================

#Region "グラフ/測定器設定"

  Private Function CreateMeasMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting()
    ' One setting per channel, named CH1 to CHn; the alarm filter flag is then set from the
    ' firmware version.
    Dim l(CH_COUNT_PW3365 - 1) As ModuleMeasMember.ClassMeasMemberSetting
    For i As Integer = 0 To l.GetUpperBound(0)
      l(i) = New ModuleMeasMember.ClassMeasMemberSetting
      With l(i)
        .Name = "CH" & (i + 1).ToString
        .Comment = .Name
        .Enabled = True
        .ScaleEnabled = True

        .ModuleScale = True
        .ModuleAlarm = True        ' アラームが有効
        .ModuleAlarmOut = True     ' アラーム出力が有効
        .ModuleAlarmFilter = False
        With .Disp
          .DgtCustomized = False
          .ScaleMode = ModuleMeasMember.DispScaleMode.ZZMD_UNUSE
        End With
      End With
    Next
    SetMeasMemberSettingDependentUponVersion(l)
    Return l
  End Function
  Public Sub SetMeasMemberSettingDependentUponVersion(ByVal m() As ModuleMeasMember.ClassMeasMemberSetting)
    Dim fEnabled As Boolean = AlarmFilterEnabled
    For ch As Integer = 0 To m.GetUpperBound(0)
      m(ch).ModuleAlarmFilter = fEnabled
    Next

  End Sub

  '2300の設定値をPCに反映
  Private Sub ToPCLowPower(ByVal Source As ClassPW3365LowPower, ByVal Pc As ClassLowPower_PW3365,
                           ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)

    With Source

      Pc.Comment = .Comment
      ' Bit &H80 is split into RecUseMoniMode, so &H82 gives moni_mode 2 with RecUseMoniMode True.
      ' To2300LowPower ORs the bit back in.
      Pc.moni_mode = .moni_mode And (Not &H80) '記録中の変更フラグ以外ビットクリア
      Pc.RecUseMoniMode = (.moni_mode And &H80) <> 0 '記録中の変更フラグ

      For ch As Integer = 0 To Member.GetUpperBound(0)

        '＜内蔵アラーム＞
        Member(ch).IntAlarm.Enabled = False
        ' alarm_out 3 stands for preheat, and To2300LowPower writes 3 back when preheat is on.
        If .alarm_out = 3 Then
          Member(ch).IntAlarm.AlarmOut = 0
          Pc.preheat = True
        Else
          Member(ch).IntAlarm.AlarmOut = .alarm_out
          Pc.preheat = False
        End If
        If Pc.moni_mode = 2 Then
          ' In mode 2 the channel's HiValue carries the maximum integration value.
          Pc.MaxInteg(ch) = .Alarm(ch).HiValue
        ElseIf Pc.moni_mode = 4 Then
          ' In mode 4 the four bytes of channel 0's HiValue are read as a 32-bit time value and
          ' converted to a Date. This mirrors the CopyMemory write in To2300LowPower.
          Dim l As Integer = BitConverter.ToInt32(BitConverter.GetBytes(.Alarm(0).HiValue), 0)
          Pc.IntegResetTime = ToDate(l)
        Else
          Member(ch).IntAlarm.Enabled = ToVbBool(.alarm_mode(ch))

          ' The filter width is 16 bits: the low byte comes from alarm_filter and, except for type
          ' 3, the high byte from m_filter. So alarm_filter 44 with m_filter 1 gives 300.
          Dim w As Integer = .alarm_filter(ch)
          If ModuleType <> 3 Then
            w += CInt(.m_filter(ch)) << 8
          End If
          If w > 0 Then Member(ch).IntAlarm.FilterWidth = w 'イレギュラーな値をセットしないようにしとく

          If Member(ch).IntAlarm.Enabled Then
            Member(ch).IntAlarm.LoValue = .Alarm(ch).LoValue
            Member(ch).IntAlarm.HiValue = .Alarm(ch).HiValue
          Else
            ' A disabled alarm gets the widest limits.
            Member(ch).IntAlarm.LoValue = -FLT_MAX
            Member(ch).IntAlarm.HiValue = FLT_MAX
          End If
        End If

        ' An identity scale clears the member's scale. A scale that differs from the member's
        ' becomes a constant scale. A matching scale leaves the member unchanged.
        If IsScaleOff(ch, Source) Then

          Member(ch).ClearScale()

        ElseIf IsScaleSame(ch, Source, Member(ch)) = False Then

          Member(ch).ClearScale()
          Member(ch).Disp.ScaleMode = ModuleMeasMember.DispScaleMode.ZZMD_CONST_SCL
          Member(ch).Disp.ScaleA = .Scale(ch).A
          Member(ch).Disp.ScaleB = .Scale(ch).B
          Member(ch).Disp.DgtExpIndex = ToExpIndex(.scale_exp(ch))
          Member(ch).Disp.UnitWithoutExp = .Unit(ch).Text
          Member(ch).Disp.DgtCustomized = True


        End If

        Member(ch).Comment = .ChComment(ch).Text
        Member(ch).Enabled = Not ToVbBool(.ch_not_use(ch))    ' ﾁｬﾈﾙの使用

        ' With preheat on, pt_type(0) holds the heat time index and the per-channel pt_type is
        ' left as it was. Otherwise values outside 0 to 1 become 0.
        If Pc.preheat Then Pc.heat_time = .pt_type(0) _
        Else If .pt_type(ch) < 0 OrElse .pt_type(ch) > 1 Then Pc.pt_type(ch) = 0 _
        Else Pc.pt_type(ch) = .pt_type(ch)
        Pc.tc_type(ch) = .tc_type(ch)
        If ModuleType = 3 Then Pc.m_filter(ch) = .m_filter(ch)
        Pc.m_range(ch) = .m_range(ch)
        Pc.threshold(ch) = .threshold(ch)
      Next

      ' For type 3, pt_type(0) carries the edge direction, and To2300LowPower overwrites
      ' pt_type(0) with 1 or 0 after its loop.
      If ModuleType = 3 Then Pc.Edge2304Hi2Lo = (.pt_type(0) <> 0)

      ' Runs after m_range is copied, so display defaults are built from the updated ranges.
      SetDefaultDispSetting(Pc, Member)


    End With
  End Sub

  '装置用設定情報に変換
  Private Function To2300LowPower(ByVal Pc As ClassLowPower_PW3365, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As ClassPW3365LowPower
    mod_CH_COUNT_PW3365 = CH_COUNT_PW3365
    Dim x As New ClassPW3365LowPower
    With x

      .Comment = Pc.Comment
      .moni_mode = Pc.moni_mode
      If Pc.RecUseMoniMode Then .moni_mode = .moni_mode Or &H80 '記録中の変更フラグ
      ' Starts at 0 and, in normal mode, each channel overwrites it, so the last channel's
      ' AlarmOut or preheat value remains. In modes 2 and 4 it stays 0.
      .alarm_out = 0
      For ch As Integer = 0 To CH_COUNT_PW3365 - 1

        .alarm_mode(ch) = To2300Bool(False)
        If Pc.moni_mode = 2 Then
          .Alarm(ch).HiValue = Pc.MaxInteg(ch)
        ElseIf Pc.moni_mode = 4 Then
          ' Only the time of day is kept; the date is fixed at 2000-01-01.
          Dim tmp As Integer = To2300Time(New Date(2000, 1, 1, Pc.IntegResetTime.Hour, Pc.IntegResetTime.Minute, Pc.IntegResetTime.Second))
          ' The integer's bits are copied into the Single field rather than converted numerically.
          CopyMemory(.Alarm(ch).HiValue, tmp, 4)
        Else

          .alarm_mode(ch) = To2300Bool(Member(ch).IntAlarm.Enabled)
          .Alarm(ch).LoValue = Member(ch).IntAlarm.LoValue
          .Alarm(ch).HiValue = Member(ch).IntAlarm.HiValue
          'すべてのチャネルに有効なアラームは
          If Pc.preheat Then
            .alarm_out = &H3
          Else
            .alarm_out = Member(ch).IntAlarm.AlarmOut
          End If
        End If
        If AlarmFilterEnabled Then
          ' Only the low byte of the filter width goes here; the high byte goes to m_filter for
          ' types other than 3. Width 300 gives 44 here.
          .alarm_filter(ch) = CByte(Member(ch).IntAlarm.FilterWidth And &HFF)
        Else
          .alarm_filter(ch) = 0
        End If

        'スケール
        If Member(ch).Disp.ScaleMode = ModuleMeasMember.DispScaleMode.ZZMD_UNUSE Then
          .Scale(ch).A = 1.0#
          .Scale(ch).B = 0.0#
          .scale_exp(ch) = 0
          .Unit(ch).Text = ""
        Else
          .Scale(ch).A = Member(ch).Disp.ScaleA
          .Scale(ch).B = Member(ch).Disp.ScaleB
          .scale_exp(ch) = ToExpRealB(Member(ch).Disp.DgtExpIndex)
          .Unit(ch).Text = Member(ch).Disp.UnitWithoutExp
        End If

        .ch_not_use(ch) = To2300Bool(Not Member(ch).Enabled)
        .ChComment(ch).Text = Member(ch).Comment

        If Pc.preheat Then
          .pt_type(0) = CByte(Pc.heat_time)
        Else
          .pt_type(ch) = CByte(Pc.pt_type(ch))
        End If

        .tc_type(ch) = CByte(Pc.tc_type(ch))

        If ModuleType = 3 Then
          .m_filter(ch) = CByte(Pc.m_filter(ch))
        Else
          ' Width 300 gives a high byte of 1.
          .m_filter(ch) = CByte(255 And (Member(ch).IntAlarm.FilterWidth >> 8))
        End If
        .m_range(ch) = CByte(Pc.m_range(ch))
        .threshold(ch) = CByte(Pc.threshold(ch))
      Next

      If ModuleType = 3 Then
        .pt_type(0) = IIf(Pc.Edge2304Hi2Lo, 1, 0)
      End If

    End With
    Return x
  End Function

  Private Function Mask2300LowPower(ByVal Org As ClassPW3365LowPower) As ClassPW3365LowPower
    mod_CH_COUNT_PW3365 = CH_COUNT_PW3365
    ' Builds a throwaway PC object and default members so the conversion does not touch this
    ' module's own settings.
    Dim tmp As ClassLowPower_PW3365 = New ClassLowPower_PW3365
    Dim mem() As ModuleMeasMember.ClassMeasMemberSetting = CreateMeasMemberSetting()
    ToPCLowPower(Org, tmp, mem)
    Return To2300LowPower(tmp, mem)
  End Function

  Private Function IsScaleOff(ByVal ChIndex As Integer, ByVal l As ClassPW3365LowPower) As Boolean

    Dim UnitTmp As String = l.Unit(ChIndex).Text
    For i As Integer = 0 To Default230xUnit.GetUpperBound(0)
      If UnitTmp = Default230xUnit(i) Then UnitTmp = "" : Exit For
    Next

    ' A scale counts as off only for A 1, B 0, exponent 0 and a unit that is empty or a default
    ' unit string.
    Return l.Scale(ChIndex).A = 1 And l.Scale(ChIndex).B = 0 And l.scale_exp(ChIndex) = 0 And UnitTmp = ""

  End Function

  Private Function IsScaleSame(ByVal ChIndex As Integer, ByVal l As ClassPW3365LowPower, ByVal Member As ModuleMeasMember.ClassMeasMemberSetting) As Boolean
    With Member
      ' True only when the member uses a scale and all four fields equal the packet's.
      Return .Disp.ScaleMode <> ModuleMeasMember.DispScaleMode.ZZMD_UNUSE And _
             .Disp.ScaleA = l.Scale(ChIndex).A And _
             .Disp.ScaleB = l.Scale(ChIndex).B And _
             .Disp.DgtExpIndex = ToExpIndex(l.scale_exp(ChIndex)) And _
             .Disp.UnitWithoutExp = l.Unit(ChIndex).Text
    End With
  End Function

  Public Sub SetDefaultDispSetting(ByVal l As _Module_PW3365.ClassLowPower_PW3365,
                                    ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)
    Dim Unit As String, DgtNum As Integer, DgtIndex As Integer
    For ch As Integer = 0 To Member.GetUpperBound(0)
      ' Reset so that the ByRef output does not carry over the previous channel's unit.
      Unit = Nothing
      GetDefaultDispSetting(ch, l.m_range(ch), Unit, DgtNum, DgtIndex)
      With Member(ch).Disp
        .DefUnitWithoutExp = Unit : .DefDgtNum = DgtNum : .DefDgtExpIndex = DgtIndex
        ' Defaults are always stored. The unit in use is replaced only for unscaled channels, and
        ' the digit settings only when they are not customized.
        If .ScaleMode = ModuleMeasMember.DispScaleMode.ZZMD_UNUSE Then
          .UnitWithoutExp = .DefUnitWithoutExp
          If .DgtCustomized = False Then
            .DgtExpIndex = .DefDgtExpIndex : .DgtNum = .DefDgtNum
          End If
        End If

      End With
    Next
  End Sub

  Private Sub GetDefaultDispSetting(ByVal ChIndex As Integer, ByVal Range2305 As Integer, ByRef UnitWithoutExp As String, ByRef DgtNum As Integer, ByRef DgtExpIndex As Integer)
    ' Every module type takes the same branch: the unit from the member setting, one digit, and
    ' the exponent index for raw 0. The channel index and range argument do not change the result.
    Select Case ModuleType
      Case Else
        Dim Raw As Integer = 0
        UnitWithoutExp = MeasMemberSetting(ChIndex).Unit
        DgtNum = 1
        DgtExpIndex = ToExpIndex(Raw)
    End Select
  End Sub

#End Region '======================================================

#Region "状態-デフォルト値"

  Private Function Default230xUnit() As String()
    ' Single-entry lists compared against in RecvFrom2300_LowPower and IsScaleOff.
    Return New String(0) {"Default230xUnit"}
  End Function
  Private Function Default230xComment() As String()
    Return New String(0) {"Default230xComment"}
  End Function

  Private Sub SetDefaultValue(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer,
                              ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)

    Me.Model = GetSystemManager.GetModelName
    Me.Serial = GetSystemManager.GetSerialName
    Me.LowPower.Comment = GetSystemManager.GetDefaultModuleComment

    ' The internal id comes from the string hash of the default module comment, widened to Long.
    Dim h As Long = GetSystemManager.GetDefaultModuleComment.GetHashCode
    Me.SetInternalID(h)

    'チャネル毎の設定
    For ch As Integer = 0 To Me.MeasMemberSetting.Length - 1
      Me.MeasMemberSetting(ch).Comment = GetSystemManager.GetDefaultChComment(ch)
      Me.MeasMemberSetting(ch).Name = GetSystemManager.GetDefaultChId(ch)
      Me.MeasMemberSetting(ch).Disp.UnitWithoutExp = GetSystemManager.GetDefaultUnit(ch)
      Me.MeasMemberSetting(ch).Disp.DgtNum = 1
      Me.MeasMemberSetting(ch).Disp.DgtExpIndex = ToExpIndex(0)

      ' The alarm is disabled and given the widest limits.
      Me.MeasMemberSetting(ch).Alarm.Enabled = False
      Me.MeasMemberSetting(ch).Alarm.HiValue = FLT_MAX
      Me.MeasMemberSetting(ch).Alarm.LoValue = -FLT_MAX

    Next
  End Sub

  Public Property Model() As String
    Get
      Return Me.m_ModelName
    End Get
    Set(value As String)
      m_ModelName = value
    End Set
  End Property

  Public Property Serial() As String
    Get
      Return Me.m_Serial
    End Get
    Set(value As String)
      m_Serial = value
    End Set
  End Property

#End Region '======================================================


End Class
