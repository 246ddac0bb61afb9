' Manages one 2331 power-measurement module. It holds three kinds of settings: the power settings
' in Power, the recording settings in Record, and the per-member settings in MeasMemberSetting. It
' converts them to and from the packed Class2300Power structure, which serves both the live unit
' and the ModuleConfig file read through DLLDeclare. The constructor tries the XML settings file
' first, then that DLL-read file, then defaults from CreateMeasMemberSetting. ToPCPower and
' To2300Power are the two directions of the conversion, and SettingCheck compares through
' Mask2300Power, which sends device data through both of them. Because the member layout depends
' on Wiring, the member array is rebuilt whenever Wiring changes, and each change ends with
' SetMeasMember so the new settings take effect.
Option Strict On
Option Explicit On 


Imports Brilavel.SmartSite
Imports Brilavel.SmartSite.Lib


Public Class Class2331
    Inherits Class2300MeasModule

    ''' <summary>
    ''' Power settings in PC form. It is replaced wholesale by LoadFile and SetSetting and filled in
    ''' place by ToPCPower, so other code should not keep a reference to it across those calls.
    ''' </summary>
    Private Power As Module2331.ClassPower

    ''' <summary>
    ''' Settings come from the first source that works. An existing XML file is used first. If it is
    ''' missing or LoadFile fails, fNewCreate becomes True, which skips the DLL import and leaves
    ''' the defaults.
    ''' </summary>
    Public Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

        ' LoadFile fills Power, Record and MeasMemberSetting and applies them itself, so on
        ' success nothing below may run or it would overwrite the loaded values.
        If fNewCreate = False AndAlso MyManager.IsExistXmlSettingFile(Me) Then
            If LoadFile() = True Then Exit Sub
            fNewCreate = True
        End If

        '初期化
        Power = New Module2331.ClassPower
        ' Defaults are built for whatever Wiring a fresh ClassPower carries, so the member count
        ' matches that wiring until the DLL import replaces it.
        MeasMemberSetting = CreateMeasMemberSetting(Power.Wiring)

        ' This branch is reached only when no XML file existed and the caller did not ask for a
        ' new module, so the older configuration file is the remaining source.
        If fNewCreate = False Then
            'ModuleConfig.hioからの取得
            Dim FilePath As String = SystemManager.GetModuleSettingPath(False)
            Dim P2300 As New Module2331.Class2300Power
            Dim R2300 As New H2300.Class2300Record

            ' The member array is rebuilt from the file's wiring before ToPCPower runs, because
            ' ToPCPower indexes members by that wiring's layout.
            If DLLDeclare.ReadStructFromDLL(FilePath, Parent.ComID, ModuleID, R2300, P2300) = True Then
                MeasMemberSetting = CreateMeasMemberSetting(P2300.Wiring)
                ToPCPower(P2300, Power, MeasMemberSetting)
                ToPCRecord(R2300, Record)
                ' Per-channel settings from the same file are mapped onto the members last, so
                ' they overwrite the defaults CreateMeasMemberSetting gave them.
                Dim ChSet() As DLLDeclare.CHSettingType = DLLDeclare.ReadVB6PCSettingFile(FilePath, Parent.ComID, ModuleID)
                VB6ToClassMeasMemberSetting(Power.Wiring, MeasMemberSetting, ChSet)
            End If
        End If

        '設定の適応
        SetMeasMember(MeasMemberSetting)
    End Sub


    '========================================================
    '終了処理

    Protected Overrides Sub DisposeFunc()
        '現在は基本クラス処理のみ
        MyBase.DisposeFunc()
    End Sub

    Protected Overrides Sub RemoveFunc()
        '現在は基本クラス処理のみ
        MyBase.RemoveFunc()
    End Sub


    '========================================================
    'プロパティ

    'コメント
    Public Overrides ReadOnly Property ModuleComment() As String
        Get
            Return Power.Comment
        End Get
    End Property

    'モニタークラスID
    Public Overrides ReadOnly Property MonitorClassID() As Integer
        Get
            ' The array is indexed directly by Wiring 0 to 3. Wiring 1 and 2 share an entry, so
            ' 1P3W and 3P3W report the same ID; for example Wiring 3 returns 112.
            Dim MonClassIDs() As Integer = New Integer() {106, 109, 109, 112}
            Return MonClassIDs(Power.Wiring)
        End Get
    End Property

    '軽量アラーム拡張をONにする
    Public Overrides Sub CopyPCAlarmToIntAlarm()
        ' Setting AlarmIandU before the base copy makes To2300Power choose AlarmEx 2, so current
        ' and voltage alarms are packed per phase.
        Power.AlarmIandU = True
        MyBase.CopyPCAlarmToIntAlarm()
    End Sub

    '結線数
    Public ReadOnly Property Wiring() As Integer
        Get
            Return Power.Wiring
        End Get
    End Property

    'V2.3以降でV9.0未満のみ軽量アラーム拡張を認定する
    Public ReadOnly Property AlarmExtendEnabled() As Boolean
        Get
            ' Both bounds apply to the same Version value. For example, 230 and 899 enable the
            ' extension, while 229 and 900 do not.
            Return (230 <= CType(Me, Class2300MeasModule).Version) And (CType(Me, Class2300MeasModule).Version < 900)
        End Get
    End Property

    '========================================================
    '2331固有定数と関数
    '========================================================
    'メンバー番号の振り分け関数
    Private Delegate Function DelegateGetMemberIndex(ByVal Wiring As Integer) As Integer()
    ''' <summary>
    ''' The array order fixes the Group numbers accepted by GetMemberIndex: 0 is U, 1 is I, 2 is P,
    ''' 3 is PF, 4 is FREQ and 5 is Wh.
    ''' </summary>
    Private Shared GetMemberIndexFunc() As DelegateGetMemberIndex = _
        New DelegateGetMemberIndex() {AddressOf GetMemberIndex_U, AddressOf GetMemberIndex_I, AddressOf GetMemberIndex_P, _
                                        AddressOf GetMemberIndex_PF, AddressOf GetMemberIndex_FREQ, AddressOf GetMemberIndex_Wh}
    ''' <summary>
    ''' Returns the member indexes of one measurement group for a wiring. For example, Group 1 with
    ''' Wiring 3 gives {3, 4, 5}.
    ''' </summary>
    Public Shared Function GetMemberIndex(ByVal Group As Integer, ByVal Wiring As Integer) As Integer()
        ' An out-of-range group raises an assertion and then falls back to group 0, so callers
        ' always get an array.
        If Group < 0 Or Group > GetMemberIndexFunc.GetUpperBound(0) Then
            Trace.Assert(False)
            Group = 0
        End If
        Return GetMemberIndexFunc(Group)(Wiring)
    End Function

    ''' <summary>
    ''' The GetMemberIndex_ functions together define the member layout. 1P2W has 6 members (U 0, I
    ''' 1, P 2, PF 3, FREQ 4, Wh 5), 3P4W has 10 with three phases each of U and I, and every other
    ''' wiring has 8 with two phases.
    ''' </summary>
    Public Shared Function GetMemberIndex_U(ByVal Wiring As Integer) As Integer()
        'UをOn/Offするには全相On/Offとなる
        'U-aをOn/Offするには他phaseの同名chも一緒にOn/Offする
        '全相On/OffならU1を返し、所定の相On/OffならU-aのindexを返す
        Select Case Wiring
            Case 0  '1P2W
                Return New Integer(0) {0}
            Case 3  '3P4W
                Return New Integer(2) {0, 1, 2}
            Case Else
                Return New Integer(1) {0, 1}
        End Select
    End Function

    ''' <summary>
    ''' Current indexes follow directly after the voltage phases, so they start at 1, 2 or 3
    ''' depending on how many U phases the wiring has.
    ''' </summary>
    Public Shared Function GetMemberIndex_I(ByVal Wiring As Integer) As Integer()
        Select Case Wiring
            Case 0  '1P2W
                Return New Integer(0) {1}
            Case 3  '3P4W
                Return New Integer(2) {3, 4, 5}
            Case Else
                Return New Integer(1) {2, 3}
        End Select
    End Function

    Public Shared Function GetMemberIndex_P(ByVal Wiring As Integer) As Integer()
        Select Case Wiring
            Case 0  '1P2W
                Return New Integer(0) {2}
            Case 3  '3P4W
                Return New Integer(0) {6}
            Case Else
                Return New Integer(0) {4}
        End Select
    End Function

    Public Shared Function GetMemberIndex_PF(ByVal Wiring As Integer) As Integer()
        Select Case Wiring
            Case 0  '1P2W
                Return New Integer(0) {3}
            Case 3  '3P4W
                Return New Integer(0) {7}
            Case Else
                Return New Integer(0) {5}
        End Select
    End Function

    Public Shared Function GetMemberIndex_FREQ(ByVal Wiring As Integer) As Integer()
        Select Case Wiring
            Case 0  '1P2W
                Return New Integer(0) {4}
            Case 3  '3P4W
                Return New Integer(0) {8}
            Case Else
                Return New Integer(0) {6}
        End Select
    End Function

    Public Shared Function GetMemberIndex_Wh(ByVal Wiring As Integer) As Integer()
        Select Case Wiring
            Case 0  '1P2W
                Return New Integer(0) {5}
            Case 3  '3P4W
                Return New Integer(0) {9}
            Case Else
                Return New Integer(0) {7}
        End Select
    End Function


    'VB6ClassMeasMemberSettingへの変換関数
    Private Shared Sub VB6ToClassMeasMemberSetting(ByVal Wiring As Integer, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting, _
                                                    ByVal CHSet() As DLLDeclare.CHSettingType)
        ' Position m in each table gives the channel number in the VB6 channel array for member m.
        ' The table lengths 6, 8 and 10 equal the member counts for those wirings, so Member must
        ' have been built for the same Wiring.
        Static MemberIndex_1P2W() As Integer = {0, 3, 9, 21, 27, 28}
        Static MemberIndex_1P3W() As Integer = {0, 1, 3, 4, 9, 21, 27, 28}
        Static MemberIndex_3P4W() As Integer = {0, 1, 2, 3, 4, 5, 9, 21, 27, 28}

        Dim m As Integer

        ' Without channel data the members keep their current settings.
        If CHSet Is Nothing Then Exit Sub

        ' A Wiring outside 0 to 3 matches no case, so nothing is copied.
        Select Case Wiring
            Case 0  '1P2W
                For m = 0 To Member.GetUpperBound(0) Step 1
                    'indexが対応しているよう
                    DLLDeclare.ToClassMeasMemberSetting(Member(m), CHSet(MemberIndex_1P2W(m)))
                Next

            Case 1, 2 '1P3W, 3P3W
                For m = 0 To Member.GetUpperBound(0) Step 1
                    'indexが対応しているよう
                    DLLDeclare.ToClassMeasMemberSetting(Member(m), CHSet(MemberIndex_1P3W(m)))
                Next

            Case 3  '3P4W
                For m = 0 To Member.GetUpperBound(0) Step 1
                    'indexが対応しているよう
                    DLLDeclare.ToClassMeasMemberSetting(Member(m), CHSet(MemberIndex_3P4W(m)))
                Next
        End Select
    End Sub


    '========================================================
    '設定の読み書き

    'ToXML
    Public Overrides Function SaveFile() As Boolean
        ' All four parts are saved together, so LoadFile can restore a consistent set.
        Dim FileSet As Module2331.StructSave2331
        FileSet.Identity = Identity
        FileSet.Power = Power
        FileSet.Record = Record
        FileSet.MemberSetting = MeasMemberSetting
        Return MyManager.SerializeSetting(Me, FileSet)
    End Function

    'FromXML
    Public Overrides Function LoadFile() As Boolean
        ' LoadFile restores only Record when it fails, so the caller keeps its previous Record.
        Dim PrevRecord As H2300.ClassRecord = Me.Record

        Dim FileSet As Object
        ' A missing or unreadable file returns Nothing, which skips the block and falls through to
        ' Error_Exit.
        FileSet = MyManager.DeserializeSetting(Me, GetType(Module2331.StructSave2331))

        If FileSet IsNot Nothing Then
            Try
                Dim fs As Module2331.StructSave2331 = CType(FileSet, Module2331.StructSave2331)
                ' An absent Identity keeps the current one, but the other three parts must all be
                ' present or the load counts as failed.
                If fs.Identity IsNot Nothing Then Identity = fs.Identity
                Power = fs.Power
                Record = fs.Record
                MeasMemberSetting = fs.MemberSetting
                If Record Is Nothing OrElse Power Is Nothing OrElse MeasMemberSetting Is Nothing Then
                    GoTo Error_Exit
                End If
            Catch ex As Exception
                ' A stored object of the wrong type makes the cast throw, which is handled as a
                ' failed load.
                GoTo Error_Exit
            End Try

            '軽量アラーム拡張対象機種バージョンならModuleAlarmFilterをtrueにする
            If AlarmExtendEnabled Then
                Dim StSet As ModuleMeasMember.ClassMeasMemberSetting
                ' Files saved earlier may hold False here, so a firmware version that supports the
                ' extension forces every member's filter flag on.
                For Each StSet In MeasMemberSetting
                    StSet.ModuleAlarmFilter = True
                Next StSet
            End If

            ' The loaded members take effect only through SetMeasMember. Returning True tells the
            ' constructor not to build defaults.
            SetMeasMember(MeasMemberSetting)
            Return True
        End If

