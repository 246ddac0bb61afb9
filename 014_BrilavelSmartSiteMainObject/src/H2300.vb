' Converts between PC-side settings objects and the fixed-layout classes exchanged with 2300
' modules, and holds the class-ID, class-size and service-code tables they share. The requests in
' this module start from an IModule and go out through I2300ComModule with instance 1. A
' communication module is addressed as module ID 0, and a measurement module through its parent
' communication module under its own ID. Data classes implement I2300ClassData, which exposes
' their class ID and an in-place byte swap of their multi-byte fields. The Conv*Endian and To*
' helpers do the same swapping on raw buffers and map 2300 times (seconds from 2000-01-01, -1 for
' none) and 0/1 flags to .NET values. Further helpers map monitor-class offsets and mail member
' numbers to member indexes, and compare objects by their marshaled or serialized bytes.
Imports System.Runtime.InteropServices
Imports Brilavel.SmartSite.LibBridge.ModuleApp

Public Module H2300

#Region "未整理"
    ''' <summary>
    ''' Plain data holder; no method in this module reads or writes its fields.
    ''' </summary>
    Public Class ClassMeasAssmbly
        Public ModuleID As Integer
        Public Status As Short
        Public ClassID As Byte
        Public Time2300 As Integer
        Public Meas() As Single
        Public ArgsPeculiar As Object
        Public ComModID As Integer

        '運転項目関連
        Public Value() As String
        Public Exp() As String
        Public Unit() As String
        Public ssi() As String
    End Class

    ''' <summary>
    ''' Serializable, so CompMemory_SerializableObject can compare two instances by their
    ''' BinaryFormatter output. ToPCModuleIdentity sets DataEnabled to True after a successful read.
    ''' </summary>
    <Serializable()> _
    Public Class ClassModuleIdentity
        Public DataEnabled As Boolean
        Public Version As Integer
        Public SerialNumber As Integer
        Public ModelBranchNo As Integer
        Public InternalID As Long
        ''' <summary>
        ''' Copies DataEnabled, Version, SerialNumber and ModelBranchNo from another PC-side
        ''' identity; InternalID keeps its current value.
        ''' </summary>
        Public Sub CopyFrom2300(ByVal Source2300Data As ClassModuleIdentity)
            With Source2300Data
                Me.DataEnabled = .DataEnabled
                Me.Version = .Version
                Me.SerialNumber = .SerialNumber
                Me.ModelBranchNo = .ModelBranchNo
            End With
        End Sub
    End Class

#End Region

#Region "GetClassSize(ClassID as integer) As Class SizeInByte"

    ''' <summary>
    ''' Class ID values returned by I2300ClassData.ClassID and passed to SendService. IDs 103 to 132
    ''' are the measurement classes whose byte sizes GetClassSize looks up.
    ''' </summary>
    Public Const CLASSID_MODULE_IDENTITY As Byte = 100
    Public Const CLASSID_TIME As Byte = 101
    Public Const CLASSID_RECORD As Byte = 102
    Public Const CLASSID_LOWPOWER_PARAMETER As Byte = 141
    Public Const CLASSID_POWER_PARAMETER As Byte = 142
    Public Const CLASSID_COM_PARAMETER As Byte = 143
    Public Const CLASSID_RSLINK_PARAMETER As Byte = 144
    Public Const CLASSID_RSLINK2_PARAMETER As Byte = 153

    Public Const CLASSID_POWER_XCH_PARAMETER As Byte = 145
    Public Const CLASSID_LAN_PARAMETER As Byte = 146
    Public Const CLASSID_IO_PARAMETER As Byte = 147
    Public Const CLASSID_IN_PARAMETER As Byte = 148
    Public Const CLASSID_OUT_PARAMETER As Byte = 149
    Public Const CLASSID_MAIL_ADDRESS As Byte = 150
    Public Const CLASSID_CONNECTION_MAIL As Byte = 151
    Public Const CLASSID_MAIL_INFO As Byte = 152
    Public Const CLASSID_MODEM_PARAMETER As Byte = 154
    Public Const CLASSID_LAN_ALARM As Byte = 155
    Public Const CLASSID_WAVE_PARAMETER As Byte = 156
    Public Const CLASSID_WAVE_CH_PARAMETER As Byte = 157
    Public Const CLASSID_WAVE_AREA_PARAMETER As Byte = 164
    Public Const CLASSID_MULTI_PARAMETER As Byte = 158
    Public Const CLASSID_MULTI_CH_PARAMETER As Byte = 159
    Public Const CLASSID_FTP_PARAMETER As Byte = 160
    Public Const CLASSID_MEMORY_MODULE_STATUS As Byte = 161
    Public Const CLASSID_FTP_CLIENT_PARAMETER As Byte = 162
    Public Const CLASSID_SNTP_PARAMETER As Byte = 163

    Public Const CLASSID_MEAS_ASSEMBLY As Byte = 171
    Public Const CLASSID_COMMEAS_ASSEMBLY As Byte = 172

    Public Const CLASSID_ALARM_ASSEMBLY As Byte = 173
    Public Const CLASSID_COMALARM_ASSEMBLY As Byte = 174

    Public Const CLASSID_MEMORY As Byte = 175

    Public Const CLASSID_COMALARMDATA_ASSEMBLY As Byte = 176
    Public Const CLASSID_RSLINK As Byte = 197
    Public Const CLASSID_VERSIONUP As Byte = 198
    Public Const CLASSID_RS_COMMAND As Byte = 199

    Public Const CLASSID_MEAS_2CH_INST As Byte = 103
    Public Const CLASSID_MEAS_2CH_AVE As Byte = 104
    Public Const CLASSID_MEAS_2CH_INSTAVE As Byte = 105

    Public Const CLASSID_MEAS_2W_INST As Byte = 106
    Public Const CLASSID_MEAS_2W_AVE As Byte = 107
    Public Const CLASSID_MEAS_2W_INSTAVE As Byte = 108

    Public Const CLASSID_MEAS_3W_INST As Byte = 109
    Public Const CLASSID_MEAS_3W_AVE As Byte = 110
    Public Const CLASSID_MEAS_3W_INSTAVE As Byte = 111

    Public Const CLASSID_MEAS_4W_INST As Byte = 112
    Public Const CLASSID_MEAS_4W_AVE As Byte = 113
    Public Const CLASSID_MEAS_4W_INSTAVE As Byte = 114
    Public Const CLASSID_VARIABLE_DATA As Byte = 115

    Public Const CLASSID_MEAS_POW6CH_INST As Byte = 116
    Public Const CLASSID_MEAS_POW3CH_INST As Byte = 117
    Public Const CLASSID_MEAS_POW_VARIABLE As Byte = 118

    Public Const CLASSID_MEAS_IO8CH_INST As Byte = 119
    Public Const CLASSID_MEAS_DUMMY As Byte = 120

    Public Const CLASSID_MEAS_WAVE_INST As Byte = 121
    Public Const CLASSID_MEAS_WAVE_AVE As Byte = 122
    Public Const CLASSID_MEAS_WAVE_INSTAVE As Byte = 123

    Public Const CLASSID_MEAS_8CH_MONI As Byte = 124
    Public Const CLASSID_MEAS_8CH_INST As Byte = 125
    Public Const CLASSID_MEAS_8CH_AVE As Byte = 126
    Public Const CLASSID_MEAS_8CH_INSTAVE As Byte = 127
    Public Const CLASSID_MEAS_IO8CH_OPETIME As Byte = 132

    ''' <summary>
    ''' Byte sizes of the measurement classes. GetClassSize pairs each one with its ID through the
    ''' two tables below, not through the names.
    ''' </summary>
    Public Const CLASSSIZE_MEAS_2CH_INST As Integer = 8
    Public Const CLASSSIZE_MEAS_2CH_AVE As Integer = 24
    Public Const CLASSSIZE_MEAS_2CH_INSTAVE As Integer = 32

    Public Const CLASSSIZE_MEAS_2W_INST As Integer = 24
    Public Const CLASSSIZE_MEAS_2W_AVE As Integer = 64
    Public Const CLASSSIZE_MEAS_2W_INSTAVE As Integer = 84

    Public Const CLASSSIZE_MEAS_3W_INST As Integer = 32
    Public Const CLASSSIZE_MEAS_3W_AVE As Integer = 88
    Public Const CLASSSIZE_MEAS_3W_INSTAVE As Integer = 116

    Public Const CLASSSIZE_MEAS_4W_INST As Integer = 40
    Public Const CLASSSIZE_MEAS_4W_AVE As Integer = 112
    Public Const CLASSSIZE_MEAS_4W_INSTAVE As Integer = 148
    Public Const CLASSSIZE_VARIABLE_DATA As Integer = 0

    Public Const CLASSSIZE_MEAS_POW6CH_INST As Integer = 128
    Public Const CLASSSIZE_MEAS_POW3CH_INST As Integer = 84
    Public Const CLASSSIZE_MEAS_POW_VARIABLE As Integer = 504

    Public Const CLASSSIZE_MEAS_IO8CH_INST As Integer = 4

    Public Const CLASSSIZE_MEAS_DUMMY As Integer = 4

    Public Const CLASSSIZE_MEAS_WAVE_INST As Integer = 72
    Public Const CLASSSIZE_MEAS_WAVE_AVE As Integer = 200
    Public Const CLASSSIZE_MEAS_WAVE_INSTAVE As Integer = 264

    Public Const CLASSSIZE_MEAS_8CH_MONI As Integer = 36
    Public Const CLASSSIZE_MEAS_8CH_INST As Integer = 32
    Public Const CLASSSIZE_MEAS_8CH_AVE As Integer = 96
    Public Const CLASSSIZE_MEAS_8CH_INSTAVE As Integer = 128
    Public Const CLASSSIZE_MEAS_IO8CH_OPETIME As Integer = 132

    'サービスコード
    Public Const RESPONSE_BIT As Byte = 128
    ''' <summary>
    ''' Service codes passed as the Service argument of I2300ComModule.SendService.
    ''' SendTo2300_Record uses STOP_SERVICE and START_SERVICE.
    ''' </summary>
    Public Const ERROR_RESPONSE As Byte = 148
    Public Const GET_ATTRIBUTE_ALL As Byte = 1
    Public Const SET_ATTRIBUTE_ALL As Byte = 2
    Public Const RESET_SERVICE As Byte = 5
    Public Const START_SERVICE As Byte = 6
    Public Const STOP_SERVICE As Byte = 7
    Public Const GET_ATTRIBUTE_SINGLE As Byte = 14
    Public Const SET_ATTRIBUTE_SINGLE As Byte = 16
    Public Const GET_RECORD As Byte = 50
    Public Const ERASE_SERVICE As Byte = 51
    Public Const GET_MEMORY As Byte = 52
    Public Const MEMORY_SEEK As Byte = 53
    Public Const MEMORY_THROUGH As Byte = 54
    Public Const GET_MEMORY_FAST As Byte = 55
    Public Const GET_RECORD2 As Byte = 56
    Public Const START2_SERVICE As Byte = 57
    Public Const STOP2_SERVICE As Byte = 58
    Public Const SERVICE_ERROR As Byte = 20

    Public Const LONG_COMMENT As Integer = 44
    Public Const SHORT_COMMENT As Integer = 24

    Public Const ALARM_MODE_OFF As Integer = 0
    Public Const ALARM_MODE_INST As Integer = 1
    Public Const ALARM_MODE_AVE As Integer = 2

    Public Const MONI_MODE_INST As Integer = 0
    Public Const MONI_MODE_INTEG As Integer = 1
    Public Const MONI_MODE_MAXRESET As Integer = 2
    Public Const MONI_MODE_SEC As Integer = 3
    Public Const MONI_MODE_DAYRESET As Integer = 4
    Public Const MONI_MODE_MONTHRESET As Integer = 5
    Public Const MONI_MODE_MANUALRESET As Integer = 6

    Public Const REC_MODE_INST As Integer = 0
    Public Const REC_MODE_AVE As Integer = 1
    Public Const REC_MODE_INSTAVE As Integer = 2

    'ClassIDとClass Sizeの関係を保持した変数
    Private ClassIDArray() As Byte = {CLASSID_MEAS_2CH_INST, _
                                       CLASSID_MEAS_2CH_AVE, _
                                       CLASSID_MEAS_2CH_INSTAVE, _
                                       CLASSID_MEAS_2W_INST, _
                                       CLASSID_MEAS_2W_AVE, _
                                       CLASSID_MEAS_2W_INSTAVE, _
                                       CLASSID_MEAS_3W_INST, _
                                       CLASSID_MEAS_3W_AVE, _
                                       CLASSID_MEAS_3W_INSTAVE, _
                                       CLASSID_MEAS_4W_INST, _
                                       CLASSID_MEAS_4W_AVE, _
                                       CLASSID_MEAS_4W_INSTAVE, _
                                       CLASSID_VARIABLE_DATA, _
                                       CLASSID_MEAS_POW6CH_INST, _
                                       CLASSID_MEAS_POW3CH_INST, _
                                       CLASSID_MEAS_POW_VARIABLE, _
                                       CLASSID_MEAS_IO8CH_INST, _
                                       CLASSID_MEAS_DUMMY, _
                                       CLASSID_MEAS_WAVE_INST, _
                                       CLASSID_MEAS_WAVE_AVE, _
                                       CLASSID_MEAS_WAVE_INSTAVE, _
                                       CLASSID_MEAS_8CH_MONI, _
                                       CLASSID_MEAS_8CH_INST, _
                                       CLASSID_MEAS_8CH_AVE, _
                                       CLASSID_MEAS_8CH_INSTAVE, _
                                       CLASSID_MEAS_IO8CH_OPETIME
                                         }

    ''' <summary>
    ''' Sizes in bytes, position for position with ClassIDArray: entry i here is the size of
    ''' ClassIDArray(i). Both tables hold 26 entries and must be edited together, because
    ''' GetClassSize indexes this one with the position it found in the other.
    ''' </summary>
    Private ClassSizeArray() As Integer = {CLASSSIZE_MEAS_2CH_INST, _
                                       CLASSSIZE_MEAS_2CH_AVE, _
                                       CLASSSIZE_MEAS_2CH_INSTAVE, _
                                       CLASSSIZE_MEAS_2W_INST, _
                                       CLASSSIZE_MEAS_2W_AVE, _
                                       CLASSSIZE_MEAS_2W_INSTAVE, _
                                       CLASSSIZE_MEAS_3W_INST, _
                                       CLASSSIZE_MEAS_3W_AVE, _
                                       CLASSSIZE_MEAS_3W_INSTAVE, _
                                       CLASSSIZE_MEAS_4W_INST, _
                                       CLASSSIZE_MEAS_4W_AVE, _
                                       CLASSSIZE_MEAS_4W_INSTAVE, _
                                       CLASSSIZE_VARIABLE_DATA, _
                                       CLASSSIZE_MEAS_POW6CH_INST, _
                                       CLASSSIZE_MEAS_POW3CH_INST, _
                                       CLASSSIZE_MEAS_POW_VARIABLE, _
                                       CLASSSIZE_MEAS_IO8CH_INST, _
                                       CLASSSIZE_MEAS_DUMMY, _
                                       CLASSSIZE_MEAS_WAVE_INST, _
                                       CLASSSIZE_MEAS_WAVE_AVE, _
                                       CLASSSIZE_MEAS_WAVE_INSTAVE, _
                                       CLASSSIZE_MEAS_8CH_MONI, _
                                       CLASSSIZE_MEAS_8CH_INST, _
                                       CLASSSIZE_MEAS_8CH_AVE, _
                                       CLASSSIZE_MEAS_8CH_INSTAVE, _
                                       CLASSSIZE_MEAS_IO8CH_OPETIME
                                        }

    ''' <summary>
    ''' 2300のClassIDからクラスサイズを求める
    ''' </summary>
    ''' <param name="ClassID">2300のClassID</param>
    ''' <param name="MemberCount">Variable配列のメンバー数</param>
    ''' <returns>クラスサイズ（見つからない場合0を返す）</returns>
    Public Function GetClassSize(ByVal ClassID As Integer, ByVal MemberCount As Integer) As Integer
        'Variable配列の場合
        If ClassID = CLASSID_MEAS_POW_VARIABLE Then
            ' Variable power class: 4 bytes per member plus 4 more, e.g. 10 members give 10*4+4 =
            ' 44. This branch runs before the table search, so the table's 504 for this ID is
            ' never returned.
            Return MemberCount * 4 + 4
        End If
        Dim Index As Integer
        ' Linear search over the ID table; the first matching index picks the size, e.g. ClassID
        ' 108 sits at index 5 and returns 84. CLASSID_VARIABLE_DATA finds size 0, and MemberCount
        ' plays no part here.
        For Index = 0 To ClassIDArray.GetUpperBound(0)
            If ClassID = ClassIDArray(Index) Then
                Return ClassSizeArray(Index)
            End If
        Next Index
        ' An unknown ID fails the assertion and then falls off the end of the function, which
        ' returns Integer's default of 0.
        Trace.Assert(False)
    End Function

