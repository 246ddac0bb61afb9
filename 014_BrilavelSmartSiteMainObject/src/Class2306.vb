' Keeps the settings of an eight-channel measurement module and moves them between the PC-side
' form (Multi, Record, MeasMemberSetting) and the device form (one Class2300Multi module record
' plus eight Class2300MultiCH channel records). The constructor loads the XML settings file or
' builds defaults, and SaveFile/LoadFile serialize the same four pieces. ToPCMulti converts device
' data to PC data, and To2300Multi/To2300MultiCH convert back. FuncSendSetting writes the module
' record and then the channels. SettingCheck reads them back, normalizes them through
' Mask2300Multi and compares, then either writes the PC values to the device or copies the device
' values into the PC settings. After Multi or MeasMemberSetting change, SetMeasMember is called so
' the measurement members follow.
Option Strict On
Option Explicit On
Imports System.Windows.Forms
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Partial Public Class Class2306
    Inherits Class2300MeasModule

    ''' <summary>
    ''' When this is not a new creation and a settings file exists, a successful LoadFile ends
    ''' construction. A failed load falls through and builds the default settings below.
    ''' </summary>
    Public Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)
        ' Indexed by Multi.filter (0 to 3) when CheckRecord builds its messages, e.g. filter 2
        ' gives "50Hz".
        Me.FilterName = New String() {"OFF", "60Hz", "50Hz", "10Hz"}
        If Not fNewCreate AndAlso Me.MyManager.IsExistXmlSettingFile(Me) Then
            If LoadFile() Then
                Exit Sub
            End If
            fNewCreate = True
        End If
        ' The defaults start as device-format records from the Init helpers and go through
        ' ToPCMulti. A fresh module is therefore built the same way as one read from hardware.
        Me.Multi = New Module2306.ClassMulti
        Dim w_2300Multi As Module2306.Class2300Multi = New Module2306.Class2300Multi
        Dim w_2300MultiCH() As Module2306.Class2300MultiCH = New Module2306.Class2300MultiCH(7) {}
        w_2300Multi = Module2306.InitClass2300Multi()
        For ii As Integer = 0 To 7
            w_2300MultiCH(ii) = Module2306.InitClass2300MultiCH(ii)
        Next
        ' MeasMemberSetting must exist before ToPCMulti, which loops over its upper bound (7) and
        ' writes into each entry.
        Me.MeasMemberSetting = Me.CreateMeasMemberSetting()
        Me.ToPCMulti(w_2300Multi, w_2300MultiCH, Me.Multi, Me.MeasMemberSetting)
        Me.SetMeasMember(Me.MeasMemberSetting)
    End Sub

#Region "pariant method"
    Protected Overrides Sub DisposeFunc()
        MyBase.DisposeFunc()
    End Sub

    Protected Overrides Sub RemoveFunc()
        MyBase.RemoveFunc()
    End Sub
#End Region