' Every failure path ends here. The message shows the parent ID as two digits and this ID with a
' leading dash, so parent 3 and module 5 give "03" and "-05".
Error_Exit:
        Me.Record = PrevRecord
        System.Windows.Forms.MessageBox.Show(String.Format(My.Resources.Res_Class2331.Res_SettingFileError, Parent.ID.ToString("00"), ID.ToString("-00")))
        Return False
    End Function


    '========================================================
    '設定値

    Public Sub GetSetting(ByRef r As H2300.ClassRecord, ByRef p As Module2331.ClassPower, _
                                            ByRef m() As ModuleMeasMember.ClassMeasMemberSetting)
        ' Every part is cloned, including each member, so the caller can edit the results without
        ' changing this module until SetSetting is called.
        r = Record.Clone()
        p = Power.Clone()
        Dim mn(MeasMemberSetting.GetUpperBound(0)) As ModuleMeasMember.ClassMeasMemberSetting
        Dim i As Integer
        For i = 0 To mn.GetUpperBound(0) Step 1
            mn(i) = MeasMemberSetting(i).Clone()
        Next i
        m = mn
    End Sub


    'シミュレーション用に変更モジュールの設定値をセットする
    Public Sub SetSetting(ByVal r As H2300.ClassRecord, ByVal p As Module2331.ClassPower, _
                                            ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, ByVal ModuleID As Integer)

        ' The module ID is set before the settings are copied, so the new settings belong to the
        ' new ID.
        SetModuleID(ModuleID)
        Record = r.Clone()
        Power = p.Clone()

        ' ReDim without Preserve is used only when the lengths differ. The loop then clones every
        ' entry from m, so no old member survives a wiring change.
        If MeasMemberSetting.GetUpperBound(0) <> m.GetUpperBound(0) Then
            ReDim MeasMemberSetting(m.GetUpperBound(0))
        End If

        Dim i As Integer
        For i = 0 To MeasMemberSetting.GetUpperBound(0) Step 1
            MeasMemberSetting(i) = m(i).Clone()
        Next i
        SetMeasMember(MeasMemberSetting)
    End Sub


    '========================================================
    '設定画面

    Protected Overrides Function ShowSettingFormFunc() As System.Windows.Forms.DialogResult
        Return LibBridge.ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function


    '========================================================
    ' IHioModuleClass持ち込む

    '------------------------------
    ' I2300ComModule

    Protected Overrides Function _GetListOfModuleSettings() As System.Collections.Generic.List(Of H2300.I2300ClassData)
        ' The list holds exactly one entry: the device-format image of the current power and
        ' member settings.
        Dim c As New System.Collections.Generic.List(Of H2300.I2300ClassData)
        c.Add(To2300Power(Power, MeasMemberSetting))
        Return c
    End Function

    Protected Overrides Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As System.Collections.Generic.List(Of Byte), ByVal InstIDList As System.Collections.Generic.List(Of Byte))
        ' Adds one class ID and instance ID pair to the caller's lists. These are the command
        ' identifiers for the single entry returned by _GetListOfModuleSettings.
        ClassIDList.Add(&H8E)
        InstIDList.Add(&H1)
    End Sub


    '------------------------------
    'IHioModule

    'SendSetting
    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        Dim ret As Integer
        ' A return of 1 means success here. Any other code is passed straight back, so the power
        ' settings are sent only after the base settings went through.
        ret = MyBase.FuncSendSetting(CommRes)
        If ret <> 1 Then Return ret

        ' The power image is built from the current settings at send time, so any edits made since
        ' the last SaveFile are sent too.
        ret = SendTo2300_Power(CommRes, Power, MeasMemberSetting)

        Return ret
    End Function

    'CompSetting
    Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
        Dim ret As Integer
        ' fResultSame is only ever cleared in this method, never set, so it keeps the base check's
        ' result when the power settings match.
        ret = MyBase.SettingCheck(CommRes, fToPC, fResultSame)
        If ret <> 1 Then Return ret

        Dim P2300 As New Module2331.Class2300Power
        Dim Compo23 As Module2331.Class2300Power

        '実機から読み込み
        ret = RecvFrom2300_Power(CommRes, P2300)
        If ret <> 1 Then Return ret

        ' The device's voltage setting is adopted and saved before comparing, so a voltage
        ' difference never counts as a mismatch and is never written back to the device.
        If P2300.Volt <> Power.Volt Then
            Power.Volt = P2300.Volt
            SaveFile()
        End If

        '比較
        Compo23 = To2300Power(Power, MeasMemberSetting)
        P2300 = Mask2300Power(P2300)
        If H2300.CompMemory(P2300, Compo23) = False Then
            fResultSame = False
            ' When fToPC is True, the PC settings are written to the device. Otherwise the
            ' device's settings replace the PC ones.
            If fToPC Then
                ret = SendTo2300_Power(CommRes, Power, MeasMemberSetting)
                If ret <> 1 Then Return ret
            Else
                ' The member array is rebuilt only when the wiring changed, so member settings the
                ' device image does not carry survive when the wiring stays the same.
                If Compo23.Wiring <> P2300.Wiring Then
                    MeasMemberSetting = CreateMeasMemberSetting(P2300.Wiring)
                End If
                ToPCPower(P2300, Power, MeasMemberSetting)
                SetMeasMember(MeasMemberSetting)
            End If
        End If

        Return 1
    End Function

    'GetSettingFromRealModule
    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        Dim ret As Integer
        ' Reads the base settings first and stops on any code other than 1, so a partial read
        ' never reaches the power conversion.
        ret = MyBase.GetSettingFromRealModule(CommRes)
        If ret <> 1 Then Return ret

        Dim P2300 As New Module2331.Class2300Power
        ret = RecvFrom2300_Power(CommRes, P2300)
        If ret <> 1 Then Return ret

        ' The wiring is compared against Power before ToPCPower overwrites it. Without this order
        ' the change would go unnoticed and the member layout would be wrong.
        If P2300.Wiring <> Power.Wiring Then
            MeasMemberSetting = CreateMeasMemberSetting(P2300.Wiring)
        End If
        ToPCPower(P2300, Power, MeasMemberSetting)
        SetMeasMember(MeasMemberSetting)

        Return 1
    End Function

    Private Function SendTo2300_Power(ByVal CommRes As Object, ByVal pc As Module2331.ClassPower, _
                                                                ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Integer
        ' The device image is written through the parent communication module, addressed by this
        ' module's ID.
        Return CType(Parent, H2300.I2300ComModule).SetAttributeAll(CommRes, To2300Power(pc, Member), ModuleID, +1)
    End Function

    Private Function RecvFrom2300_Power(ByVal CommRes As Object, ByRef c As Module2331.Class2300Power) As Integer
        ' In simulation there is no device, so the current settings are returned in device form.
        ' SettingCheck then finds no difference.
        If ModuleSystem.SIMULATION Then
            c = To2300Power(Power, MeasMemberSetting)
            Return 1
        End If

        Dim Dmy2300 As H2300.I2300ClassData
        ' GetAttributeAll receives the instance as the interface type and may replace it, so the
        ' result is cast back before use. After a successful read, a device comment equal to the
        ' fixed text on the next lines is replaced with the default module name for this type.
        Dmy2300 = CType(c, H2300.I2300ClassData)
        Dim ret As Integer = CType(Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, Dmy2300, ModuleID, +1)
        If ret <> 1 Then Return ret
        c = CType(Dmy2300, Module2331.Class2300Power)

        'V2.2のbug対応
        If c.Comment = "2331 POWER METER MODULE" Then c.Comment = SysDefine.GetDefaultModuleName(ModuleType)

        Return 1
    End Function


    '========================================================
    '記録

    Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
        Get
            Return False
        End Get
    End Property

    'RecordedPacket用ClassID
    Public Overrides ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            ' Each array holds one ID per record mode 0 to 2. For example, Wiring 3 with record
            ' mode 1 gives 113, and Wiring 1 or 2 use the middle array.
            Dim RecClassIDs3P4W() As Integer = New Integer() {112, 113, 114}
            Dim RecClassIDs1P3W() As Integer = New Integer() {109, 110, 111}
            Dim RecClassIDs1P2W() As Integer = New Integer() {106, 107, 108}
            ' An explicit RecordMode overrides the stored record_mode. The default of -1 means the
            ' stored one is used.
            Dim Mode As Integer = CInt(IIf(RecordMode = -1, Record.record_mode, RecordMode))
            Select Case Power.Wiring
                Case 0  '1P2W
                    Return RecClassIDs1P2W(Mode)
                Case 3  '3P4W
                    Return RecClassIDs3P4W(Mode)
                Case Else
                    Return RecClassIDs1P3W(Mode)
            End Select
        End Get
    End Property

    '記録メンバーの取得
    Protected Overrides Sub GetRecMember(ByVal MemberList As System.Collections.Generic.List(Of ClassMeasMember), _
                                                ByVal AttrList As System.Collections.Generic.List(Of ClassMeasModule.EnumRecAttribute), _
                                                ByVal rMode As Integer, Optional ByVal fEnabledOnly As Boolean = True)

        ' A value of -1 means the module's own record mode is used.
        If rMode = -1 Then rMode = Record.record_mode
        Dim g As Integer
        Dim m As Integer
        ' Each member is listed once per group of the record mode, paired with that group's
        ' attribute, so MemberList and AttrList stay the same length and in the same order.
        For g = 0 To GetRecModeGroupCount(rMode) - 1 Step 1
            ' The loop stops before the last member, which is added once below with the Integ
            ' attribute instead of once per group.
            For m = 0 To MeasMember.GetUpperBound(0) - 1 Step 1
                If (fEnabledOnly) And (MeasMember(m).Enabled = False) Then Continue For
                MemberList.Add(MeasMember(m))
                If rMode = 0 Then
                    'Inst(g==0)のみ
                    AttrList.Add(EnumRecAttribute.Inst)
                Else
                    AttrList.Add(CType(g, EnumRecAttribute))
                End If
            Next m
        Next g
        ' The last member is added even when disabled if fEnabledOnly is False, which matches how
        ' the loop treats the other members.
        If (fEnabledOnly = False) OrElse (MeasMember(MeasMember.GetUpperBound(0)).Enabled) Then
            'イベントカウント
            MemberList.Add(MeasMember(MeasMember.GetUpperBound(0)))
            AttrList.Add(EnumRecAttribute.Integ)
        End If

    End Sub

    'データから記録メンバーを選び出す
    Public Overrides Function ChoiceRecMeasMember(ByVal MeasAssmbly As H2300.ClassMeasAssmbly) As Single()
        ' Data whose ClassID does not match the current wiring and record mode is ignored by
        ' returning Nothing.
        If MeasAssmbly.ClassID <> Me.RecClassID() Then
            '２００６年４月１３日 ~ Recordedよりクラス変更して記録開始時にはRecordedが先行している
            Return Nothing
        Else
            ' Returns a copy of the measurement values, so the caller cannot change the arrays
            ' held by MeasAssmbly.
            Dim m(MeasAssmbly.Meas.GetUpperBound(0)) As Single
            For i As Integer = 0 To m.GetUpperBound(0) Step 1
                m(i) = MeasAssmbly.Meas(i)
            Next i
            Return m
        End If
    End Function

    '========================================================
    '2300固有関数

    '2331のClassMeasMemberSettingを生成する関数
    Public Function CreateMeasMemberSetting(ByVal Wiring As Integer) As ModuleMeasMember.ClassMeasMemberSetting()
        ' The member count and the name, unit and digit lists all come from Module2331 for the
        ' same Wiring. The lists are indexed by member number, so they must be at least as long as
        ' the count.
        Dim m(Module2331.Get2331MemberCount(Wiring) - 1) As ModuleMeasMember.ClassMeasMemberSetting
        Dim NameList() As String = Module2331.Get2331DefaultMemberName(Wiring)
        Dim MeasdUnitList() As String = Module2331.Get2331UnitWithoutExp(Wiring)
        Dim MeasdDgtNumList() As Integer = Module2331.Get2331DefaultDgtNum(Wiring)

        ' Each member starts enabled, unscaled and with module alarm and alarm output on. The
        ' filter flag follows AlarmExtendEnabled, so the result depends on this instance's
        ' Version.
        For i As Integer = 0 To m.GetUpperBound(0) Step 1
            m(i) = New ModuleMeasMember.ClassMeasMemberSetting
            With m(i)
                .Name = NameList(i)
                .Comment = .Name
                .Enabled = True
                .ScaleEnabled = False
                .ModuleScale = False
                .ModuleAlarm = True
                .ModuleAlarmOut = True
                If AlarmExtendEnabled Then
                    .ModuleAlarmFilter = True
                Else
                    .ModuleAlarmFilter = False
                End If
            End With
            With m(i).Disp
                .DgtCustomized = False
                .DefUnitWithoutExp = MeasdUnitList(i)
                .DefDgtNum = MeasdDgtNumList(i)
                ' The default exponent index corresponds to exponent 0. The working unit, digits
                ' and exponent are copied from the defaults, and DgtCustomized is False to mark
                ' them as uncustomized.
                .DefDgtExpIndex = ModuleValue.ToExpIndex(0)
                .UnitWithoutExp = .DefUnitWithoutExp
                .DgtNum = .DefDgtNum
                .DgtExpIndex = .DefDgtExpIndex
            End With

        Next
        Return m

    End Function

    'Class2300PowerからClassPowerへの変換関数
    Private Sub ToPCPower(ByVal Source As Module2331.Class2300Power, ByVal Pc As Module2331.ClassPower, _
                                                            ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)

        ' fSetOK becomes False whenever alarm slots carry other data. That happens in monitor
        ' modes 2 and 4 and in current-only mode, and in those cases no alarm is imported below.
        Dim fSetOK As Boolean = True

        With Source
            Pc.Comment = .Comment

            Pc.Wiring = .Wiring
            Pc.Volt = .Volt
            Pc.Clamp = .Clamp
            Pc.ZeroSuppressOff = H2300.ToVbBool(.ZeroSuppressOff)
            Pc.Ct = .Ct
            Pc.Vt = .Vt
            ' Toku is split into two flags. A value of 1 sets TokuP1P2P3, 2 sets TokuCurrOnly, and
            ' any other value leaves both False.
            Pc.TokuP1P2P3 = (.Toku = 1)
            Pc.TokuCurrOnly = (.Toku = 2)
            Pc.moni_mode = .moni_mode
            ' Monitor mode 2 stores the maximum integration value in the high limit of alarm slot
            ' 3, and this is checked before the current-only case.
            If Source.moni_mode = 2 Then
                Pc.MaxInteg = Source.Alarm(3).HiValue
                fSetOK = False
            ElseIf Source.moni_mode = 4 Then
                'tempにいったん入れないとutcになってしまう
                Dim temp As Integer = System.BitConverter.ToInt32(System.BitConverter.GetBytes(Source.Alarm(3).HiValue), 0)
                ' For mode 4 the Single's four bytes are reinterpreted as an Int32 rather than
                ' converted numerically, because the time is stored in the float slot as raw bits.
                Pc.IntegResetTime = H2300.ToDate(temp)
                fSetOK = False
            ElseIf Pc.TokuCurrOnly Then
                'Currentのみ
                Pc.FixedU = Source.Alarm(1).LoValue
                ' In current-only mode, slot 1 carries the fixed voltage in its low value and the
                ' fixed power factor in its high value.
                Pc.FixedPF = Source.Alarm(1).HiValue
                fSetOK = False
            End If
        End With

        'アラームのコピー
        Dim m As Integer
        ' Every member alarm is reset first: disabled, full float range and filter width 1. Any
        ' member not matched below therefore ends up with no alarm, and all members share the
        ' device's single alarm_out.
        For m = 0 To Member.GetUpperBound(0) Step 1
            With Member(m).IntAlarm
                .Enabled = False
                .LoValue = -FLT_MAX
                .HiValue = FLT_MAX
                .FilterWidth = 1
                .AlarmOut = Source.alarm_out
            End With
        Next m

        ' AlarmIandU is cleared here and set again only in the per-phase branch, so it mirrors the
        ' device's AlarmEx value.
        Pc.AlarmIandU = False   'V2.3の軽量アラーム拡張設定をOffにする
        ' An alarm_mode of 0 means no device alarm, so all members keep the reset state.
        If fSetOK And (Source.alarm_mode <> 0) Then
            ' For AlarmEx 0, alarm_para chooses both the member through ToMemberIndex and the
            ' Alarm slot that holds its limits. An alarm_para with no member for this wiring is
            ' ignored.
            If Source.AlarmEx = 0 Then
                'ExtendAlarmでない
                Dim mind As Integer = ToMemberIndex(Source.alarm_para, Source.Wiring)
                If mind <> -1 Then
                    With Member(mind).IntAlarm
                        .Enabled = True
                        .LoValue = Source.Alarm(Source.alarm_para).LoValue
                        .HiValue = Source.Alarm(Source.alarm_para).HiValue
                    End With
                End If
            Else
                'ExtendAlarm
                Dim ks As Module2331.Class2300Power.z2331NewAlarm = Source.CopyNewSetting()
                ' For AlarmEx 1, the single alarm's limits and filter width come from slot 0 of
                ' the extended block instead of the Alarm array.
                If Source.AlarmEx = 1 Then
                    Dim mind As Integer = ToMemberIndex(Source.alarm_para, Source.Wiring)
                    If mind <> -1 Then
                        With Member(mind).IntAlarm
                            .Enabled = True
                            .LoValue = ks.Alarm(0).LoValue
                            .HiValue = ks.Alarm(0).HiValue
                            ' The filter width is split over two bytes. For example, a low byte of
                            ' 44 and an upper byte of 1 give 44 + 256 = 300.
                            .FilterWidth = ks.FilterWidth(0) + (CInt(ks.FilterWidthUpper(0)) << 8)
                        End With
                    End If
                Else
                    ' Any other AlarmEx value holds per-phase voltage alarms in extended slots 0
                    ' to 2 and current alarms in slots 3 to 5.
                    Pc.AlarmIandU = True
                    Dim mind() As Integer = GetMemberIndex_U(Source.Wiring)
                    For i As Integer = 0 To mind.GetUpperBound(0) Step 1
                        With Member(mind(i)).IntAlarm
                            .LoValue = ks.Alarm(i).LoValue
                            .HiValue = ks.Alarm(i).HiValue
                            ' A phase counts as enabled only when its range is narrower than the
                            ' full float range, because unused slots hold -FLT_MAX and FLT_MAX.
                            .Enabled = Not ((.LoValue <= -FLT_MAX) And (.HiValue >= FLT_MAX))
                            .FilterWidth = ks.FilterWidth(i) + (CInt(ks.FilterWidthUpper(i)) << 8)
                        End With
                    Next i
                    mind = GetMemberIndex_I(Source.Wiring)
                    For i As Integer = 0 To mind.GetUpperBound(0) Step 1
                        With Member(mind(i)).IntAlarm
                            ' Current phases are offset by 3 in the extended block, whatever the
                            ' wiring. With Wiring 0 only slot 3 is read.
                            .LoValue = ks.Alarm(i + 3).LoValue
                            .HiValue = ks.Alarm(i + 3).HiValue
                            .Enabled = Not ((.LoValue <= -FLT_MAX) And (.HiValue >= FLT_MAX))
                            .FilterWidth = ks.FilterWidth(i + 3) + (CInt(ks.FilterWidthUpper(i + 3)) << 8)
                        End With
                    Next i
                End If
            End If
        End If

        If AlarmExtendEnabled Then
            '軽量アラーム拡張対象機種バージョンならModuleAlarmFilterをtrueにする
            Dim j As Integer
            For j = 0 To Member.GetUpperBound(0) Step 1
                Member(j).ModuleAlarmFilter = True
            Next j
        End If
    End Sub

    Private Function To2300Power(ByVal Pc As Module2331.ClassPower, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Module2331.Class2300Power

        Dim P2300 As New Module2331.Class2300Power
        Dim i As Integer

        P2300.Comment = Pc.Comment
        ' Narrowing conversions throw an OverflowException if a PC value does not fit, for example
        ' Ct above the Short range.
        P2300.Wiring = CByte(Pc.Wiring)
        P2300.Volt = CByte(Pc.Volt)
        P2300.Clamp = CByte(Pc.Clamp)
        P2300.ZeroSuppressOff = H2300.To2300Bool(Pc.ZeroSuppressOff)
        P2300.Ct = CShort(Pc.Ct)
        P2300.Vt = CShort(Pc.Vt)
        P2300.moni_mode = CByte(Pc.moni_mode)
        ' Toku is set to 1 here and may be set to 2 only in the current-only branch below.
        ' Otherwise it keeps the value from the new instance.
        If Pc.TokuP1P2P3 Then P2300.Toku = 1

        'とりあえず全ての内部アラームをOff
        P2300.alarm_mode = 0
        ' The device has one alarm output setting, so only member 0's AlarmOut is sent. This
        ' matches ToPCPower, which copies it to every member.
        P2300.alarm_out = CByte(Member(0).IntAlarm.AlarmOut)
        P2300.alarm_para = 0
        ' All alarm slots start at the full float range, so slots not used below read as disabled,
        ' which is how ToPCPower recognises them.
        For i = 0 To P2300.Alarm.GetUpperBound(0) Step 1
            P2300.Alarm(i).LoValue = -FLT_MAX
            P2300.Alarm(i).HiValue = FLT_MAX
        Next i

        ' The alarm format is chosen in order: per-phase U and I (2), extended single alarm (1)
        ' when the firmware version allows it, and plain single alarm (0) otherwise.
        If Pc.AlarmIandU Then
            P2300.AlarmEx = 2
        Else
            If AlarmExtendEnabled Then
                P2300.AlarmEx = 1   'ExtendedAlarm
            Else
                P2300.AlarmEx = 0
            End If
        End If

        ' The priority order is the same as in ToPCPower: monitor mode 2, then mode 4, then
        ' current-only. In these cases alarm slots carry data and no member alarm is sent.
        If P2300.moni_mode = 2 Then
            P2300.Alarm(3I).HiValue = Pc.MaxInteg
        ElseIf P2300.moni_mode = 4 Then
            ' Only the time of day is kept. The date is fixed to 2000-01-01, and the packed time's
            ' 4 bytes are copied raw into the float slot, which is the reverse of the
            ' reinterpretation in ToPCPower.
            H2300.CopyMemory(P2300.Alarm(3I).HiValue, H2300.To2300Time(New DateTime(2000, 1, 1, Pc.IntegResetTime.Hour, Pc.IntegResetTime.Minute, Pc.IntegResetTime.Second)), 4)
        ElseIf Pc.TokuCurrOnly Then
            P2300.Alarm(1).LoValue = Pc.FixedU
            P2300.Alarm(1).HiValue = Pc.FixedPF
            P2300.Toku = 2
        Else
            'アラームを取得
            If P2300.AlarmEx = 2 Then
                Dim ks As New Module2331.Class2300Power.z2331NewAlarm(0)
                Dim mind() As Integer = GetMemberIndex_U(P2300.Wiring)
                'Uを探す
                For i = 0 To mind.GetUpperBound(0)
                    If Member(mind(i)).IntAlarm.Enabled Then
                        ' alarm_para 4 maps to member 0, the first U member, in all three tables.
                        ' alarm_mode is turned on as soon as any phase is enabled.
                        P2300.alarm_para = 4
                        P2300.alarm_mode = 1
                        With Member(mind(i)).IntAlarm
                            ks.Alarm(i).LoValue = .LoValue
                            ks.Alarm(i).HiValue = .HiValue
                            ' The filter width is split into a low byte and an upper byte. For
                            ' example, 300 becomes 44 and 1.
                            ks.FilterWidth(i) = CByte(.FilterWidth And &HFF)
                            ks.FilterWidthUpper(i) = CByte((.FilterWidth >> 8) And &HFF)
                        End With
                    End If
                Next i
                mind = GetMemberIndex_I(P2300.Wiring)
                'Iを探す
                For i = 0 To mind.GetUpperBound(0)
                    If Member(mind(i)).IntAlarm.Enabled Then
                        P2300.alarm_para = 4
                        P2300.alarm_mode = 1
                        With Member(mind(i)).IntAlarm
                            ks.Alarm(i + 3).LoValue = .LoValue
                            ks.Alarm(i + 3).HiValue = .HiValue
                            ks.FilterWidth(i + 3) = CByte(.FilterWidth And &HFF)
                            ks.FilterWidthUpper(i + 3) = CByte((.FilterWidth >> 8) And &HFF)
                        End With
                    End If
                Next i
                P2300.CopyNewSetting(ks)
            Else
                ' Only the first enabled member is sent, because Exit For stops the loop. Any
                ' other enabled members are dropped, since the device holds one alarm in these
                ' formats.
                For i = 0 To Member.GetUpperBound(0) Step 1
                    If Member(i).IntAlarm.Enabled Then
                        ' ToAlarmPara gives the member's parameter number, which is also the Alarm
                        ' slot used for a plain single alarm.
                        P2300.alarm_para = CByte(ToAlarmPara(i, P2300.Wiring))
                        P2300.alarm_mode = 1
                        If P2300.AlarmEx = 0 Then
                            'UI拡張無しなら
                            With P2300.Alarm(CInt(P2300.alarm_para))
                                .LoValue = Member(i).IntAlarm.LoValue
                                .HiValue = Member(i).IntAlarm.HiValue
                            End With
                        Else
                            Dim ks As New Module2331.Class2300Power.z2331NewAlarm(0)
                            ks.Alarm(0).LoValue = Member(i).IntAlarm.LoValue
                            ks.Alarm(0).HiValue = Member(i).IntAlarm.HiValue
                            ks.FilterWidth(0) = CByte(Member(i).IntAlarm.FilterWidth And &HFF)
                            ks.FilterWidthUpper(0) = CByte((Member(i).IntAlarm.FilterWidth >> 8) And &HFF)
                            P2300.CopyNewSetting(ks)
                        End If
                        Exit For
                    End If
                Next i
            End If
        End If
        Return P2300
    End Function

    'IntAlarm無効時の処理があるかどうか
    Public Function IsIntAlarmDisabledOnThisMoniMode(ByVal MoniMode As Integer) As Boolean
        ' These are the same monitor modes in which ToPCPower and To2300Power use alarm slots for
        ' other data, so no internal alarm exists in them.
        Select Case MoniMode
            Case 2  'Ampereh
                Return True
            Case 4  'Clock
                Return True
            Case Else
                Return False
        End Select
    End Function

    'Class2300Powerをマスクした2300PowerからClassPowerへの変換関数
    '内部アラーム拡張とU,Iアラームのアラーム値する設定以外PCは入力しないため
    'メンバーの一括得設定と個別設定を行っても比較しようがない
    'そのため、PCで扱える物だけにマスクとPC側ExtendAlarm.Enable=Trueで返す
    '結局はPC側で表現できることしかできないため問題は生じない
    Private Function Mask2300Power(ByVal Org As Module2331.Class2300Power) As Module2331.Class2300Power
        'ExtendAlarm.Enableは操作できなくとも常にtruにする
        'アラーム値は保持する
        Dim PcPower As New Module2331.ClassPower

        ' The conversion uses fresh local objects built for the device's wiring, so the module's
        ' own Power and members stay untouched. Fields that the PC model cannot hold come back as
        ' To2300Power's defaults.
        Dim Member() As ModuleMeasMember.ClassMeasMemberSetting = CreateMeasMemberSetting(Org.Wiring)
        ToPCPower(Org, PcPower, Member)
        Return To2300Power(PcPower, Member)
    End Function

    'アラームメンバーindexとアラームパラメータの相互変換
    Private Shared AlarmMemberIndex_2P() As Integer = {2, 3, 4, 5, 0, -1, -1, 1, -1, -1}
    ''' <summary>
    ''' Each table is indexed by alarm parameter and gives a member index, with -1 where the wiring
    ''' has no such member. For example, with 1P2W parameter 7 maps to member 1, the current.
    ''' </summary>
    Private Shared AlarmMemberIndex_3P() As Integer = {4, 5, 6, 7, 0, 1, -1, 2, 3, -1}
    Private Shared AlarmMemberIndex_4P() As Integer = {6, 7, 8, 9, 0, 1, 2, 3, 4, 5}
    ''' <summary>
    ''' Does a reverse lookup by linear search that returns the first parameter whose table entry
    ''' equals the member index. A member index missing from the table, or a Wiring outside 0 to 3,
    ''' raises an assertion and returns 0.
    ''' </summary>
    Private Function ToAlarmPara(ByVal MemberIndex As Integer, ByVal Wiring As Integer) As Integer
        Dim m() As Integer
        Select Case Wiring
            Case 0  '1P2W
                m = AlarmMemberIndex_2P
            Case 1  '1P3W
                m = AlarmMemberIndex_3P
            Case 2  '3P3W
                m = AlarmMemberIndex_3P
            Case 3  '3P4W
                m = AlarmMemberIndex_4P
            Case Else
                Trace.Assert(False) : Return 0
        End Select

        Dim p As Integer

        For p = 0 To m.GetUpperBound(0) Step 1
            If m(p) = MemberIndex Then
                Return p
            End If
        Next p
        ' Reached only when no parameter maps to the member, for example a frequency member in a
        ' table that lacks it.
        Trace.Assert(False) : Return 0
    End Function

    Private Function ToMemberIndex(ByVal AlarmPara As Integer, ByVal Wiring As Integer) As Integer
        ' The range check uses the 1P2W table, which is valid because all three tables have 10
        ' entries.
        If (AlarmPara < 0) OrElse (AlarmMemberIndex_2P.GetUpperBound(0) < AlarmPara) Then Trace.Assert(False) : Return -1
        Select Case Wiring
            Case 0  '1P2W
                Return AlarmMemberIndex_2P(AlarmPara)
            Case 1  '1P3W
                Return AlarmMemberIndex_3P(AlarmPara)
            Case 2  '3P3W
                Return AlarmMemberIndex_3P(AlarmPara)
            Case 3  '3P4W
                Return AlarmMemberIndex_4P(AlarmPara)
            Case Else
                Trace.Assert(False) : Return -1
        End Select
    End Function

    ''' <summary>
    ''' The shape persisted as XML: identity, power settings, record settings and the full member
    ''' array.
    ''' </summary>
    Public Structure StructSave2331
        Dim Identity As H2300.ClassModuleIdentity
        Dim Power As Module2331.ClassPower
        Dim Record As H2300.ClassRecord
        Dim MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
    End Structure

    ''' <summary>
    ''' This is the reverse of the DLL read in the constructor. The current settings are converted
    ''' to device form and written with this module's communication and module IDs.
    ''' </summary>
    Public Function WriteVB6File(ByVal WritePath As String) As Boolean
        Dim P2300 As Module2331.Class2300Power = To2300Power(Power, MeasMemberSetting)
        Dim R2300 As H2300.Class2300Record = H2300.To2300Record(Record)
        Return DLLDeclare.WriteStructFromDLL(WritePath, ComID, ModuleID, R2300, P2300)
    End Function

    ''' <summary>
    ''' Sets a PC-side alarm on the single P member. Unlike To2300Power, this uses Alarm rather than
    ''' IntAlarm, so no device alarm is created.
    ''' </summary>
    Public Sub SetPcAlarmValue(ByVal Lo As Single, ByVal Hi As Single)
        With MeasMemberSetting(GetMemberIndex_P(Wiring)(0)).Alarm
            .Enabled = True
            .LoValue = Lo
            .HiValue = Hi
        End With
        ' The P and Wh members get customized display settings: two digits and the exponent index
        ' for exponent 3.
        Dim ds() As Integer = {GetMemberIndex_P(Wiring)(0), GetMemberIndex_Wh(Wiring)(0)}
        For i As Integer = 0 To ds.GetUpperBound(0) Step 1
            With MeasMemberSetting(ds(i)).Disp
                .DgtCustomized = True
                .DgtExpIndex = ModuleValue.ToExpIndex(3)
                .DgtNum = 2
            End With
        Next i
        ' Passing the module's own objects through SetSetting clones them back in place and calls
        ' SetMeasMember, so the edits take effect.
        SetSetting(Record, Power, MeasMemberSetting, ModuleID)
    End Sub

End Class
