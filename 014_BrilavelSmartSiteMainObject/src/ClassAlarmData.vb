' Holds one alarm record: its kind, when it occurred, recovered and was acknowledged, the measured
' value with its limits, and optional CNT log text. SetAlarmObject links the record to the member,
' module or communication module that raised it, and copies their IDs into plain fields. The rp*
' properties turn the record into display strings, and SetInformation builds the value-and-limits
' text. CompareTo orders records by date, kind and source, and IsSameAlarm uses that order to spot
' duplicates. RecognizedDate encodes three states: unset means unacknowledged, the OLE Automation
' zero date means disabled, and any other date means acknowledged.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject.My.Resources

''' <summary>
''' アラームデータを管理するクラス
''' </summary>
<Serializable()> _
Public Class ClassAlarmData
    Implements IComparable(Of ClassAlarmData)

    '種別インデックス=====================================
    Public Const ALARMTYPE_MEAS As Integer = 0                      '測定アラーム
    'XMLシリアライズ可能な列挙定数として定義
    Public Enum AlarmTypeItem As Integer
        ''' <summary>
        ''' Values run 0 to 15 in declaration order. The kind checks below test ranges of these
        ''' values, and AlarmTypeStr is indexed by them, so inserting or reordering members shifts
        ''' both.
        ''' </summary>
        MEAS = ALARMTYPE_MEAS
        TRIGGER                 '2321、上下限超過
        COMERROR               '通信エラー
        POWERDOWN             '電源降下アラーム
        NOT_EXIST                 '見つからないアラーム
        COMMENT                '測定アラームコメント

        NEAR_MEAS                '測定アラーム（近傍アラーム）2321上下限近傍
        CNT_EVENT
        CNT_ERROR
        CNT_ABNORMAL_OCCUR
        CNT_ABNORMAR_RECOVERY
        CNT_OTHER                            'その他（CNTのOTHER）
        DEMAND1
        DEMAND2
        DEMANDPREDICT1
        DEMANDPREDICT2
        LAST = DEMANDPREDICT2
    End Enum

    ''' <summary>
    ''' One display string per AlarmTypeItem, in enum order, indexed directly by AlarmType. Its 16
    ''' entries must stay aligned with MEAS through LAST.
    ''' </summary>
    Private Shared AlarmTypeStr() As String = { _
        Res_ClassFuncAlarm.Res_MEAS, _
        Res_ClassFuncAlarm.Res_TRIGGER, _
        Res_ClassFuncAlarm.Res_COMERROR, _
        Res_ClassFuncAlarm.Res_POWERDOWN, _
        Res_ClassFuncAlarm.Res_NotExist, _
        Res_ClassFuncAlarm.Res_COMMENT, _
        Res_ClassFuncAlarm.Res_AlarmNear, _
        Res_ClassFuncAlarm.Res_Event, _
        Res_ClassFuncAlarm.Res_Error, _
        Res_ClassFuncAlarm.Res_AbnormalOccur, _
        Res_ClassFuncAlarm.Res_AbnormalRecovery, _
        Res_ClassFuncAlarm.Res_Other, _
        Res_ClassFuncAlarm.Res_Demand1, _
        Res_ClassFuncAlarm.Res_Demand2, _
        Res_ClassFuncAlarm.Res_DemandProspect1, _
        Res_ClassFuncAlarm.Res_DemandProspect2}

    ''' <summary>
    ''' Built once when the type is first used, so every formatted date in every instance shares
    ''' this pattern.
    ''' </summary>
    Private Shared Format As String = ModuleString.getDateFormat(False, True, True, False, "-", False) & " HH:mm:ss"
    '==================================================
    <NonSerialized()> Private _AlarmMember As MainObject.ClassMeasMember       '警報を取った測定部
    ''' <summary>
    ''' These object links are NonSerialized, so they are empty after binary deserialization. The
    ''' integer IDs below keep the source's identity in that case.
    ''' </summary>
    <NonSerialized()> Private _ErrorComModule As MainObject.ClassComModule     '通信エラーを起こした通信装置
    <NonSerialized()> Private _AlarmModule As MainObject.ClassMeasModule      '警報を取った測定モジュールまたは解析モジュール

    Private _WarningType As Integer                '警報種
    Private _WarningDate As Date                   '警報発生
    Private _MeasValue As Single                   '測定値
    Private _StrMeasValue As String                '"OVER"等
    Private _LoValue As Single                     '下限
    Private _HiValue As Single                     '上限
    Private _RecoveryDate As Date                  '復帰
    Private _RecognizedDate As Date                '警報確認日付
    Private _Comment As String = ""


    Private _ComID As Integer
    Private _ModuleID As Integer
    Private _ModuleType As Integer
    Private _MaxMemberIndex As Integer
    Private _MemberIndex As Integer

    ''' <summary>
    ''' Stays Nothing except for CNT records. rpCode, rpOutLine and rpDetail test it for Nothing;
    ''' CompareTo reads it without a check when the type is in the CNT range.
    ''' </summary>
    Public CntData As ClassCNT

    <Serializable()> _
    Public Class ClassCNT
        Public LogCode As String
        Public OutLine As String
        Public Detail As String
    End Class

    ''' <summary>
    ''' Parameterless constructor; it links no source object, so the IDs and object links keep their
    ''' default values.
    ''' </summary>
    Public Sub New()

    End Sub

    Friend Sub New(ByVal MainObject As Object)
        SetAlarmObject(MainObject)
    End Sub

    ''' <summary>
    ''' Fills only the fields that match the given object's type, and does nothing for any other
    ''' type. Fields a branch does not assign keep their earlier values. A member source sets all
    ''' IDs and both member and module links. A module source leaves MemberIndex and MaxMemberIndex
    ''' untouched. A communication module sets only ComID.
    ''' </summary>
    Public Sub SetAlarmObject(ByVal MainObject As Object)
        If TypeOf MainObject Is MainObject.ClassMeasMember Then
            Dim MeasMem As MainObject.ClassMeasMember = DirectCast(MainObject, MainObject.ClassMeasMember)
            _ComID = MeasMem.Parent.ComID
            _ModuleID = MeasMem.Parent.ModuleID
            _ModuleType = MeasMem.Parent.ModuleType
            _MemberIndex = MeasMem.MeasMemberIndex
            ' Records the highest index of the parent's MeasMember array, not a count: four
            ' members give 3.
            _MaxMemberIndex = MeasMem.Parent.MeasMember.GetUpperBound(0)
            _AlarmMember = MeasMem
            _AlarmModule = MeasMem.Parent
        ElseIf TypeOf MainObject Is MainObject.ClassMeasModule Then
            Dim MeasMod As MainObject.ClassMeasModule = DirectCast(MainObject, ClassMeasModule)
            _ComID = MeasMod.Parent.ComID
            _ModuleID = MeasMod.ModuleID
            _ModuleType = MeasMod.ModuleType
            _AlarmModule = MeasMod
        ElseIf TypeOf MainObject Is ClassComModule Then
            Dim ComMod As MainObject.ClassComModule = DirectCast(MainObject, ClassComModule)
            Me._ComID = ComMod.ComID
            Me._ErrorComModule = ComMod
        End If
    End Sub

    ''' <summary>
    ''' Returns a new array filled from the shared table, so callers can change it without altering
    ''' AlarmTypeStr.
    ''' </summary>
    Public Shared Function GetAlarmTypeString() As String()
        Dim reti(AlarmTypeStr.GetUpperBound(0)) As String
        For i As Integer = 0 To reti.GetUpperBound(0)
            reti(i) = AlarmTypeStr(i)
        Next
        Return reti
    End Function

    <Xml.Serialization.XmlIgnore()> Public ReadOnly Property ErrorComModule() As ClassComModule
        Get
            Return _ErrorComModule
        End Get
    End Property


    <Xml.Serialization.XmlIgnore()> Public ReadOnly Property AlarmModule() As MainObject.ClassMeasModule
        Get
            Return _AlarmModule
        End Get
    End Property


    <Xml.Serialization.XmlIgnore()> Public ReadOnly Property AlarmMember() As MainObject.ClassMeasMember
        Get
            Return _AlarmMember
        End Get
    End Property


    ''' <summary>
    ''' True for MEAS and TRIGGER (and any lower value), NEAR_MEAS, and DEMAND1 through
    ''' DEMANDPREDICT2. Communication, power, not-found, comment and CNT kinds return False.
    ''' </summary>
    Public Function IsMeasMemberAlarm() As Boolean
        If Me.AlarmType <= AlarmTypeItem.TRIGGER OrElse _
            Me.AlarmType = AlarmTypeItem.NEAR_MEAS OrElse _
            (Me.AlarmType >= AlarmTypeItem.DEMAND1 AndAlso Me.AlarmType <= AlarmTypeItem.LAST) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsCNTData() As Boolean
        ' CNT kinds are the contiguous block CNT_EVENT (7) through CNT_OTHER (11).
        Return (Me.AlarmType >= AlarmTypeItem.CNT_EVENT AndAlso Me.AlarmType <= AlarmTypeItem.CNT_OTHER)
    End Function
    Private Function IsDemandAlarm() As Boolean
        Return ((Me.AlarmType >= AlarmTypeItem.DEMAND1 AndAlso Me.AlarmType <= AlarmTypeItem.LAST))
    End Function

    '警報データ項目
    '警報種
    Public Property AlarmType() As Integer
        Get
            Return _WarningType
        End Get
        Set(ByVal value As Integer)
            _WarningType = value
        End Set
    End Property

    '警報発生
    Public Property AlarmDate() As Date
        Get
            Return _WarningDate
        End Get
        Set(ByVal value As Date)
            _WarningDate = value
        End Set
    End Property

    '測定値
    Public Property Value() As Single
        Get
            Return _MeasValue
        End Get
        Set(ByVal value As Single)
            _MeasValue = value
        End Set
    End Property

    '"OVER"等
    Public Property strValue() As String
        Get
            Return _StrMeasValue
        End Get
        Set(ByVal value As String)
            _StrMeasValue = value
        End Set
    End Property

    '下限
    Public Property LoValue() As Single
        Get
            Return _LoValue
        End Get
        Set(ByVal value As Single)
            _LoValue = value
        End Set
    End Property
    '上限
    Public Property HiValue() As Single
        Get
            Return _HiValue
        End Get
        Set(ByVal value As Single)
            _HiValue = value
        End Set
    End Property

    '復帰
    Public Property RecoveryDate() As Date
        Get
            Return _RecoveryDate
        End Get
        Set(ByVal value As Date)
            _RecoveryDate = value
        End Set
    End Property

    Public Property RecognizedDate() As Date
        Get
            Return _RecognizedDate
        End Get
        Set(ByVal value As Date)
            _RecognizedDate = value
        End Set
    End Property

    Public Property Comment() As String
        Get
            Return _Comment
        End Get
        Set(ByVal value As String)
            _Comment = value
        End Set
    End Property

    Public Property ComID() As Integer
        Get
            Return _ComID
        End Get
        Set(ByVal value As Integer)
            _ComID = value
        End Set
    End Property

    Public Property ModuleID() As Integer
        Get
            Return _ModuleID
        End Get
        Set(ByVal value As Integer)
            _ModuleID = value
        End Set
    End Property

    Public Property ModuleType() As Integer
        Get
            Return _ModuleType
        End Get
        Set(ByVal value As Integer)
            _ModuleType = value
        End Set
    End Property

    Public Property MaxMemberIndex() As Integer
        Get
            Return _MaxMemberIndex
        End Get
        Set(ByVal value As Integer)
            _MaxMemberIndex = value
        End Set
    End Property

    Public Property MemberIndex() As Integer
        Get
            Return _MemberIndex
        End Get
        Set(ByVal value As Integer)
            _MemberIndex = value
        End Set
    End Property

    Public ReadOnly Property rpAlarmType() As String
        Get
            Dim rtns As String
            ' Values above 15 have no table entry and show "????".
            If Me.AlarmType > AlarmTypeStr.GetUpperBound(0) Then
                rtns = "????"
            Else
                rtns = AlarmTypeStr(Me.AlarmType)
            End If
            Return rtns
        End Get
    End Property

    Public ReadOnly Property rpAlarmDate() As String
        Get
            Return SetString(AlarmDate)
        End Get
    End Property

    Public ReadOnly Property rpRecoveryDate() As String
        Get
            Return SetString(RecoveryDate)
        End Get
    End Property

    Public ReadOnly Property rpRecognizedDate() As String
        Get
            Return SetString(RecognizedDate)
        End Get
    End Property

    ''' <summary>
    ''' Separates three states. Nothing (the default Date) gives an empty string. The OLE Automation
    ''' zero date, which RecognizeAsDisabled writes, gives "-". Any other date is formatted with the
    ''' shared Format pattern.
    ''' </summary>
    Private Function SetString(ByVal Data As Date) As String
        Dim rtns As String
        If Data = Nothing Then
            rtns = ""
        ElseIf Data.CompareTo(Date.FromOADate(0)) = 0 Then
            rtns = "-"
        Else
            rtns = Data.ToString(Format)
        End If
        Return rtns
    End Function

    Public ReadOnly Property rpID() As String
        Get
            Return GetrpID()
        End Get
    End Property
    Private Function GetrpID() As String
        Return _AlarmModule.ToStringID
    End Function


    ''' <summary>
    ''' A communication module takes precedence, then the member's parent module, then the module
    ''' link. An unlinked record gives an empty string.
    ''' </summary>
    Public ReadOnly Property rpModuleComment() As String
        Get
            If ErrorComModule IsNot Nothing Then
                Return ErrorComModule.ModuleComment
            ElseIf AlarmMember IsNot Nothing Then
                Return AlarmMember.Parent.ModuleComment
            ElseIf AlarmModule IsNot Nothing Then
                Return AlarmModule.ModuleComment
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property rpAlarmComment() As String
        Get
            If AlarmMember IsNot Nothing Then
                Return AlarmMember.Comment
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property rpInformation() As String
        Get
            Return SetInformation(True)
        End Get
    End Property


    Public ReadOnly Property rpComment() As String
        Get
            Return Comment
        End Get
    End Property

    Public ReadOnly Property rpCode() As String
        Get
            If CntData IsNot Nothing Then
                Return CntData.LogCode
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property rpOutLine() As String
        Get
            If CntData IsNot Nothing Then
                Return CntData.OutLine
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' For non-CNT records, falls back to the information text without its header.
    ''' </summary>
    Public ReadOnly Property rpDetail() As String
        Get
            If CntData IsNot Nothing Then
                Return CntData.Detail
            Else
                Return Me.SetInformation(False)
            End If

        End Get
    End Property

    Public ReadOnly Property rpInformationNoHeader() As String
        Get
            Return SetInformation(False)
        End Get
    End Property

    ''' <summary>
    ''' fHeader is passed on only in the TRIGGER branch; the other branches ignore it. The checks
    ''' run in order, so NOT_EXIST and TRIGGER are decided before the CNT and demand ranges, and a
    ''' record without a member link yields an empty string.
    ''' </summary>
    Private Function SetInformation(ByVal fHeader As Boolean) As String
        Dim AlarmMem As MainObject.ClassMeasMember
        AlarmMem = Me.AlarmMember

        If AlarmType = AlarmTypeItem.NOT_EXIST Then
            Return Res_ClassFuncAlarm.Res_ModuleNotFound
        ElseIf AlarmType = AlarmTypeItem.TRIGGER Then
            ' Trigger text comes from the parent module read as Class2321, using the value, the
            ' member index and HiValue.
            Return CType(AlarmMember.Parent, Class2321).GetTriggerTypeString(Value, fHeader, AlarmMem.MeasMemberIndex, HiValue)
        ElseIf Me.IsCNTData OrElse Me.IsDemandAlarm() Then
            Return String.Empty
        ElseIf AlarmMember IsNot Nothing Then
            ' A logic member normally shows just "ON". On a TW4NV module the member that actually
            ' carries limits is resolved first. Only if that is the same member does "ON" return.
            ' Otherwise formatting continues with the resolved member's units.
            If AlarmMem.IsLogic Then
                '2342のトリガ系のしきい値を示さないMemberの場合
                '2342の限界値上下限を示さないMember
                If (AlarmMem.Parent.ModuleType = MainObject.ClassMeasModule.MearModuleKind.TW4NV) Then
                    AlarmMem = RealAlarmMemberOn2342()
                    If AlarmMem Is AlarmMember Then
                        Return "ON"
                    End If
                Else
                    Return "ON"
                End If
            End If

            Dim strMeasValue As String = Nothing
            Dim strUnit As String = Nothing
            ' A NaN value means there is no number, so the stored text (for example "OVER") is
            ' shown instead.
            If Single.IsNaN(_MeasValue) Then
                Return _StrMeasValue
            End If

            AlarmMem.Format(Value, strMeasValue, strUnit)

            Dim retstr As String
            ' Near alarms use their own limit labels; every other kind uses the normal ones.
            If AlarmType = AlarmTypeItem.NEAR_MEAS Then
                retstr = strMeasValue & strUnit & Res_ClassFuncAlarm.Res_NearLoValue
            Else
                retstr = strMeasValue & strUnit & Res_ClassFuncAlarm.Res_LoValue
            End If

            ' A limit at or beyond ±FLT_MAX means no limit and prints "---". For example, value
            ' 12.5, LoValue -FLT_MAX and HiValue 20 give the formatted 12.5 with its unit, the low
            ' label, "---", the high label, the formatted 20 and ")".
            If LoValue <= -FLT_MAX Then
                retstr = retstr & "---"
            Else
                retstr = retstr & AlarmMem.Format(LoValue)
            End If

            If AlarmType = AlarmTypeItem.NEAR_MEAS Then
                retstr = retstr & Res_ClassFuncAlarm.Res_NearHiValue
            Else
                retstr = retstr & Res_ClassFuncAlarm.Res_HiValue
            End If

            If HiValue >= FLT_MAX Then
                retstr = retstr & "---)"
            Else
                retstr = retstr & AlarmMem.Format(HiValue) + ")"
            End If
            Return retstr
        Else
            Return String.Empty
        End If
    End Function


    '2342でAmAxのように、警報出力対象(=定数)とデータ対象(=限界上下限)が異なる測定対象の上下限値を返す
    Private Function RealAlarmMemberOn2342() As MainObject.ClassMeasMember
        Dim reti As MainObject.ClassMeasMember
        '上下限がある場合→Value≠1、LoValueにそこそこの値があり、HiValue=0.5
        If Not (LoValue <= -FLT_MAX) OrElse Not (HiValue >= FLT_MAX) Then
            Dim chkmem As MainObject.ClassMeasMember = CType(AlarmMember.Parent, Class2342).GetAnalogMemberInWatchModule(AlarmMember.MeasMemberIndex)
            ' The analog member is used if it exists and any of these holds: the alarm date has
            ' zero milliseconds, the value is not 1, a low limit exists, or HiValue is not 0.5.
            ' Example: Value 1, LoValue -FLT_MAX, HiValue 0.5 and 250 ms keep the original member.
            If chkmem IsNot Nothing AndAlso (AlarmDate.Millisecond = 0 OrElse (Value <> 1.0F OrElse (Not (LoValue <= -FLT_MAX) OrElse HiValue <> 0.5))) Then
                reti = chkmem
            Else
                reti = AlarmMember
            End If
        Else
            reti = AlarmMember
        End If
        Return reti
    End Function

    ''' <summary>
    ''' Formats the value without exponent or unit, using the member that carries the limits on
    ''' TW4NV modules. It reads AlarmMember.Parent directly, so a member link is expected.
    ''' </summary>
    Public ReadOnly Property rpAlarmValueString() As String
        Get
            If AlarmMember.Parent.ModuleType <> MainObject.ClassMeasModule.MearModuleKind.TW4NV Then
                Return AlarmMember.FormatNoExpAndUnit(Value)
            Else
                Return RealAlarmMemberOn2342().FormatNoExpAndUnit(Value)
            End If
        End Get
    End Property

    ''' <summary>
    ''' MemberwiseClone copies every field, including the three object links, so the clone points to
    ''' the same member and module objects. CntData gets a fresh ClassCNT, so changing the clone's
    ''' CNT strings leaves the original unchanged.
    ''' </summary>
    Public Function Clone() As ClassAlarmData
        Dim reti As ClassAlarmData = CType(Me.MemberwiseClone(), ClassAlarmData)
        If Me.CntData IsNot Nothing Then
            reti.CntData = New ClassCNT()
            reti.CntData.LogCode = Me.CntData.LogCode
            reti.CntData.OutLine = Me.CntData.OutLine
            reti.CntData.Detail = Me.CntData.Detail
        End If
        reti._AlarmMember = Me._AlarmMember
        reti._ErrorComModule = Me._ErrorComModule
        reti._AlarmModule = Me._AlarmModule
        Return reti
    End Function

    ''' <summary>
    ''' Sort order: alarm date, then kind, then ComID, ModuleID and MemberIndex, then case-sensitive
    ''' CNT LogCode, OutLine and Detail. Example: same date with kinds 1 and 6 gives 1 - 6 = -5, so
    ''' TRIGGER sorts first.
    ''' </summary>
    Public Function CompareTo(ByVal other As ClassAlarmData) As Integer Implements IComparable(Of ClassAlarmData).CompareTo
        Dim reti As Integer = Date.Compare(AlarmDate, other.AlarmDate)
        If reti <> 0 Then
            Return reti
        End If
        reti = AlarmType - other.AlarmType
        If reti <> 0 Then
            Return reti
        End If
        ' Comment records compare only by acknowledgement date after date and kind; their source
        ' IDs and text are ignored.
        If AlarmType = AlarmTypeItem.COMMENT Then
            Return Date.Compare(RecognizedDate, other.RecognizedDate)
        End If
        reti = ComID - other.ComID
        If reti <> 0 Then
            Return reti
        End If
        reti = ModuleID - other.ModuleID
        If reti <> 0 Then
            Return reti
        End If
        reti = MemberIndex - other.MemberIndex
        If reti <> 0 Then
            Return reti
        End If
        ' The CNT fields are compared only for CNT kinds. Both records must then have CntData set.
        If IsCNTData() Then
            reti = String.Compare(CntData.LogCode, other.CntData.LogCode, False)
            If reti <> 0 Then
                Return reti
            End If
            reti = String.Compare(CntData.OutLine, other.CntData.OutLine, False)
            If reti <> 0 Then
                Return reti
            End If
            reti = String.Compare(CntData.Detail, other.CntData.Detail, False)
            If reti <> 0 Then
                Return reti
            End If
        End If
        Return 0
    End Function

    'UnrecognizedDateとRecognizedDateがセットでないものはUnRecognizedAlarm
    Public Function IsUnRecognized() As Boolean
        'Recognizedは、まだ取り扱っていないか、取り扱いを放棄している（dateは、0）
        Return RecognizedDate = Nothing
    End Function

    Public Sub RecognizeAsDisabled()
        RecognizedDate = Date.FromOADate(0)
    End Sub

    ''' <summary>
    ''' Passing Nothing here returns the record to the unrecognized state.
    ''' </summary>
    Public Sub Recognize(ByVal d As Date)
        RecognizedDate = d
    End Sub

    ''' <summary>
    ''' Records are the same alarm exactly when CompareTo finds no difference. ModuleType, values,
    ''' limits, recovery date and Comment do not take part.
    ''' </summary>
    Public Function IsSameAlarm(ByVal other As ClassAlarmData) As Boolean
        Return CompareTo(other) = 0
    End Function
End Class