#End Region

    ''' <summary>
    ''' Widens the wire identity's Version (Short) and ModelBranchNo (Byte) into the Integer fields
    ''' of the PC identity and marks it DataEnabled. module_type, parameter_class and the other
    ''' wire-only fields are not carried over.
    ''' </summary>
    Private Sub ToPCModuleIdentity(ByVal Source As Class2300ModuleIdentity, ByVal Pc As ClassModuleIdentity)
        With Source
            Pc.ModelBranchNo = .ModelBranchNo
            Pc.SerialNumber = .SerialNumber
            Pc.Version = .Version
            Pc.DataEnabled = True
        End With
    End Sub

#Region "H2300 ClassIDとPCクラス"

#Region "ModuleIdentity クラス"

    ''' <summary>
    ''' 製造型名・シリアル番号要求サービス
    ''' </summary>
    ''' <param name="ModObj"></param>
    ''' <param name="CommRes"></param>
    ''' <param name="Identity2300"></param>
    ''' <returns>
    ''' 正常終了=1
    ''' サービス失敗=0
    ''' サポートしない場合、それを示す値
    ''' </returns>
    ''' <remarks></remarks>
    Public Function RecvFrom2300_ModuleIdentity( _
                        ByVal ModObj As IModule, _
                        ByVal CommRes As Object, _
                        ByRef Identity2300 As Class2300ModuleIdentity) As Integer

        ' A fresh instance is created even if the caller passed one, so on failure the caller's
        ' reference ends up as Nothing rather than holding stale data.
        Identity2300 = New Class2300ModuleIdentity
        ' Held through the interface because GetAttributeAll takes it ByRef as I2300ClassData and
        ' may hand back a different object; the success branch copies it back to the typed
        ' reference.
        Dim Class2300 As I2300ClassData = Identity2300
        Dim ComModule As I2300ComModule
        Dim ModID As Integer
        ' Addressing rule shared with SendTo2300_Record. A communication module is asked about
        ' itself with module ID 0. A measurement module is reached through its parent
        ' communication module using its own ID. Any other module type returns 0 without sending
        ' anything.
        If Is2300ComModule(ModObj.ModuleType) Then
            '通信モジュールに自己の製造型・シリアル番号を問い合わせ
            ComModule = ModObj
            ModID = 0
        ElseIf Is2300MeasModule(ModObj.ModuleType) Then
            '測定モジュールに所属する通信モジュールを介して発行
            ComModule = CType(ModObj, ClassMeasModule).Parent
            ModID = ModObj.ID
        Else
            Return 0
        End If

        ' Instance 1 is requested. Following the summary, 1 is success, 0 a failed service and
        ' other values mean unsupported; the caller receives each of them unchanged.
        Dim ReturnValue As Integer = ComModule.GetAttributeAll(CommRes, Class2300, ModID, 1)
        If ReturnValue = 1 Then
            Identity2300 = Class2300
        Else
            Identity2300 = Nothing
        End If
        Return ReturnValue

    End Function

    ''' <summary>
    ''' Overload for callers holding the PC-side identity. It reads the wire class through the ByRef
    ''' overload and fills PcIdentity through ToPCModuleIdentity only on success; on any other
    ''' result PcIdentity is left untouched.
    ''' </summary>
    Friend Function RecvFrom2300_ModuleIdentity(ByVal ModObj As IModule, _
                                                ByVal CommRes As Object, _
                                                ByVal PcIdentity As ClassModuleIdentity) As Integer
        Dim ID2300 As Class2300ModuleIdentity = Nothing

        Dim ReturnValue As Integer = RecvFrom2300_ModuleIdentity(ModObj, CommRes, ID2300)
        If ReturnValue = 1 Then
            ToPCModuleIdentity(ID2300, PcIdentity)
        End If
        Return ReturnValue

    End Function


    ''' <summary>
    ''' 製造型名・シリアル番号
    ''' </summary>
    ''' <remarks></remarks>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class Class2300ModuleIdentity
        Implements I2300ClassData

        ''' <summary>
        ''' Sequential layout keeps declaration order: 1+1+2+4+1+1+1+1+4+4 = 20 bytes. Each field
        ''' already sits on its natural boundary, so no padding is inserted.
        ''' </summary>
        Public module_type As Byte
        Public parameter_class As Byte
        Public Version As Short
        Public SerialNumber As Integer
        Public support_record_class As Byte
        Public CanBPS As Byte
        Public ModelBranchNo As Byte
        Public reserved2 As Byte
        Public reserved3 As Integer
        Public reserved4 As Integer

        Public ReadOnly Property ClassID() As Byte Implements I2300ClassData.ClassID
            Get
                Return CLASSID_MODULE_IDENTITY
            End Get
        End Property

        ''' <summary>
        ''' Swaps Version (2 bytes) and SerialNumber (4 bytes); the Byte fields have no byte order.
        ''' A swap is its own inverse, so a second call restores the original values.
        ''' </summary>
        Public Sub ConvEndian() Implements I2300ClassData.ConvEndian
            With Me
                .Version = Conv2ByteEndian(.Version)
                .SerialNumber = Conv4ByteEndian(.SerialNumber)
            End With

        End Sub
    End Class