#Region "new property"
    Public Overrides ReadOnly Property ModuleComment() As String
        Get
            ' Relies on Multi being set, which the constructor or LoadFile ensures.
            Return Me.Multi.Comment
        End Get
    End Property

    Public Overrides ReadOnly Property MonitorClassID() As Integer
        Get
            Return CInt(H2300.In2300ClassID.MONI_MULTI)
        End Get
    End Property

    Private ReadOnly Property AlarmFilterEnabled() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' True only when the digital-filter option is on and the adjusted version is at least 243.
    ''' Versions of 900 or more are first reduced by 700, so 943 becomes 243 (True), 942 becomes 242
    ''' (False), and 250 stays 250 (True).
    ''' </summary>
    Public ReadOnly Property Rec1secEnabled() As Boolean
        Get
            If Module9768Option.IsOption2306DigitalFilterEnabled Then
                Dim iVer As Integer = Me.Version
                If iVer >= 900 Then iVer = iVer - 700
                Return (iVer >= 243)
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property ZeroSuppressEnabled() As Boolean
        Get
            Return False
        End Get
    End Property

#End Region

#Region "pariant method save load"
    ''' <summary>
    ''' Bundles identity, Multi, Record and member settings into one StructSave2306 for the
    ''' manager's serializer. LoadFile deserializes the same type, so both must stay in step.
    ''' </summary>
    Public Overrides Function SaveFile() As Boolean
        Dim w_save As Module2306.StructSave2306
        w_save.Identity = Me.Identity
        w_save.Multi = Me.Multi
        w_save.Record = Me.Record
        w_save.MemberSetting = Me.MeasMemberSetting
        Return Me.MyManager.SerializeSetting(Me, w_save)
    End Function

    ''' <summary>
    ''' The current Record is kept so it can be put back if the file is missing, fails to cast, or
    ''' fails validation.
    ''' </summary>
    Public Overrides Function LoadFile() As Boolean
        Dim PrevRecord As H2300.ClassRecord = Me.Record
        Dim w_load As Object
        w_load = Me.MyManager.DeserializeSetting(Me, GetType(Module2306.StructSave2306))
        If w_load IsNot Nothing Then
            Try
                With CType(w_load, Module2306.StructSave2306)
                    ' A file without an identity keeps the current one instead of clearing it.
                    If .Identity IsNot Nothing Then
                        Me.Identity = .Identity
                    End If
                    Me.Multi = .Multi
                    Me.Record = .Record
                    Me.MeasMemberSetting = .MemberSetting
                    ' A loaded file is accepted only with Record, Multi and exactly eight member
                    ' settings (upper bound 7). Anything else is handled like a read error.
                    If Me.Record Is Nothing OrElse Me.Multi Is Nothing OrElse Me.MeasMemberSetting Is Nothing OrElse Me.MeasMemberSetting.GetUpperBound(0) <> 7 Then GoTo LabelError
                End With
            Catch ex As Exception
                GoTo LabelError
            End Try
            ' Reached only after validation passed, so the members are rebuilt from a complete
            ' eight-entry array.
            Me.SetMeasMember(Me.MeasMemberSetting)
            Return True
        End If
LabelError:
        Me.Record = PrevRecord
        ' Parent and own IDs are formatted as "00" and "-00", e.g. parent 3 and ID 5 give "03" and
        ' "-05".
        MessageBox.Show(String.Format(My.Resources.Res_Class2306.Res_SettingFileError, Me.Parent.ID.ToString("00"), Me.ID.ToString("-00")))
        Return False
    End Function
#End Region

    ''' <summary>
    ''' Hands out clones of Record, Multi and every member setting. Edits the caller makes do not
    ''' reach the live settings until SetSetting copies them back.
    ''' </summary>
    Public Sub GetSetting(ByRef r As H2300.ClassRecord, ByRef mu As Module2306.ClassMulti _
                          , ByRef m() As ModuleMeasMember.ClassMeasMemberSetting)
        r = Me.Record.Clone
        mu = Me.Multi.Clone
        Dim w_m(Me.MeasMemberSetting.GetUpperBound(0)) As ModuleMeasMember.ClassMeasMemberSetting
        For ii As Integer = 0 To w_m.GetUpperBound(0)
            w_m(ii) = Me.MeasMemberSetting(ii).Clone()
        Next
        m = w_m

    End Sub
    ''' <summary>
    ''' The loop runs over the current MeasMemberSetting bound, so m needs at least as many entries.
    ''' The display defaults are recomputed from the new channel ranges before SetMeasMember applies
    ''' them.
    ''' </summary>
    Public Sub SetSetting(ByVal r As H2300.ClassRecord, ByVal mu As Module2306.ClassMulti _
                          , ByVal m() As ModuleMeasMember.ClassMeasMemberSetting _
                          , ByVal ModuleID As Integer)
        Me.SetModuleID(ModuleID)
        Me.Record = r.Clone
        Me.Multi = mu.Clone
        For ii As Integer = 0 To Me.MeasMemberSetting.GetUpperBound(0)
            Me.MeasMemberSetting(ii) = m(ii).Clone
        Next
        Me.SetDefaultDispSetting(Me.Multi, Me.MeasMemberSetting)
        Me.SetMeasMember(Me.MeasMemberSetting)
    End Sub


    Protected Overrides Function ShowSettingFormFunc() As DialogResult
        Return ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function



    ''' <summary>
    ''' Class2306のOverRidable
    ''' </summary>
    ''' <param name="MeasValue"></param>
    ''' <param name="ArgsPeculiar"></param>
    ''' <remarks></remarks>
    Public Overrides Sub SetMeasValue(ByVal MeasValue As Single(), Optional ByVal ArgsPeculiar As Object = Nothing)
        ' When present, ArgsPeculiar is a renewal counter. A value equal to the previous one drops
        ' the call as a repeat, e.g. 5, 5, 6 forwards the first and third. Without it, every call
        ' is forwarded.
        If ArgsPeculiar IsNot Nothing Then
            Dim fReNewData As Integer = CInt(ArgsPeculiar)
            If Me.OldReNewData = fReNewData Then
                Return
            End If
            Me.OldReNewData = fReNewData
        End If
        MyBase.SetMeasValue(MeasValue, Nothing)
    End Sub

