' Keeps the PC-side settings of a module with logic input channels and optional operating-time
' values in step with a saved file and with the real device. The constructor tries the XML save
' first, then the older raw data file read through DLLDeclare, then defaults, and always ends with
' SetMeasMember. Transfers turn Setting2341 and MeasMemberSetting into one IO parameter (instance
' 1) plus one input parameter per channel (instance = channel index + 1). SettingCheck reads these
' back and either pushes the PC values or adopts the device values through ToPCSetting. A return
' code of 1 means success, and any other code is passed straight up.
Imports HiDef = Brilavel.SmartSite.Lib
Imports H2300 = Brilavel.SmartSite.Lib.H2300
Imports Brilavel.SmartSite.MainObject.My.Resources

#Region "モジュール2341"

#Region "Class2341"

Public Class Class2341 : Inherits Class2300MeasModule

    ''' <summary>
    ''' PC-side module settings (comment, logic logger flag, operating-time mode, reset options,
    ''' per-channel polarity). Most properties read it without a null check, so every constructor
    ''' path assigns it, and LoadFile only succeeds when the loaded value is not Nothing.
    ''' </summary>
    Private Setting2341 As Module2341.ClassSetting2341

    Public Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule _
                     , ByVal fNewCreate As Boolean)
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

        ' Three paths: a valid XML save returns early; a broken XML save drops to defaults; no XML
        ' save reads the raw data file.
        If Not fNewCreate Then
            If MyManager.IsExistXmlSettingFile(Me) Then
                If LoadFile() = True Then
                    ' LoadFile has already called SetMeasMember on success, so nothing below is
                    ' needed.
                    Return
                Else
                    ' Setting the flag skips the raw-file import below, so a broken XML save
                    ' leaves plain defaults.
                    fNewCreate = True
                End If
            End If
        End If

        Setting2341 = New Module2341.ClassSetting2341()
        Dim ope_mode As Module2341.EnumOpeTimeMode = Module2341.EnumOpeTimeMode.Off
        ' With mode Off this builds eight channel members. When MeasMemberSetting is still Nothing
        ' they get default names CH1..CH8.
        Me.MeasMemberSetting = CreateMeasMemberSetting(ope_mode)

        If Not fNewCreate Then
            '現在の生データファイルから読込む
            Dim SettingFilePath As String = SystemManager.GetModuleSettingPath(False)

            Dim Io2300 As New Module2341.Class2300IoParameter()
            Dim In2300(Module2341.ConstCHNumPerModule - 1) As Module2341.Class2300InParameter
            For i As Integer = 0 To In2300.GetUpperBound(0)
                In2300(i) = New Module2341.Class2300InParameter
            Next
            Dim Record2300 As New H2300.Class2300Record
            If DLLDeclare.ReadStructFromDLL(SettingFilePath, Parent.ComID, Me.ModuleID, Record2300, Io2300, In2300) = True Then
                ' The array is rebuilt for the device's mode. Channel entries are cloned from the
                ' defaults just made, and four operating-time members per channel are added when
                ' the mode is not Off. ToPCSetting then overwrites the channel fields.
                Me.MeasMemberSetting = CreateMeasMemberSetting(Io2300.OperatingTimeMode)
                ToPCSetting(Io2300, In2300, Setting2341, Me.MeasMemberSetting)
                ToPCRecord(Record2300, Record)
                Dim arrCH() As DLLDeclare.CHSettingType = DLLDeclare.ReadVB6PCSettingFile(SettingFilePath, Parent.ComID, Me.ModuleID)
                If arrCH IsNot Nothing Then
                    ' Walks the same channel count as In2300, so arrCH must have at least that
                    ' many entries.
                    For ich = 0 To In2300.GetUpperBound(0)
                        ' arrCH must have at least as many entries as In2300.
                        DLLDeclare.ToClassMeasMemberSetting(MeasMemberSetting(ich), arrCH(ich))
                        If MeasMemberSetting(ich).Enabled Then
                            MeasMemberSetting(ich).IntAlarm.Enabled = True
                        End If
                    Next
                End If
            End If
        End If

        Me.SetMeasMember(Me.MeasMemberSetting)

    End Sub

#Region "継承]"
    Protected Overrides Sub DisposeFunc()
        MyBase.DisposeFunc()
    End Sub

    Protected Overrides Sub RemoveFunc()

        MyBase.RemoveFunc()

    End Sub

#End Region

#Region "派生クラスでオーバーライド"
    Public Overrides ReadOnly Property ModuleComment() As String
        Get
            ' Setting2341 must be set before this is read, which every constructor path does.
            Return Setting2341.Comment
        End Get
    End Property

    Public Overrides ReadOnly Property MonitorClassID() As Integer
        Get
            Dim id As Integer = 119
            ' The ID follows the operating-time mode: any mode other than Off gives 132, and Off
            ' gives 119. RecClassID returns the same 132 for those modes.
            If Setting2341.OperatingTimeMode <> Module2341.EnumOpeTimeMode.Off Then
                id = 132
            End If
            Return id
        End Get
    End Property


    Public ReadOnly Property IsEnabledVersionOperatingTime() As Boolean
        Get
            Dim _Version As Integer = Version
            ' Values of 900 and up are shifted down by 700 before the threshold test. For example,
            ' 950 becomes 250, which passes 244 here but fails 261 in the next property. 243 stays
            ' 243 and fails.
            If _Version >= 900 Then _Version -= 700
            Return _Version >= 244
        End Get
    End Property

    Public ReadOnly Property IsEnabledVersionTotalOperatingTimeReset() As Boolean
        Get
            Dim _Version As Integer = Version
            If _Version >= 900 Then _Version -= 700
            Return _Version >= 261
        End Get
    End Property

    Public Shared Function IsOperatingTimeMember(m As ClassMeasMember) As Boolean

        ' True only for non-logic members whose parent has module type 10. In this class's layout
        ' these are the operating-time entries from index 8 on.
        Return m.Parent.ModuleType = 10 AndAlso
               Not m.IsLogic

    End Function

    Public Overrides Function SaveFile() As Boolean
        ' The structure bundles identity, settings, record and members, and LoadFile expects
        ' exactly this shape back.
        Dim Save As Module2341.StructSave2341
        Save.Identity = Identity
        Save.Setting2341 = Setting2341
        Save.Record = Record
        Save.MemberSetting = MeasMemberSetting
        Return MyManager.SerializeSetting(Me, Save)
    End Function

    Public Overrides Function LoadFile() As Boolean
        ' The record is kept so it can be put back if loading fails.
        Dim PrevRecord As H2300.ClassRecord = Me.Record
        Dim o As Object
        o = MyManager.DeserializeSetting(Me, GetType(Module2341.StructSave2341))
        If o IsNot Nothing Then
            Try
                Dim LocalSave As Module2341.StructSave2341 = DirectCast(o, Module2341.StructSave2341)
                Identity = LocalSave.Identity
                Me.Setting2341 = LocalSave.Setting2341
                Me.Record = LocalSave.Record
                Me.MeasMemberSetting = LocalSave.MemberSetting

                ' A deserialized structure with any empty part is treated like a failed cast and
                ' goes to the error path.
                If Identity Is Nothing OrElse _
                   Record Is Nothing OrElse _
                   Setting2341 Is Nothing OrElse _
                   MeasMemberSetting Is Nothing Then
                    GoTo ErrPart
                End If
            Catch ex As Exception
                GoTo ErrPart
            End Try
            Me.SetMeasMember(MeasMemberSetting)
            Return True
        End If
' This path is reached when deserialization returns Nothing, the cast throws, or a part is
' missing. Only Record is put back; the fields assigned before the failure keep their new values.
ErrPart:
        Me.Record = PrevRecord
        ' Parent.ID with "00" and ID with "-00" give, for 1 and 3, "01" and "-03".
        MessageBox.Show(String.Format(Res_Class2341.Res_SettingFileError, Parent.ID.ToString("00") _
                                                                        , ID.ToString("-00")))
        Return False
    End Function

    Public Sub GetSetting(ByRef r As H2300.ClassRecord, ByRef c As Module2341.ClassSetting2341, ByRef m() As ModuleMeasMember.ClassMeasMemberSetting)
        ' Clones are handed out so the caller can edit them without touching this module until
        ' SetSetting is called.
        r = Record.Clone
        c = Setting2341.Clone
        Dim ma(MeasMemberSetting.GetUpperBound(0)) As ModuleMeasMember.ClassMeasMemberSetting
        For i As Integer = 0 To ma.GetUpperBound(0)
            ma(i) = MeasMemberSetting(i).Clone
        Next
        m = ma
    End Sub

    Public Sub SetSetting(ByVal r As H2300.ClassRecord, ByVal c As Module2341.ClassSetting2341, ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, ByVal ModuleID As Integer)

        SetModuleID(ModuleID)

        ' The inputs are cloned so the caller's objects stay separate from the module's state.
        Record = r.Clone()
        Setting2341 = c.Clone()
        ' ReDim without Preserve empties the array, but the loop below refills every slot from m.
        If MeasMemberSetting.GetUpperBound(0) <> m.GetUpperBound(0) Then
            ReDim MeasMemberSetting(m.GetUpperBound(0))
        End If
        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            MeasMemberSetting(i) = m(i).Clone()

            ' Only channel entries, not operating-time entries, get their internal alarm switched
            ' on when enabled, the same rule as the constructor and ToPCSetting.
            If (i < Module2341.ConstCHNumPerModule) AndAlso MeasMemberSetting(i).Enabled Then MeasMemberSetting(i).IntAlarm.Enabled = True
        Next

        Me.SetMeasMember(MeasMemberSetting)

    End Sub

#Region "モジュール設定ボタン"

    'モジュール設定ボタン。押された時
    Protected Overrides Function ShowSettingFormFunc() As DialogResult

        Return LibBridge.ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)

    End Function
#End Region

    'モジュール固有の設定項目を一括で返す（通信する）
    Protected Overrides Function _GetListOfModuleSettings() As List(Of H2300.I2300ClassData)
        ' The order, IO first and then channels in index order, matches the class/instance lists
        ' built by _GetListOfModuleSettingsCommand.
        Dim lst As New List(Of H2300.I2300ClassData)
        'Io
        lst.Add(Me.To2300IoParameter(Setting2341, Me.MeasMemberSetting))

        'In
        For i As Integer = 0 To Module2341.ConstCHNumPerModule - 1
            lst.Add(Me.To2300InParameter(Setting2341, Me.MeasMemberSetting, i))
        Next


        Return lst
    End Function

    'モジュール固有の設定一括取得コマンド
    Protected Overrides Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As Generic.List(Of Byte), ByVal InstIDList As Generic.List(Of Byte))
        'Io
        ClassIDList.Add(&H93) 'ClassID:147
        ' The IO parameter is a single instance, and the same instance 1 is used by
        ' SendTo2300_IoParameter and RecvFrom2300_IoParameter.
        InstIDList.Add(&H1)

        'In
        For i As Integer = 0 To Module2341.ConstCHNumPerModule - 1
            ClassIDList.Add(&H94)
            ' Instances are numbered from 1, so channel index 0 is instance 1. This matches
            ' CHIndex + 1 in the send and receive helpers.
            InstIDList.Add(i + 1)
        Next
    End Sub

#Region "設定転送"

    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        ' The base settings go first. The IO and channel parameters follow, and the first failing
        ' step stops the transfer with its code.
        Dim ret As Integer = MyBase.FuncSendSetting(CommRes)
        If ret <> 1 Then Return ret

        '入力信号IOパラメータ設定転送
        ret = SendTo2300_IoParameter(CommRes, Setting2341, Me.MeasMemberSetting)
        If ret <> 1 Then Return ret

        '各入力チャネルパラメータ設定転送
        For ich As Integer = 0 To Module2341.ConstCHNumPerModule - 1
            ret = SendTo2300_InParameter(CommRes, Setting2341, Me.MeasMemberSetting, ich)
            If ret <> 1 Then Return ret
        Next

        Return 1
    End Function

#End Region

#Region "設定比較"

    Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
        ' With fToPC True, device values that differ are overwritten with the PC values. With it
        ' False, the PC adopts the device values at the end.
        Dim ret As Integer = MyBase.SettingCheck(CommRes, fToPC, fResultSame)
        If ret <> 1 Then Return ret

        Dim rFlag As Boolean = True

        '入力信号IOパラメータ比較
        Dim rIo As New Module2341.Class2300IoParameter()
        ret = RecvFrom2300_IoParameter(CommRes, rIo)
        If ret <> 1 Then Return ret

        Dim pcIo As Module2341.Class2300IoParameter = To2300IoParameter(Setting2341, Me.MeasMemberSetting)

        If Not H2300.CompMemory(rIo, pcIo) Then
            rFlag = False
            ' A differing operating-time mode also means a different member count (8 versus 40).
            ' The array is rebuilt before ToPCSetting so that SetOperatingTimeMemberSetting finds
            ' the extra members.
            If fToPC Then
                ret = SendTo2300_IoParameter(CommRes, Setting2341, Me.MeasMemberSetting)
                If ret <> 1 Then Return ret
            Else
                '運転時間設定がOne dayOneUnitHourの時の2341の動作がPCの期待と異なる
                'そのため、運転時間表示がOff/One dayOneUnitHour の時PCも対応して表示するように修正（ここで実装）
                If rIo.OperatingTimeMode <> pcIo.OperatingTimeMode Then
                    ' CreateMeasMemberSetting clones the existing channel entries, so the channel
                    ' comparison below still compares the same channel data.
                    Me.MeasMemberSetting = CreateMeasMemberSetting(rIo.OperatingTimeMode)
                End If
            End If
        End If

        '各入力チャネルパラメータ比較
        Dim rCh(Module2341.ConstCHNumPerModule - 1) As Module2341.Class2300InParameter
        For ich As Integer = 0 To rCh.GetUpperBound(0)
            rCh(ich) = New Module2341.Class2300InParameter()
            ret = RecvFrom2300_InParameter(CommRes, rCh(ich), ich)
            If ret <> 1 Then Return ret

            ' A fresh parameter is built from PC settings for each channel, and a mismatch on any
            ' channel clears rFlag.
            If Not H2300.CompMemory(rCh(ich), To2300InParameter(Setting2341, Me.MeasMemberSetting, ich)) Then
                rFlag = False
                If fToPC Then
                    ret = SendTo2300_InParameter(CommRes, Setting2341, Me.MeasMemberSetting, ich)
                    If ret <> 1 Then Return ret
                End If
            End If
        Next

        ' fResultSame is only ever cleared here, never set, so the caller or the base call decides
        ' its starting value.
        If Not rFlag Then
            fResultSame = False
            If Not fToPC Then
                '結果がおかしいため再度設定読み込み
                ToPCSetting(rIo, rCh, Me.Setting2341, Me.MeasMemberSetting)
                Me.SetMeasMember(Me.MeasMemberSetting)
            End If
        End If

        Return 1
    End Function

    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        Dim dummy As Boolean

        ' The match flag is not needed. A False fToPC makes SettingCheck copy any differing device
        ' values into the PC settings.
        Return SettingCheck(CommRes, False, dummy)
    End Function
#End Region

#Region "パラメータ転送"
    Private Function SendTo2300_IoParameter(ByVal CommRes As Object, ByVal cPC As Module2341.ClassSetting2341 _
                    , ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Integer
        Dim c As Module2341.Class2300IoParameter = To2300IoParameter(cPC, Member)
        Return DirectCast(Parent, H2300.I2300ComModule).SetAttributeAll(CommRes, c, ModuleID, 1)
    End Function

    Private Function RecvFrom2300_IoParameter(ByVal CommRes As Object, ByRef c As Module2341.Class2300IoParameter) As Integer
        If HiDef.ModuleSystem.SIMULATION Then
            ' In simulation the device is stood in for by the PC's own values, so every comparison
            ' in SettingCheck matches.
            c = Me.To2300IoParameter(Setting2341, Me.MeasMemberSetting)
            Return 1
        End If

        ' The parameter is passed through the interface type and cast back afterwards to pick up
        ' the received data.
        Dim Data As H2300.I2300ClassData = c
        Dim ret As Integer = DirectCast(Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, Data, ModuleID, 1)
        If ret <> 1 Then Return ret

        c = Data
        ' The device's built-in title is swapped for the default name of this module type so that
        ' it compares equal with the PC comment.
        If c.Comment = "2341 INPUT MODULE" Then    '本体は規定のタイトルにならないため特別規定（PCと同一にする）
            c.Comment = SysDefine.GetDefaultModuleName(Me.ModuleType)
        End If

        Return 1
    End Function
    Private Function SendTo2300_InParameter(ByVal CommRes As Object, ByVal cPC As Module2341.ClassSetting2341 _
                    , ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting, ByVal CHIndex As Integer) As Integer
        Dim c As Module2341.Class2300InParameter = To2300InParameter(cPC, Member, CHIndex)
        Return DirectCast(Parent, H2300.I2300ComModule).SetAttributeAll(CommRes, c, ModuleID, CHIndex + 1)
    End Function

    Private Function RecvFrom2300_InParameter(ByVal CommRes As Object, ByRef c As Module2341.Class2300InParameter, ByVal CHIndex As Integer) As Integer
        If HiDef.ModuleSystem.SIMULATION Then
            c = To2300InParameter(Setting2341, MeasMemberSetting, CHIndex)
            Return 1
        End If

        Dim Data As H2300.I2300ClassData = c
        Dim ret As Integer = DirectCast(Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, Data, ModuleID, CHIndex + 1)
        If ret <> 1 Then Return ret
        c = Data

        Return 1
    End Function

#End Region

    Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property _
            RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            If Setting2341.OperatingTimeMode <> Module2341.EnumOpeTimeMode.Off Then
                Return 132
            Else
                ' IIf evaluates both constants, which is harmless here. A logic logger gives &H77
                ' and otherwise &H78.
                Return CInt(IIf(Setting2341.LogicLogger, CByte(&H77), CByte(&H78)))  'インスタントロガーは"&H78:120"
            End If
        End Get
    End Property

    Public Overrides Function IsMeasRecordModule() As Boolean
        ' Recording happens when either the logic logger or operating time is on. Otherwise
        ' GetRecMember adds nothing.
        Return Setting2341.LogicLogger OrElse _
               Setting2341.OperatingTimeMode <> Module2341.EnumOpeTimeMode.Off
    End Function

    Protected Overrides Sub GetRecMember(ByVal MemberList As Generic.List(Of ClassMeasMember), ByVal AttrList As Generic.List(Of ClassMeasModule.EnumRecAttribute), ByVal rMode As Integer, Optional ByVal fEnabledOnly As Boolean = True)
        If Not IsMeasRecordModule() Then Return

        For iMember As Integer = 0 To MeasMember.GetUpperBound(0)
            ' Uses non-short-circuit And, which is fine because both operands are plain property
            ' reads.
            If fEnabledOnly And Not MeasMember(iMember).Enabled Then Continue For

            Dim at As ClassMeasModule.EnumRecAttribute
            ' Index 0..7 are channels (Logic). After that, the first of each group of four is
            ' Integ and the rest are Inst, so index 12 ((12-8) Mod 4 = 0) is Integ and 13 is Inst.
            If iMember < 8 Then
                at = ClassMeasModule.EnumRecAttribute.Logic
            ElseIf (iMember - 8) Mod 4 = 0 Then
                at = ClassMeasModule.EnumRecAttribute.Integ
            Else
                at = ClassMeasModule.EnumRecAttribute.Inst
            End If

            AttrList.Add(at)
            MemberList.Add(MeasMember(iMember))
        Next
    End Sub

    Public Overrides ReadOnly Property RecMemberComment(Optional ByVal RecordMode As Integer = -1) As String()
        Get
            Dim ary() As String = MyBase.RecMemberComment(RecordMode)
            ' Removes the Integ attribute text from the end of each recorded member comment.
            ' Comments shorter than that text, or not ending with it, stay as they are.
            Dim attrStr As String = AttributeCommentStr(ClassMeasModule.EnumRecAttribute.Integ)
            Dim attrlen As Integer = Len(attrStr)
            For i As Integer = 0 To ary.GetUpperBound(0)
                Dim strlen As Integer = Len(ary(i))
                If strlen >= attrlen Then
                    If Right(ary(i), attrlen) = attrStr Then
                        ary(i) = Left(ary(i), strlen - attrlen)
                    End If
                End If
            Next
            Return ary
        End Get
    End Property
#End Region

#Region "モジュール固有"

    ''' <summary>
    ''' The index is the member index Mod 4: two time values and two rate values, each for within
    ''' the period and cumulative.
    ''' </summary>
    Public Shared OperatingTimeDefaultName() As String = {"稼働時間(時間内)" _
                                                        , "稼働率(時間内)" _
                                                        , "稼働時間(累積)" _
                                                        , "稼働率(累積)"}

    ''' <summary>
    ''' 運転時間単位の文字列
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared OperatingTimeUnit() As String = {Res_Common.Res_TimeSec _
                                                    , Res_Common.Res_TimeMin _
                                                    , Res_Common.Res_TimeHour}

    ''' <summary>
    ''' The returned array has 8 entries for mode Off and 40 otherwise: 8 channels plus 4
    ''' operating-time members for each channel.
    ''' </summary>
    Public Function CreateMeasMemberSetting(ByVal Mode As Module2341.EnumOpeTimeMode) As ModuleMeasMember.ClassMeasMemberSetting()
        Dim m() As ModuleMeasMember.ClassMeasMemberSetting = Nothing

        If Mode = Module2341.EnumOpeTimeMode.Off Then
            ReDim m(7)
        Else
            ReDim m(39)
        End If

        For i As Integer = 0 To Module2341.ConstCHNumPerModule - 1
            If MeasMemberSetting IsNot Nothing Then
                m(i) = MeasMemberSetting(i).Clone()
            Else
                m(i) = New ModuleMeasMember.ClassMeasMemberSetting()
                With m(i)
                    .Name = "CH" & (i + 1).ToString()
                    .Comment = .Name
                    .IsLogic = True
                    .Enabled = False
                    .ScaleEnabled = False
                    .ModuleScale = False
                    .ModuleAlarmOut = False
                    .ModuleAlarmFilter = False
                    .ModuleAlarm = True
                End With
            End If
        Next
        ' Every operating-time entry is recreated from scratch on each call. For index 13, ch =
        ' (13-8)\4+1 = 2 and 13 Mod 4 = 1, giving "CH2" followed by the second default name.
        For i As Integer = 8 To m.GetUpperBound(0)
            Dim ch As Integer = (i - 8) \ 4 + 1
            m(i) = New ModuleMeasMember.ClassMeasMemberSetting()
            With m(i)
                .Name = "CH" & ch.ToString() & Class2341.OperatingTimeDefaultName(i Mod 4)
                .Comment = .Name
                .IsLogic = False
                .ScaleEnabled = False
                .ModuleScale = False
                .ModuleAlarmOut = False
                .ModuleAlarmFilter = False
                .ModuleAlarm = False
            End With
        Next

        ' Sets units, digit counts and enabled state for the entries just built.
        SetOperatingTimeMemberSetting(m, Mode)

        Return m
    End Function

    Public Shared Sub SetOperatingTimeMemberSetting(ByVal m() As ModuleMeasMember.ClassMeasMemberSetting _
                                    , ByVal Mode As Module2341.EnumOpeTimeMode)
        If Mode = Module2341.EnumOpeTimeMode.Off Then
            Return
        End If

        For i As Integer = 8 To m.GetUpperBound(0)
            ' The zero-based owning channel is used. Index 13 gives 1, so it follows m(1).Enabled.
            Dim ch As Integer = (i - 8) \ 4
            '運転時間で無効のチャネルがあれば考慮する
            m(i).Enabled = m(ch).Enabled

            With m(i).Disp
                Select Case (i Mod 4)
                    Case 0, 2   '算時間(時間内) '稼働時間(累積)
                        ' Mode - 1 indexes the three-entry unit table, so the non-Off modes must
                        ' map to 1..3.
                        .UnitWithoutExp = OperatingTimeUnit(Mode - 1)
                        If Mode = Module2341.EnumOpeTimeMode.OnUnitHour Then
                            .DgtNum = 1 '小数点以下１桁を表示
                        Else
                            .DgtNum = 0
                        End If
                    Case 1, 3
                        .UnitWithoutExp = "%"
                        .DgtNum = 1 '小数点以下１桁を表示
                End Select
                ' The default display values are copied too, so the current unit and digits serve
                ' as the defaults.
                .DefUnitWithoutExp = .UnitWithoutExp
                .DefDgtNum = .DgtNum
            End With
        Next

    End Sub

    Private Sub ToPCSetting(ByVal Io2300 As Module2341.Class2300IoParameter, ByVal In2300() As Module2341.Class2300InParameter _
                                    , ByVal Pc As Module2341.ClassSetting2341 _
                                    , ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)
        With Pc
            .Comment = Io2300.Comment
            .LogicLogger = H2300.ToVbBool(Io2300.LogicLogger)
            .OperatingTimeMode = Io2300.OperatingTimeMode
            ' The reset flag and reset time are carried only in channel 0's parameter.
            ' To2300InParameter writes them back the same way.
            .IsResetOperatingTime = H2300.ToVbBool(In2300(0).OpeTimeReset)
            ' Minutes are multiplied by 60 before conversion; 510 becomes 30600.
            .OperatingTimeResetTime = H2300.ToDate(In2300(0).OpeTimeResetMinute * 60)

            ' Member must have at least as many entries as In2300. Only the channel entries are
            ' written here.
            For i As Integer = 0 To In2300.GetUpperBound(0)
                Member(i).Enabled = H2300.ToVbBool(In2300(i).Use)
                Member(i).Comment = In2300(i).Comment
                Member(i).IntAlarm.Enabled = Member(i).Enabled '2300Slimの仕様により、常に有効 とする。
                .CH(i).LogicActiveHi = H2300.ToVbBool(In2300(i).LogicHiActive)
            Next
        End With
        ' The operating-time entries are then re-derived from the updated channel enable flags.
        Call SetOperatingTimeMemberSetting(Member, Pc.OperatingTimeMode)
    End Sub
    Private Function To2300IoParameter(ByVal Pc As Module2341.ClassSetting2341 _
                                    , ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Module2341.Class2300IoParameter
        Dim Io2300 As New Module2341.Class2300IoParameter()

        With Pc
            Io2300.Comment = .Comment
            Io2300.LogicLogger = H2300.To2300Bool(.LogicLogger)
            Io2300.OperatingTimeMode = .OperatingTimeMode
        End With

        Return Io2300
    End Function

    Private Function To2300InParameter(ByVal Pc As Module2341.ClassSetting2341 _
                                    , ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting, ByVal CHIndex As Integer) As Module2341.Class2300InParameter
        Dim In2300 As New Module2341.Class2300InParameter()

        With Pc
            ' Fields not set here keep the values of a new parameter object, so only channel 0
            ' sends reset data.
            In2300.Use = H2300.To2300Bool(Member(CHIndex).Enabled)
            In2300.Comment = Member(CHIndex).Comment
            In2300.LogicHiActive = H2300.To2300Bool(.CH(CHIndex).LogicActiveHi)
            If CHIndex = 0 Then

                In2300.OpeTimeReset = H2300.To2300Bool(Pc.IsResetOperatingTime)
                With Pc.OperatingTimeResetTime
                    ' The reset time is sent as minutes after midnight, so 08:30 becomes 8 * 60 +
                    ' 30 = 510.
                    In2300.OpeTimeResetMinute = CShort(.Hour * 60 + .Minute)
                End With
            End If
        End With


        Return In2300
    End Function

#End Region

End Class

#End Region

#End Region