#End Region

#Region "Record クラス"

    ''' <summary>
    ''' 記録モードクラス
    ''' </summary>
    ''' <remarks></remarks>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class Class2300Record
        Implements I2300ClassData

        ''' <summary>
        ''' Two 4-byte times followed by eight single bytes, 16 bytes with no padding. To2300Record
        ''' fills the times with To2300Time, so -1 stands for no time.
        ''' </summary>
        Public start_time As Integer 'EpocTime
        Public stop_time As Integer 'EpocTime
        Public rec_state As Byte
        Public rec_interval As Byte
        Public record_mode As Byte
        Public memory_full As Byte
        ''' <summary>
        ''' Initialised to 1 and not assigned by To2300Record, so every record built there carries 1
        ''' in this byte.
        ''' </summary>
        Public reserved1 As Byte = 1
        ''' <summary>
        ''' To2300Record sets bit 7 (&amp;H80) from ClassRecord.AlarmAtRecInterval and leaves the
        ''' other bits 0.
        ''' </summary>
        Public bit_field As Byte
        Public reserved3 As Byte
        Public reserved4 As Byte

        Public ReadOnly Property ClassID() As Byte Implements I2300ClassData.ClassID
            Get
                Return CLASSID_RECORD
            End Get
        End Property

        ''' <summary>
        ''' Swaps the two 4-byte time fields; the byte fields need no swap.
        ''' </summary>
        Public Sub ConvEndian() Implements I2300ClassData.ConvEndian
            With Me
                .start_time = Conv4ByteEndian(.start_time)
                .stop_time = Conv4ByteEndian(.stop_time)
            End With

        End Sub
    End Class

    ''' <summary>
    ''' PC-side record settings; Serializable so two instances can be compared with
    ''' CompMemory_SerializableObject.
    ''' </summary>
    <Serializable()> _
    Public Class ClassRecord
        Public StartDate As Date
        Public StopDate As Date
        Public rec_state As Integer
        Public rec_interval As Integer
        Public record_mode As Integer
        Public MemoryFullStop As Boolean
        Public SaveAlarm As Boolean
        Public AlarmAtRecInterval As Boolean

        ''' <summary>
        ''' Defaults: rec_interval 7 indexes Sec to 60 seconds, and record_mode 0 equals
        ''' REC_MODE_INST. Both dates are ToDate(-1) = Date.MinValue, which To2300Time turns back
        ''' into -1.
        ''' </summary>
        Public Sub New()
            Me.rec_interval = 7
            Me.record_mode = 0

            Me.StartDate = ToDate(-1)
            Me.StopDate = ToDate(-1)
        End Sub

        ''' <summary>
        ''' MemberwiseClone gives an independent copy here because every field is a value type
        ''' (Date, Integer, Boolean).
        ''' </summary>
        Public Function Clone() As ClassRecord
            Return CType(Me.MemberwiseClone(), ClassRecord)
        End Function
    End Class

    ''' <summary>
    ''' Builds the wire record from the PC settings, with dates going through To2300Time so
    ''' Date.MinValue becomes -1. CByte throws OverflowException when rec_state, rec_interval or
    ''' record_mode lies outside 0 to 255.
    ''' </summary>
    Friend Function To2300Record(ByVal Pc As ClassRecord) As Class2300Record
        Return New Class2300Record() With {.start_time = To2300Time(Pc.StartDate), _
                                           .stop_time = To2300Time(Pc.StopDate), _
                                           .rec_state = CByte(Pc.rec_state), _
                                           .rec_interval = CByte(Pc.rec_interval), _
                                           .record_mode = CByte(Pc.record_mode), _
                                           .memory_full = To2300Bool(Pc.MemoryFullStop), _
                                           .bit_field = CByte(IIf(Pc.AlarmAtRecInterval, &H80, 0)) _
                                           }
    End Function

    ''' <summary>
    ''' 記録モード設定サービス
    ''' </summary>
    ''' <param name="ModObj"></param>
    ''' <param name="CommRes"></param>
    ''' <param name="Record"></param>
    ''' <returns>
    ''' 正常終了=1
    ''' サービス失敗=0
    ''' サポートしない場合、それを示す値
    ''' </returns>
    ''' <remarks></remarks>
    Friend Function SendTo2300_Record(ByVal ModObj As IModule, _
                                      ByVal CommRes As Object, _
                                      ByVal Record As ClassRecord) As Integer

        ' Converted once and reused for both SetAttributeAll attempts below.
        Dim Record2300 As Class2300Record = To2300Record(Record)
        Dim ComModule As I2300ComModule
        Dim ModID As Integer
        ' Same addressing as RecvFrom2300_ModuleIdentity: module ID 0 for a communication module,
        ' the parent plus own ID for a measurement module, 0 returned for anything else.
        If Is2300ComModule(ModObj.ModuleType) Then
            '通信モジュール自身に設定
            ComModule = ModObj
            ModID = 0
        ElseIf Is2300MeasModule(ModObj.ModuleType) Then
            '測定モジュールに所属する通信モジュールを介して発行
            ComModule = CType(ModObj, ClassMeasModule).Parent
            ModID = ModObj.ID
        Else
            Return 0
        End If

        ' Only a result of exactly 0 triggers the stop, write and start sequence; 1 and any other
        ' code are returned as they are.
        Dim ReturnValue As Integer = ComModule.SetAttributeAll(CommRes, Record2300, ModID, 1)
        ' Each step that does not return 1 ends the method with that code, so a failed second
        ' write leaves recording stopped. If every earlier step succeeds, the method returns the
        ' START_SERVICE result.
        If ReturnValue = 0 Then
            '記録停止
            ReturnValue = ComModule.SendService(CommRes, ModID, CLASSID_RECORD, 1, STOP_SERVICE)
            If ReturnValue <> 1 Then
                Return ReturnValue
            End If

            '本体の時刻を合わせるためにWait
            Threading.Thread.Sleep(1100)

            '再び設定
            ReturnValue = ComModule.SetAttributeAll(CommRes, Record2300, ModID, 1)
            If ReturnValue <> 1 Then
                Return ReturnValue
            End If

            '記録開始
            ReturnValue = ComModule.SendService(CommRes, ModID, CLASSID_RECORD, 1, START_SERVICE)
        End If
        Return ReturnValue

    End Function

    ''' <summary>
    ''' 記録間隔コンボボックス用のアイテム一覧
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetRecIntervalString() As String()
        ' Fifteen labels in the same order as Sec, so the index of a selected label can be passed
        ' straight to GetIntervalSec.
        Return New String() {My.Resources.Res_H2300.Res_1S, _
                             My.Resources.Res_H2300.Res_2S, _
                             My.Resources.Res_H2300.Res_5S, _
                             My.Resources.Res_H2300.Res_10S, _
                             My.Resources.Res_H2300.Res_15S, _
                             My.Resources.Res_H2300.Res_20S, _
                             My.Resources.Res_H2300.Res_30S, _
                             My.Resources.Res_H2300.Res_1M, _
                             My.Resources.Res_H2300.Res_2M, _
                             My.Resources.Res_H2300.Res_5M, _
                             My.Resources.Res_H2300.Res_10M, _
                             My.Resources.Res_H2300.Res_15M, _
                             My.Resources.Res_H2300.Res_20M, _
                             My.Resources.Res_H2300.Res_30M, _
                             My.Resources.Res_H2300.Res_60M}
    End Function
    ''' <summary>
    ''' 記録間隔の秒数
    ''' </summary>
    ''' <remarks></remarks>
    Private Sec() As Integer = {1, 2, 5, 10, 15, 20, 30, 60, 120, 300, 600, 900, 1200, 1800, 3600}

    ''' <summary>
    ''' Maps an interval index to seconds, e.g. 7 gives 60 and 14 gives 3600. An index outside 0 to
    ''' 14 throws inside Sec; the Catch calls BugMsgBox and returns 3600.
    ''' </summary>
    Public Function GetIntervalSec(ByVal r As Integer) As Integer
        Try
            Return Sec(r)
        Catch ex As Exception
            BugMsgBox("GetIntervalSec")
            Return 3600
        End Try
    End Function

    ''' <summary>
    ''' Inverse of GetIntervalSec: Array.IndexOf gives the position of s in Sec, e.g. 300 gives 9. A
    ''' value not in the table gives -1 and is replaced by 7, the 60-second entry, so 45 also gives
    ''' 7.
    ''' </summary>
    Public Function GetIndexSec(ByVal s As Integer) As Integer
        Dim i As Integer = Array.IndexOf(Of Integer)(Sec, s)
        If i < 0 OrElse Sec.Length <= i Then
            i = 7
        End If
        Return i
    End Function

    ''' <summary>
    ''' Index 6 is the 30-second entry, the last one in Sec below a minute.
    ''' </summary>
    Public Function GetRecIntervalIndexLessThanMinute() As Integer
        Return 6
    End Function

    Friend Function Make2354Set_2300_Record(ByVal ModObj As IModule, _
                                            ByVal Record As ClassRecord, _
                                            ByRef out() As Byte) As Boolean

        '2300のモジュールの場合は記録は許可されていない
        If Is2300MeasModule(ModObj.ModuleType) Then
            Return False
        End If

        Dim Record2300 As Class2300Record = To2300Record(Record)
        Dim ModID As Integer = ModObj.ID

        '(1)エンディアンスワップ
        Record2300.ConvEndian()

    End Function

#End Region

#End Region

#Region "SPECIFIC VALUE TO 2300 VARIABLES"
    ''' <summary>
    ''' Encodes a flag as 1 or 0 in one byte.
    ''' </summary>
    Public Function To2300Bool(ByVal b As Boolean) As Byte
        If b Then
            Return 1
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Any non-zero byte counts as True, so both 1 and 255 give True.
    ''' </summary>
    Public Function ToVbBool(ByVal b As Byte) As Boolean
        If b = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' 0[sec]:2000/1/1/00:00:00
    ''' -1(FFFFFFFF)インスタンスがフリーです＆null時刻
    ''' </summary>
    ''' <param name="Time2300"></param>
    ''' <returns>NULL時刻の場合 Date.MinValue</returns>
    ''' <remarks></remarks>
    Public Function ToDate(ByVal Time2300 As Integer) As DateTime
        ' e.g. 86400 gives 2000-01-02 00:00:00. Other negative values count backwards, so -60
        ' gives 1999-12-31 23:59:00.
        If Time2300 = -1 Then
            Return Date.MinValue
        Else
            Dim d As DateTime = New Date(2000, 1, 1, 0, 0, 0)
            Return d.AddSeconds(Time2300)
        End If
    End Function

    Public Function To2300Time(ByVal d As DateTime) As Integer
        ' Both Date.MinValue and the OLE zero date (1899-12-30) map to the null time -1.
        If d = Date.MinValue Or d = DateTime.FromOADate(0) Then
            Return -1
        Else
            ' DateDiff counts whole seconds from 2000-01-01, e.g. 2000-01-02 gives 86400. CInt
            ' throws OverflowException once the difference leaves the Int32 range, a little over
            ' 68 years either side of 2000.
            Return CInt(DateDiff(DateInterval.Second, New Date(2000, 1, 1, 0, 0, 0), d))
        End If
    End Function
    ''' <summary>
    ''' 4バイト逆順し返す
    ''' </summary>
    ''' <param name="i"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Conv4ByteEndian(ByVal i As Integer) As Integer
        ' Reverses four bytes, e.g. &H12345678 becomes &H78563412. Each >> is arithmetic, so its
        ' result is masked to drop copied sign bits. The four terms occupy separate bytes, so
        ' adding them never carries or overflows.
        Return (i << 24) + ((i << 8) And &HFF0000) + ((i >> 8) And &HFF00) + ((i >> 24) And &HFF)
    End Function
    Friend Function Conv4ByteEndian(ByVal i As UInt32) As UInt32
        ' Unsigned version: >> shifts in zeros, so the top term needs no mask, and << drops bits
        ' past 32.
        Return CType((i << 24) + ((i << 8) And &HFF0000UI) + ((i >> 8) And &HFF00UI) + ((i >> 24) And &HFFUI), UInt32)
    End Function
    Friend Function Conv8ByteEndian(ByVal ul As UInt64) As UInt64
        ' Reverses eight bytes, e.g. &H0102030405060708 becomes &H0807060504030201; each term
        ' moves one byte to its mirrored position.
        Return ((ul >> 56) + ((ul >> 40) And &HFF00UL) + ((ul >> 24) And &HFF0000UL) + ((ul >> 8) And &HFF000000UL) _
                         + ((ul << 8) And &HFF00000000UL) + ((ul << 24) And &HFF0000000000UL) _
                         + ((ul << 40) And &HFF000000000000UL) + (ul << 56))
    End Function
    Friend Function Conv8ByteEndian(ByVal l As Long) As Long
        ' Signed version: the first term is masked with &HFF because >> on Long copies the sign
        ' bit, which the unsigned overload does not.
        Return (((l >> 56) And &HFFL) + ((l >> 40) And &HFF00L) + ((l >> 24) And &HFF0000L) + ((l >> 8) And &HFF000000L) _
                         + ((l << 8) And &HFF00000000L) + ((l << 24) And &HFF0000000000L) _
                         + ((l << 40) And &HFF000000000000L) + (l << 56))
    End Function
    Public Function Conv4ByteEndianMC(ByVal s As Single) As Single
        ' Byte-swaps a Single: BitConverter.GetBytes yields the host's byte order, and ToSingle
        ' with fConv True reads the bytes back reversed.
        Return ToSingle(BitConverter.GetBytes(s), 0, True)
    End Function
    Friend Function Conv2ByteEndian(ByVal s As Short) As Short
        ' Swaps two bytes, e.g. &H1234 becomes &H3412. And &HFF drops the sign bits from the
        ' arithmetic shift, and s << 8 stays a Short, discarding the old high byte.
        Return CType(CType((s >> 8) And &HFF, Short) + CType(s << 8, Short), Short)
    End Function
    Friend Function Conv2ByteEndian(ByVal s As UInt16) As UInt16
        ' Same swap for UInt16: << 8 discards the high byte within 16 bits and >> fills with
        ' zeros.
        Return CType(((s >> 8) And CType(&HFF, UInt16)) + (s << 8), UInt16)
    End Function

    ''' <summary>
    ''' Native export GetLong bound as another Conv4ByteEndian overload. Overload resolution picks
    ''' it for a Single argument, which is passed by reference.
    ''' </summary>
    Friend Declare Function Conv4ByteEndian Lib "HiLib.dll" _
                                Alias "GetLong" _
                                (ByRef v As Single) As Integer
    ''' <summary>
    ''' RtlMoveMemory is declared in both directions, so the raw bytes of a Single can be copied
    ''' into an Integer and back without numeric conversion. Length counts bytes, 4 for either type.
    ''' </summary>
    Friend Declare Sub CopyMemory Lib "Kernel32" Alias "RtlMoveMemory" _
                (ByRef Dest As Single, ByRef Source As Integer, ByVal Length As Integer)
    Friend Declare Sub CopyMemory Lib "Kernel32" Alias "RtlMoveMemory" _
                (ByRef Dest As Integer, ByRef Source As Single, ByVal Length As Integer)

    ''' <summary>
    ''' Reads a 4-byte time stored in the byte order opposite to the host's, swaps it and decodes it
    ''' with ToDate, so FF FF FF FF gives Date.MinValue.
    ''' </summary>
    Public Function ToDate(ByVal Bytes2300() As Byte, ByVal StartIndex As Integer) As DateTime
        Return ToDate(Conv4ByteEndian(System.BitConverter.ToInt32(Bytes2300, StartIndex)))
    End Function
    Public Function ToInteger(ByVal Bytes2300() As Byte, ByVal StartIndex As Integer, Optional ByVal fConv As Boolean = True) As Integer
        ' BitConverter reads in host order and fConv True reverses it, e.g. bytes 00 00 01 00 read
        ' on a little-endian host as &H00010000 become 256. BitConverter throws when fewer than 4
        ' bytes remain from StartIndex.
        Dim i As Integer = System.BitConverter.ToInt32(Bytes2300, StartIndex)
        If fConv Then
            Return Conv4ByteEndian(i)
        Else
            Return i
        End If
    End Function
    Public Function ToSingle(ByVal Bytes2300() As Byte, ByVal StartIndex As Integer, Optional ByVal fConv As Boolean = True) As Single
        Dim ByteConv(3) As Byte
        Dim Index As Integer
        ' With fConv the four bytes are copied in reverse, e.g. 3F 80 00 00 becomes 00 00 80 3F,
        ' which a little-endian host reads as 1.0. Reading past the array throws
        ' IndexOutOfRangeException.
        If fConv Then
            For Index = 0 To 3
                ByteConv(Index) = Bytes2300(StartIndex + 3 - Index)
            Next Index
        Else
            For Index = 0 To 3
                ByteConv(Index) = Bytes2300(StartIndex + Index)
            Next Index
        End If
        Return System.BitConverter.ToSingle(ByteConv, 0)
    End Function
    Public Function ToShort(ByVal Bytes2300() As Byte, ByVal StartIndex As Integer, Optional ByVal fConv As Boolean = True) As Short
        ' Same pattern on 2 bytes, e.g. 01 02 reads as &H0201 on a little-endian host and swaps to
        ' &H0102 = 258.
        Dim s As Short = System.BitConverter.ToInt16(Bytes2300, StartIndex)
        If fConv Then
            Return Conv2ByteEndian(s)
        Else
            Return s
        End If
    End Function
    Friend Function ToUShort(ByVal Bytes2300() As Byte, ByVal StartIndex As Integer, Optional ByVal fConv As Boolean = True) As UInt16
        Dim s As UInt16 = System.BitConverter.ToUInt16(Bytes2300, StartIndex)
        If fConv Then
            Return Conv2ByteEndian(s)
        Else
            Return s
        End If
    End Function
    Friend Function ToULong(ByVal Byte2300() As Byte, ByVal StartIndex As Integer, Optional ByVal fConv As Boolean = True) As UInt64
        ' Eight-byte read using the unsigned swap; fConv False returns the value in host order.
        Dim ul As UInt64 = System.BitConverter.ToUInt64(Byte2300, StartIndex)
        If fConv Then
            Return Conv8ByteEndian(ul)
        Else
            Return ul
        End If
    End Function