#Region "Script application"
    ''' <summary>
    ''' Returns nine records: the module record first, then channels 0 to 7. This must line up entry
    ''' by entry with the class and instance lists built in _GetListOfModuleSettingsCommand.
    ''' </summary>
    Protected Overrides Function _GetListOfModuleSettings() As System.Collections.Generic.List(Of H2300.I2300ClassData)
        Dim w_List As New List(Of H2300.I2300ClassData)
        w_List.Add(Me.To2300Multi(Me.Multi, Me.MeasMemberSetting))
        For ii As Integer = 0 To 7
            w_List.Add(Me.To2300MultiCH(Me.Multi, Me.MeasMemberSetting, ii))
        Next
        Return w_List
    End Function

    ''' <summary>
    ''' Module record is class 158, instance 1. The channels are class 159, instances 1 to 8,
    ''' matching the order of _GetListOfModuleSettings.
    ''' </summary>
    Protected Overrides Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As System.Collections.Generic.List(Of Byte), ByVal InstIDList As System.Collections.Generic.List(Of Byte))
        ClassIDList.Add(158) '＃定数
        InstIDList.Add(1)
        For ii As Integer = 0 To 7
            ClassIDList.Add(159) '# 定数
            InstIDList.Add(CByte(ii + 1))
        Next
    End Sub

    ''' <summary>
    ''' The base settings go first. Then the module record is written, then each channel in order.
    ''' The first result other than 1 (success) stops the sequence and is returned.
    ''' </summary>
    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        Dim w_Res As Integer = MyBase.FuncSendSetting(CommRes)
        If w_Res <> 1 Then
            Return w_Res
        End If
        w_Res = Me.SendTo2300_Multi(CommRes, Me.Multi, Me.MeasMemberSetting)
        If w_Res <> 1 Then Return w_Res
        For ii As Integer = 0 To 7
            w_Res = Me.SendTo2300_MultiCH(CommRes, Me.Multi, Me.MeasMemberSetting, ii)
            If w_Res <> 1 Then Return w_Res
        Next
        Return (ClassErrorCode.ERR_SUCCESS)
    End Function


    ''' <summary>
    ''' Class2306のOverRidable
    ''' </summary>
    ''' <param name="CommRes"></param>
    ''' <param name="fToPC"></param>
    ''' <param name="fResultSame"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
        ' fToPC true writes any differing record to the device. False leaves the device alone and
        ' copies its values into the PC settings at the end. fResultSame is only ever cleared
        ' here, never set to True.
        Dim w_Same As Boolean = True
        Dim w_2300M As New Module2306.Class2306M
        Dim w_Res As Integer = MyBase.SettingCheck(CommRes, fToPC, fResultSame)
        If w_Res <> ClassErrorCode.ERR_SUCCESS Then
            Return w_Res
        End If
        Dim w_2300Mu As New Module2306.Class2300Multi
        ' Reads the module record (instance 1) and compares it as read, without masking, against
        ' the PC's own conversion.
        w_Res = Me.RecvFrom2300_Multi(CommRes, w_2300Mu)
        If w_Res <> ClassErrorCode.ERR_SUCCESS Then
            Return w_Res
        End If
        If Not H2300.CompMemory(w_2300Mu, Me.To2300Multi(Me.Multi, Me.MeasMemberSetting)) Then
            w_Same = False
            If fToPC Then
                w_Res = Me.SendTo2300_Multi(CommRes, Me.Multi, Me.MeasMemberSetting)
                If w_Res <> ClassErrorCode.ERR_SUCCESS Then
                    Return w_Res
                End If
            End If
        End If
        w_2300M.M_Module = w_2300Mu

        ' Reads channel records for instances 1 to 8. Any read error returns immediately with
        ' nothing changed on the PC side.
        Dim w_2300MuCH(7) As Module2306.Class2300MultiCH
        For ii As Integer = 0 To w_2300MuCH.GetUpperBound(0) '2300
            w_2300MuCH(ii) = New Module2306.Class2300MultiCH
            w_Res = Me.RecvFrom2300_MultiCH(CommRes, w_2300MuCH(ii), ii)
            If w_Res <> ClassErrorCode.ERR_SUCCESS Then
                Return w_Res
            End If
        Next
        w_2300M.M_Module_CH = w_2300MuCH

        ' Passes the device data through ToPCMulti and back into fresh default settings. Fields
        ' the PC form does not hold are thus normalized before the channel comparison, so they do
        ' not count as differences.
        Dim w_2300M_PC As Module2306.Class2306M = Me.Mask2300Multi(w_2300M)
        ' From here on the masked channel records are used, both for comparison and for the
        ' ToPCMulti copy below.
        w_2300MuCH = w_2300M_PC.M_Module_CH
        For ii As Integer = 0 To w_2300MuCH.GetUpperBound(0)
            If Not H2300.CompMemory(w_2300MuCH(ii), Me.To2300MultiCH(Me.Multi, Me.MeasMemberSetting, ii)) Then
                w_Same = False
                If fToPC Then
                    w_Res = Me.SendTo2300_MultiCH(CommRes, Me.Multi, Me.MeasMemberSetting, ii)
                    If w_Res <> ClassErrorCode.ERR_SUCCESS Then
                        Return w_Res
                    End If
                End If
            End If
        Next
        If Not w_Same Then
            fResultSame = False
            If Not fToPC Then
                ' Only in the fToPC-false case is the device content adopted: the raw module
                ' record plus the masked channels, followed by SetMeasMember.
                Me.ToPCMulti(w_2300Mu, w_2300MuCH, Me.Multi, Me.MeasMemberSetting)
                Me.SetMeasMember(Me.MeasMemberSetting)
            End If
        End If
        Return ClassErrorCode.ERR_SUCCESS
    End Function

    ''' <summary>
    ''' Class2306のOverRidable
    ''' </summary>
    ''' <remarks>Class2306のOverRidable
    ''' 
    ''' </remarks>
    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        ' Runs SettingCheck in the mode that copies device settings into the PC. The sameness flag
        ' goes to a literal and is discarded.
        Return SettingCheck(CommRes, False, False)
    End Function
#End Region

    ''' <summary>
    ''' OverRidable
    ''' モジュールの設定を、基組みユニットに対しセットする
    ''' </summary>
    ''' <param name="CommRes"></param>
    ''' <param name="pcm">設定値（PC上モジュールレコード）</param>
    ''' <returns>正常に設定が完了した場合は、ERR_SUCCESS（１）を返す</returns>
    ''' <remarks>
    ''' DLL側構造体はAPI名に対応
    ''' </remarks>
    Private Function SendTo2300_Multi( _
            ByVal CommRes As Object, _
            ByVal pcm As Module2306.ClassMulti, _
            ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting _
            ) As Integer
        ' Sends the converted module record as instance 1 through the parent communication module.
        Dim w_DLLMu As Module2306.Class2300Multi
        w_DLLMu = Me.To2300Multi(pcm, Member)
        Return DirectCast(Me.Parent, H2300.I2300ComModule).SetAttributeAll( _
                    CommRes, _
                    w_DLLMu, _
                    Me.ModuleID, _
                    1 _
                    )
    End Function



    Private Function RecvFrom2300_Multi( _
            ByVal CommRes As Object, _
            ByRef m As Module2306.Class2300Multi _
            ) As Integer
        ' In simulation, the PC's own conversion is returned, so SettingCheck finds the module
        ' record unchanged.
        If ModuleSystem.SIMULATION = True Then
            m = Me.To2300Multi(Me.Multi, Me.MeasMemberSetting)
            Return (ClassErrorCode.ERR_SUCCESS)
        End If
        Dim w_m As H2300.I2300ClassData = m
        Dim w_Res As Integer
        w_Res = DirectCast(Me.Parent, H2300.I2300ComModule).GetAttributeAll( _
                    CommRes, _
                    w_m, _
                    Me.ModuleID, _
                    1 _
                    )
        If w_Res <> ClassErrorCode.ERR_SUCCESS Then
            Return w_Res
        End If
        m = DirectCast(w_m, Module2306.Class2300Multi)
        ' A device still carrying the fixed default comment gets the default name of this module
        ' type instead.
        If m.Comment = Class2306.Default2306Comment Then
            m.Comment = SysDefine.GetDefaultModuleName(Me.ModuleType)
        End If
        Return (ClassErrorCode.ERR_SUCCESS)
    End Function

    Private Function SendTo2300_MultiCH( _
            ByVal CommRes As Object, _
            ByVal pcm As Module2306.ClassMulti, _
            ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting, _
            ByVal CHIndex As Integer _
            ) As Integer
        Dim w_DLLMuCH As Module2306.Class2300MultiCH
        w_DLLMuCH = Me.To2300MultiCH(pcm, Member, CHIndex)
        ' Channel index maps to instance CHIndex + 1, e.g. index 0 is instance 1 and index 7 is
        ' instance 8.
        Return DirectCast(Me.Parent, H2300.I2300ComModule).SetAttributeAll( _
                    CommRes, _
                    w_DLLMuCH, _
                    Me.ModuleID, _
                    CHIndex + 1 _
                    )
    End Function
    Private Function RecvFrom2300_MultiCH( _
            ByVal CommRes As Object, _
            ByRef m As Module2306.Class2300MultiCH, _
            ByVal CHIndex As Integer _
            ) As Integer
        ' In simulation, the PC's conversion of this channel is returned, so no difference is
        ' reported for it.
        If ModuleSystem.SIMULATION = True Then
            m = Me.To2300MultiCH(Me.Multi, Me.MeasMemberSetting, CHIndex)
            Return (ClassErrorCode.ERR_SUCCESS)
        End If
        Dim w_m As H2300.I2300ClassData = m
        Dim w_Res As Integer
        w_Res = DirectCast(Me.Parent, H2300.I2300ComModule).GetAttributeAll( _
                    CommRes, _
                    w_m, _
                    Me.ModuleID, _
                    CHIndex + 1 _
                    )
        If w_Res <> ClassErrorCode.ERR_SUCCESS Then
            Return w_Res
        End If
        m = DirectCast(w_m, Module2306.Class2300MultiCH)

        ' With scaling off, a default unit string is blanked. To2300MultiCH writes an empty unit
        ' for an unscaled channel, so the two forms compare equal.
        If Me.IsScaleOff(m) = True Then
            For ii As Integer = 0 To Class2306.Default2306Unit.GetUpperBound(0)
                If m.unit_str = Class2306.Default2306Unit(ii) Then
                    m.unit_str = ""
                End If
            Next
        End If
        Return (ClassErrorCode.ERR_SUCCESS)
    End Function