#End Region

#Region "Member No for 2300 USB Mail 1 base and Byte Offset"

    ''' <summary>
    ''' モニターのクラスのバイトオフセット
    ''' </summary>
    ''' <param name="ModuleType"></param>
    ''' <param name="MemberIndex">0 base</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMemberOffsetInMonitorClass(ByVal ModuleType As Integer, _
                                                  ByVal MemberIndex As Integer) As Integer
        ' Each member takes 4 bytes. Type 14 has 8 bytes before the first member, types 15 and 12
        ' have 4, and every other type has none. e.g. type 14, index 3 gives 3*4+8 = 20.
        If ModuleType = 14 Then
            GetMemberOffsetInMonitorClass = MemberIndex * 4 + 8
        ElseIf ModuleType = 15 OrElse ModuleType = 12 Then
            GetMemberOffsetInMonitorClass = MemberIndex * 4 + 4
        Else
            GetMemberOffsetInMonitorClass = MemberIndex * 4
        End If
    End Function

    ''' <summary>
    ''' 2300のコマンドでのメンバー時刻オフセットからメンバーのインデックスを求める
    ''' </summary>
    ''' <param name="ModuleType"></param>
    ''' <param name="Offset"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMemberIndexFromMonitorClassOffset(ByVal ModuleType As Integer, _
                                                         ByVal Offset As Integer) As Integer

        Dim ret As Integer
        If ModuleType = 14 Then
            ' Inverse of GetMemberOffsetInMonitorClass using integer division, e.g. type 14,
            ' offset 20 gives 5-2 = 3, and offsets 21 to 23 also give 3. Offsets inside the
            ' leading bytes (0 to 7 for type 14, 0 to 3 for types 15 and 12) clamp to index 0.
            ret = Offset \ 4 - 2
            If ret < 0 Then ret = 0
        ElseIf ModuleType = 15 OrElse ModuleType = 12 Then
            ret = Offset \ 4 - 1
            If ret < 0 Then ret = 0
        Else
            ret = Offset \ 4
        End If
        Return ret

    End Function

    ''' <summary>
    ''' メール２３００のMemberNoを返す
    ''' </summary>
    ''' <returns>1 Base</returns>
    ''' <remarks></remarks>
    Public Function GetMemberNoFor2300Mail(ByVal ModuleType As Integer, _
                                           ByVal MemberIndex As Integer) As Integer
        ' Mail member numbers are 1-based and count the same leading slots, e.g. index 0 gives 3
        ' for type 14 and 2 for types 15 and 12. CByte throws OverflowException above 255 before
        ' the result is widened back to Integer.
        If ModuleType = 14 Then
            Return CByte(MemberIndex + 1 + 2)
        ElseIf ModuleType = 15 OrElse ModuleType = 12 Then
            Return CByte(MemberIndex + 1 + 1)
        Else
            Return CByte(MemberIndex + 1)
        End If
    End Function

    ''' <summary>
    ''' 2300のメールのMemberNumberからインデックスを求める
    ''' </summary>
    ''' <param name="ModuleType"></param>
    ''' <param name="MemberNo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMemberIndexFromMemberNoFor2300Mail(ByVal ModuleType As Integer, _
                                            ByVal MemberNo As Integer) As Integer
        ' Inverse of GetMemberNoFor2300Mail, e.g. type 14, member 3 gives 0. There is no clamp, so
        ' member numbers below the first member give negative indexes, e.g. type 14, member 1
        ' gives -2.
        If ModuleType = 14 Then
            Return MemberNo - 2 - 1
        ElseIf ModuleType = 15 OrElse ModuleType = 12 Then
            Return MemberNo - 1 - 1
        Else
            Return MemberNo - 1
        End If
    End Function