#Region "implement"

#Region "must override"
    ''' <summary>
    ''' Record modes 0, 1 and 2 map to REC_MULTI, REC_MULTI_EXT and REC_MULTI_RESP. RecordMode -1
    ''' means the current Record.record_mode. IIf evaluates both arguments, so Record is read even
    ''' when a mode is passed, and the chosen mode must be 0 to 2.
    ''' </summary>
    Public Overrides ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            Dim w_ClassID() As H2300.In2300ClassID = {H2300.In2300ClassID.REC_MULTI _
                        , H2300.In2300ClassID.REC_MULTI_EXT, H2300.In2300ClassID.REC_MULTI_RESP}
            If Me.IsRecModeInstOnly Then
                Return CInt(H2300.In2300ClassID.REC_MULTI)
            Else
                Return (CInt(w_ClassID(CInt(IIf(RecordMode = -1, Me.Record.record_mode, RecordMode)))))
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
        Get
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Only common-interval recording is checked, and filter 0 (OFF) is never rejected. A rejection
    ''' returns False with a message; the confirm path asks the user.
    ''' </summary>
    Public Overrides Function CheckRecord(ByVal s As ModuleRecord.ClassRecordSetting, ByRef msg As String) As Boolean
        With s.Setting
            If .Common Then
                ' With one-second recording available, 60Hz/50Hz rejects intervals 2 and 4 and
                ' allows 0 after confirmation, while 10Hz rejects 0, 1, 2 and 4.
                If Me.Rec1secEnabled Then
                    Select Case Me.Multi.filter
                        Case 1, 2 '60Hz, 50Hz
                            If .CommonInterval = 2 _
                                Or .CommonInterval = 4 _
                                Then
                                GoTo alert1sec
                            ElseIf .CommonInterval = 0 Then
                                Dim fEnable As Boolean = False
                                ' Only channels 5 to 8 (indices 4 to 7) trigger the question. For
                                ' example, filter 2, interval 0 and channel index 5 enabled lead
                                ' to confirm, but only channel index 0 enabled returns True.
                                For ii As Integer = 4 To Me.MeasMemberSetting.GetUpperBound(0)
                                    If Me.MeasMemberSetting(ii).Enabled Then
                                        fEnable = True
                                        Exit For
                                    End If
                                Next
                                If fEnable Then
                                    GoTo confirm
                                End If
                            End If

                        Case 3 '10Hz
                            If .CommonInterval = 0 _
                                Or .CommonInterval = 1 _
                                Or .CommonInterval = 2 _
                                Or .CommonInterval = 4 _
                                Then
                                GoTo alert1sec
                            End If
                    End Select
                Else
                    ' Without one-second recording, 60Hz/50Hz rejects intervals 0, 2 and 4, and
                    ' 10Hz rejects 0, 1, 2 and 4.
                    Select Case Me.Multi.filter
                        Case 1, 2 '60Hz, 50Hz
                            If .CommonInterval = 0 _
                                Or .CommonInterval = 2 _
                                Or .CommonInterval = 4 _
                                Then
                                GoTo alert
                            End If

                        Case 3 '10Hz
                            If .CommonInterval = 0 _
                                Or .CommonInterval = 1 _
                                Or .CommonInterval = 2 _
                                Or .CommonInterval = 4 _
                                Then
                                GoTo alert
                            End If
                    End Select
                End If
            End If
        End With
        Return True
alert:
        ' Message for the plain case, naming the module, filter name and interval text. It differs
        ' from the one-second message only in its third detail line.
        msg = String.Format(My.Resources.Res_Class2306.Res_CheckRecordError1, Me.FullName, Me.FilterName(Me.Multi.filter), H2300.GetRecIntervalString()(s.Setting.CommonInterval)) _
                    & vbCrLf & vbCrLf _
                    & My.Resources.Res_Class2306.Res_CheckRecordError2 & vbCrLf _
                    & My.Resources.Res_Class2306.Res_CheckRecordError3 & vbCrLf _
                    & My.Resources.Res_Class2306.Res_CheckRecordError4
        Return False
alert1sec:
        msg = String.Format(My.Resources.Res_Class2306.Res_CheckRecordError1, Me.FullName, Me.FilterName(Me.Multi.filter), H2300.GetRecIntervalString()(s.Setting.CommonInterval)) _
                    & vbCrLf & vbCrLf _
                    & My.Resources.Res_Class2306.Res_CheckRecordError2 & vbCrLf _
                    & My.Resources.Res_Class2306.Res_CheckRecordError5 & vbCrLf _
                    & My.Resources.Res_Class2306.Res_CheckRecordError4
        Return False
confirm:
        ' OK accepts the setting. Cancel returns False with an empty message, because the user has
        ' already seen the question.
        If MsgBox(String.Format(My.Resources.Res_Class2306.Res_Note, Me.FullName, Me.FilterName(Me.Multi.filter), H2300.GetRecIntervalString()(s.Setting.CommonInterval)) _
                           , MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, Nothing) = MsgBoxResult.Ok Then
            Return True
        Else
            msg = ""
            Return False
        End If
    End Function

#End Region

    ''' <summary>
    ''' Eight entries named CH1 to CH8, enabled and unscaled (ScaleMode 0). To2300MultiCH therefore
    ''' writes an identity scale for them.
    ''' </summary>
    Public Function CreateMeasMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting()
        Dim w_Member(7) As ModuleMeasMember.ClassMeasMemberSetting
        For ii As Integer = 0 To w_Member.GetUpperBound(0)
            w_Member(ii) = New ModuleMeasMember.ClassMeasMemberSetting
            With w_Member(ii)
                .Name = "CH" & (ii + 1).ToString()
                .Comment = .Name
                .Enabled = True
                .ScaleEnabled = True
                .ModuleScale = True
                .ModuleAlarm = True
                .ModuleAlarmOut = False
                .ModuleAlarmFilter = True
            End With
            With w_Member(ii).Disp
                .DgtCustomized = False
                .ScaleMode = 0
            End With
        Next
        Return w_Member
    End Function
    ''' <summary>
    ''' Copies device module and channel records into Pc and Member. Source_ch needs at least as
    ''' many entries as Member.
    ''' </summary>
    Private Sub ToPCMulti( _
            ByVal Source As Module2306.Class2300Multi, _
            ByVal Source_ch() As Module2306.Class2300MultiCH, _
            ByVal Pc As Module2306.ClassMulti, _
            ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)
        With Source
            Pc.Comment = .Comment

            Pc.filter = .filter
        End With
        For member_ii As Integer = 0 To Member.GetUpperBound(0)
            With Source_ch(member_ii)
                'ALM1
                Member(member_ii).IntAlarm.Enabled = False
                Member(member_ii).IntAlarm.Enabled = H2300.ToVbBool(.alarm_mode)
                ' The 16-bit alarm filter width is split over two bytes, e.g. low 44 and upper 1
                ' give 44 + 256 = 300. A width of 0 keeps the existing value.
                Dim w_Tmp As Integer = .alarm_filter + (.alarm_filter_upper << 8)
                If w_Tmp > 0 Then Member(member_ii).IntAlarm.FilterWidth = w_Tmp

                ' Alarm limits are clamped to ±FLT_MAX before they become PC settings.
                Member(member_ii).IntAlarm.LoValue = CheckSingleValue(.Alarm.LoValue)
                Member(member_ii).IntAlarm.HiValue = CheckSingleValue(.Alarm.HiValue)

                ' An identity scale clears the member's scale. A device scale that differs from
                ' the member's current user scale becomes a new user-defined scale. A matching one
                ' leaves the member untouched.
                If Me.IsScaleOff(Source_ch(member_ii)) = True Then
                    Member(member_ii).ClearScale()
                ElseIf Me.IsScaleSame(member_ii, Source_ch, Member(member_ii)) = False Then
                    'ユーザー定義
                    Member(member_ii).ClearScale()
                    Member(member_ii).Disp.ScaleMode = 1
                    Member(member_ii).Disp.ScaleA = .scale.A
                    Member(member_ii).Disp.ScaleB = .scale.B
                    Member(member_ii).Disp.DgtExpIndex = ModuleValue.ToExpIndex(.scale_exp)
                    Member(member_ii).Disp.UnitWithoutExp = .unit_str
                    Member(member_ii).Disp.DgtCustomized = True
                End If
                Member(member_ii).Comment = .Comment

                Member(member_ii).Enabled = H2300.ToVbBool(.ch_use)


                Pc.CHSetting(member_ii).range = .range
                Pc.CHSetting(member_ii).standard_point_OUT = .standard_point_OUT
                Pc.CHSetting(member_ii).cutoff_detect_ON = .cutoff_detect_ON
                Pc.CHSetting(member_ii).zero_suppress = .zero_suppress
                ' Each call recomputes defaults for all channels from Pc ranges. The last
                ' iteration runs after every range has been copied, so the final defaults cover
                ' every channel.
                SetDefaultDispSetting(Pc, Member)
            End With
        Next
    End Sub
    ''' <summary>
    ''' Out-of-range values, including infinities, become ±FLT_MAX. NaN fails both comparisons and
    ''' is returned unchanged.
    ''' </summary>
    Private Function CheckSingleValue(ByVal value As Single) As Single
        If value > FLT_MAX Then
            Return FLT_MAX
        ElseIf value < -FLT_MAX Then
            Return -FLT_MAX
        Else
            Return value
        End If
    End Function

    ''' <summary>
    ''' Only the comment and filter go into the module record. CByte throws OverflowException if
    ''' filter is outside 0 to 255.
    ''' </summary>
    Private Function To2300Multi(ByVal Pc As Module2306.ClassMulti, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Module2306.Class2300Multi
        Dim w_Obj As New Module2306.Class2300Multi
        With w_Obj
            .Comment = Pc.Comment
            .filter = CByte(Pc.filter)
        End With
        Return w_Obj
    End Function
    Private Function To2300MultiCH(ByVal Pc As Module2306.ClassMulti, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting, ByVal CHIndex As Integer) As Module2306.Class2300MultiCH
        Dim w_Obj As New Module2306.Class2300MultiCH
        With Pc.CHSetting(CHIndex)
            w_Obj.Comment = .CHComment
            'ALM1
            w_Obj.alarm_mode = H2300.To2300Bool(Member(CHIndex).IntAlarm.Enabled)
            w_Obj.Alarm.LoValue = Member(CHIndex).IntAlarm.LoValue
            w_Obj.Alarm.HiValue = Member(CHIndex).IntAlarm.HiValue
            ' Inverse of the split in ToPCMulti, e.g. width 300 becomes low byte 44 and upper byte
            ' 1.
            w_Obj.alarm_filter = CByte(Member(CHIndex).IntAlarm.FilterWidth And &HFF) 'フィルター幅
            w_Obj.alarm_filter_upper = CByte((Member(CHIndex).IntAlarm.FilterWidth >> 8) And &HFF)

            ' ScaleMode 0 writes the identity scale with an empty unit. This is exactly what
            ' IsScaleOff recognizes, so the round trip clears the scale again.
            If Member(CHIndex).Disp.ScaleMode = 0 Then
                w_Obj.scale_ON = 0
                w_Obj.scale.A = 1
                w_Obj.scale.B = 0
                w_Obj.scale_exp = 0
                w_Obj.unit_str = ""
            Else
                w_Obj.scale_ON = 1
                w_Obj.scale.A = Member(CHIndex).Disp.ScaleA
                w_Obj.scale.B = Member(CHIndex).Disp.ScaleB
                w_Obj.scale_exp = ModuleValue.ToExpRealB(Member(CHIndex).Disp.DgtExpIndex)

                w_Obj.unit_str = Member(CHIndex).Disp.UnitWithoutExp
            End If
            w_Obj.ch_use = H2300.To2300Bool(Member(CHIndex).Enabled)
            ' Replaces the CHComment assigned above, so the member comment is the one written to
            ' the device.
            w_Obj.Comment = Member(CHIndex).Comment

            w_Obj.range = CByte(.range)
            w_Obj.standard_point_OUT = CByte(.standard_point_OUT)
            w_Obj.cutoff_detect_ON = CByte(.cutoff_detect_ON)
            w_Obj.zero_suppress = CByte(.zero_suppress)
        End With
        Return w_Obj
    End Function
    ''' <summary>
    ''' Converts device records to PC form on fresh default members, then back to device form. The
    ''' loop assumes a new Class2306M already holds its channel array.
    ''' </summary>
    Private Function Mask2300Multi(ByVal Org As Module2306.Class2306M) As Module2306.Class2306M
        Dim w_M As New Module2306.ClassMulti
        Dim w_Member() As ModuleMeasMember.ClassMeasMemberSetting = Me.CreateMeasMemberSetting
        Dim w_m_masked As New Module2306.Class2306M
        Me.ToPCMulti(Org.M_Module, Org.M_Module_CH, w_M, w_Member)

        w_m_masked.M_Module = Me.To2300Multi(w_M, w_Member)
        For ii As Integer = 0 To w_m_masked.M_Module_CH.GetUpperBound(0)
            w_m_masked.M_Module_CH(ii) = Me.To2300MultiCH(w_M, w_Member, ii)
        Next
        Return w_m_masked
    End Function


    ''' <summary>
    ''' A default unit counts as no unit. Scaling is off only for A = 1, B = 0, exponent 0 and an
    ''' empty unit, e.g. unit "V" with that identity scale is off.
    ''' </summary>
    Private Function IsScaleOff(ByVal m As Module2306.Class2300MultiCH) As Boolean
        Dim w_unit As String = m.unit_str
        For ii As Integer = 0 To Default2306Unit.GetUpperBound(0)
            If w_unit = Default2306Unit(ii) Then
                w_unit = ""
                Exit For
            End If
        Next
        Return ((m.scale.A = 1) And (m.scale.B = 0) And m.scale_exp = 0 And w_unit = "")
    End Function
    ''' <summary>
    ''' True only when the member is already in user-scale mode and factor, offset, exponent index
    ''' and unit all equal the device channel's values.
    ''' </summary>
    Private Function IsScaleSame(ByVal ChIndex As Integer, ByVal m() As Module2306.Class2300MultiCH, ByVal Member As ModuleMeasMember.ClassMeasMemberSetting) As Boolean
        With Member
            Return ((.Disp.ScaleMode <> 0) _
                        And (.Disp.ScaleA = m(ChIndex).scale.A) _
                        And (.Disp.ScaleB = m(ChIndex).scale.B) _
                        And (.Disp.DgtExpIndex = ModuleValue.ToExpIndex(m(ChIndex).scale_exp)) _
                        And (.Disp.UnitWithoutExp = m(ChIndex).unit_str))
        End With
    End Function
    ''' <summary>
    ''' Recomputes each channel's default unit and digits from its range. They are copied into the
    ''' live display only for unscaled channels, and the digits only when the user has not
    ''' customized them.
    ''' </summary>
    Public Sub SetDefaultDispSetting(ByVal m As Module2306.ClassMulti, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)
        For ii As Integer = 0 To Member.GetUpperBound(0)
            Dim w_UnitWithoutExp As String = Nothing
            Dim w_DgtNum As Integer
            Dim w_DgtExpIndex As Integer
            GetDefaultDispSetting(ii, m.CHSetting(ii).range, w_UnitWithoutExp, w_DgtNum, w_DgtExpIndex)
            With Member(ii).Disp
                .DefUnitWithoutExp = w_UnitWithoutExp
                .DefDgtNum = w_DgtNum
                .DefDgtExpIndex = w_DgtExpIndex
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


    Private Sub GetDefaultDispSetting(ByVal ChIndex As Integer, ByVal Range As Integer, ByRef UnitWithoutExp As String _
                                , ByRef DgtNum As Integer, ByRef DgtExpIndex As Integer)
        ' Range selects the measurement kind through RangeTOMeas. For V, Range - 7 indexes the
        ' four-entry tables, so V ranges are expected to be 7 to 10. For example, range 9 gives
        ' index 2, 4 digits and the exponent index of 0.
        Dim w_Meas As Module2306.MeasID = CType(Module2306.RangeTOMeas(Range), Module2306.MeasID)
        Select Case w_Meas
            Case Module2306.MeasID.TEMP, Module2306.MeasID.HUMI
                UnitWithoutExp = My.Resources.Res_Class2306.Res_UnitMeasTCPT
                DgtNum = 1
                DgtExpIndex = ModuleValue.ToExpIndex(0)
            Case Module2306.MeasID.V
                Dim w_RangeIndex As Integer = Range - 7
                UnitWithoutExp = "V"
                DgtNum = Class2306.DgtNum2306V(w_RangeIndex)
                DgtExpIndex = Class2306.DgtExpIndex2306V(w_RangeIndex)
            ' Other measurement kinds match no Case and leave the ByRef outputs as the caller
            ' passed them.
            Case Module2306.MeasID.TC
                UnitWithoutExp = "A"
                DgtNum = 3
                DgtExpIndex = ModuleValue.ToExpIndex(-3)
        End Select
    End Sub

    ''' <summary>
    ''' Builds the V digit tables indexed by Range - 7, the default unit strings treated as "no
    ''' unit", and the default comment that RecvFrom2300_Multi replaces.
    ''' </summary>
    Shared Sub New()
        DgtNum2306V = New Integer() {3, 2, 4, 3}
        DgtExpIndex2306V = New Integer() {ModuleValue.ToExpIndex(-3), ModuleValue.ToExpIndex(-3), ModuleValue.ToExpIndex(0), ModuleValue.ToExpIndex(0)}
        Default2306Unit = New String() {"temp.", "r.h.", "pulse", "V"}
        Default2306Comment = "2306 MULTIFUNCTION MODULE"
    End Sub
#End Region
End Class