#End Region

    Public Function RndInt(ByVal Lower As Integer, _
                           ByVal Upper As Integer) As Integer
        ' Randomize reseeds from the system timer on each call. Rnd lies in [0, 1), so
        ' Int((Upper-Lower+1)*Rnd + Lower) covers Lower to Upper inclusive, e.g. 1 and 6 give 1 to
        ' 6.
        Randomize()
        Return CInt(Int((Upper - Lower + 1) * Rnd() + Lower))
    End Function

    Public Function CompMemory(ByVal a As Object, _
                               ByVal b As Object) As Boolean
        '比較オブジェクトのメモリサイズを獲得
        Dim Size As Integer
        Try
            ' Marshal.SizeOf throws for types without a marshalable layout, and the Catch turns
            ' that into False; a size mismatch also means unequal.
            Size = Marshal.SizeOf(a)
            If Size <> Marshal.SizeOf(b) Then
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
        'それぞれのオブジェクトをメモリ上に構築
        Dim pA As IntPtr = Marshal.AllocHGlobal(Size)
        Dim pB As IntPtr = Marshal.AllocHGlobal(Size)
        ' fDeleteOld is False because the buffers are freshly allocated and hold nothing to
        ' release.
        System.Runtime.InteropServices.Marshal.StructureToPtr(a, pA, False)
        System.Runtime.InteropServices.Marshal.StructureToPtr(b, pB, False)

        Dim Index As Integer
        CompMemory = True
        ' Stops at the first differing byte; both buffers are freed after the loop in either case.
        For Index = 0 To Size - 1
            If Marshal.ReadByte(pA, Index) <> Marshal.ReadByte(pB, Index) Then
                CompMemory = False
                Exit For
            End If
        Next Index
        Marshal.FreeHGlobal(pA)
        Marshal.FreeHGlobal(pB)

    End Function

    ''' <summary>
    ''' Serializes both objects with BinaryFormatter and compares the streams. Both must be
    ''' serializable, as ClassModuleIdentity and ClassRecord are; otherwise Serialize throws, and
    ''' nothing here catches it.
    ''' </summary>
    Public Function CompMemory_SerializableObject(ByVal a As Object, _
                                                  ByVal b As Object) As Boolean

        'バイナリ化した時にデータサイズが異なる場合異なると判定
        Dim msa As New System.IO.MemoryStream
        Dim bfa As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        bfa.Serialize(msa, a)

        Dim msb As New System.IO.MemoryStream
        Dim bfb As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        bfb.Serialize(msb, b)

        ' A length mismatch decides inequality without reading any bytes.
        If msa.Length <> msb.Length Then Return False

        ' Serialize leaves each stream positioned at its end, so both are rewound before reading.
        msa.Position = 0
        msb.Position = 0

        Dim byte_a, byte_b As Int64
        ' Equal lengths keep both ReadByte calls in range for all msa.Length iterations.
        For i As Int64 = 1 To msa.Length

            byte_a = msa.ReadByte()
            byte_b = msb.ReadByte()

            If byte_a <> byte_b Then Return False
        Next
        Return True

    End Function

    ''' <summary>
    ''' Contract for the fixed-layout classes: ClassID names the class (e.g.
    ''' CLASSID_MODULE_IDENTITY, CLASSID_RECORD). ConvEndian swaps the object's multi-byte fields in
    ''' place, as both implementations in this module do.
    ''' </summary>
    Public Interface I2300ClassData
        ReadOnly Property ClassID() As Byte
        Sub ConvEndian()
    End Interface

    ''' <summary>
    ''' Transport for every request in this module. Callers here pass module ID 0 to address the
    ''' communication module itself, or a measurement module's own ID, together with instance ID 1.
    ''' Per the summaries above, 1 means success and 0 a failed service.
    ''' </summary>
    Public Interface I2300ComModule
        ''' <summary>SetAttributeAll / GetAttributeAll のインスタンスに渡す保存先</summary>
        Enum SaveMode As Integer
            RAM = 1
        End Enum
        Enum GetMode As Integer
            RAM = 1
        End Enum
        ''' <summary>
        ''' GetAttributeAll takes the data object ByRef, so the caller reads the result from the
        ''' variable it passed rather than from an earlier reference.
        ''' </summary>
        Function SetAttributeAll(ByVal CommRes As Object, ByVal i2300 As I2300ClassData, ByVal ModuleID As Integer, ByVal InstID As Integer) As Integer
        Function GetAttributeAll(ByVal CommRes As Object, ByRef i2300 As I2300ClassData, ByVal ModuleID As Integer, ByVal InstID As Integer) As Integer
        Function SetAttributeSingle(ByVal CommRes As Object, ByVal Bytes() As Byte, ByVal ModuleID As Integer, ByVal ClassID As Integer, ByVal InstID As Integer, ByVal AttID As Integer) As Integer
        Function GetAttributeSingle(ByVal CommRes As Object, ByRef Bytes() As Byte, ByVal ModuleID As Integer, ByVal ClassID As Integer, ByVal InstID As Integer, ByVal AttID As Integer) As Integer
        Function SendService(ByVal CommRes As Object, ByVal ModuleID As Integer, ByVal ClassID As Integer, ByVal InstID As Integer, ByVal Service As Integer) As Integer
        Function SendAny(ByVal CommRes As Object, ByVal ModuleID As Integer, ByVal Bytes() As Byte) As Integer
    End Interface

End Module
