' Holds the limits, defaults and data shapes for the 235x communication, mail and LAN settings.
' The Class2300 types are fixed-layout records. Each one reports a constant ClassID and a
' ConvEndian method through H2300.I2300ClassData. Their sequential layout and fixed string and
' array sizes make field order and byte size part of what they are. ClassComSetting,
' ClassMailSetting and ClassMailMemberSetting are the editable, serializable counterparts, and
' each Clone copies its object in full by sending it through BinaryFormatter. StructSave235x
' gathers these objects, together with settings from Module2354, into one saveable unit.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

Public Module Module235x
    ''' <summary>
    ''' Sets the length of left_macid and right_macid in Class2300ComParameter. It has to be a
    ''' constant because SizeConst accepts only constant values, and changing it changes the
    ''' marshalled size of that record.
    ''' </summary>
    Public Const MAX_COM_CHILD_COUNT As Integer = 20

    Public Const COMM_DEVICE_RS As Integer = 0      'RSインタフェース
    Public Const COMM_DEVICE_LAN As Integer = 1     'LANインタフェース

    Public Const DEFAULT_LANPORT As Integer = 50000 'LANクライアントタイプのデフォルトポート
    ''' <summary>
    ''' 3000 ms falls inside the 300 to 60000 ms range set by MIN_TIMEOUT and MAX_TIMEOUT below.
    ''' </summary>
    Public Const DEFAULT_LAN_TIMEOUT As Integer = 3000 'LAN,WAN用のデフォルトタイムアウト（ms)

    ''' <summary>
    ''' Lies inside the MIN_RETRY_COUNT..MAX_RETRY_COUNT range of 0 to 9 declared below.
    ''' </summary>
    Public Const DEFAULT_RETRY_COUNT As Integer = 2  'データ転送リトライデフォルト値

    '変換定数（513X-60）
    Public Const MIN_FREQ_CH As Integer = 0                 '周波数設定(最小値:0CH:922.0MHz)
    Public Const MAX_FREQ_CH As Integer = 23                '周波数設定(最大値:23CH:923.9MHz)

    '変換定数（2351）
    Public Const MIN_ID_CODE As Integer = 0        'IDコード（最小値)
    ''' <summary>
    ''' 65535 is the largest UInt16, which fits frh_id_code in Class2300ComParameter.
    ''' StructFrhSetting.IDCode is an Integer, so it can hold values outside this range.
    ''' </summary>
    Public Const MAX_ID_CODE As Integer = 65535    'IDコード（最大値)

    '変換定数(2353,RS送信用)
    Public Const MIN_COM_PORT As Integer = 1                '送信ポートNo(最小値:COM.1)
    Public Const MAX_COM_PORT As Integer = 8               '送信ポートNo(最大値:COM.8)

    '変換定数(2353,デバイス共通)
    Public Const MIN_RETRY_COUNT As Integer = 0            '送信機器へのリトライ回数(最小値)
    Public Const MAX_RETRY_COUNT As Integer = 9            '送信機器へのリトライ回数(最大値)
    Public Const MIN_TIMEOUT As Integer = 300              '通信時タイムアウト時間(ms)(最小値)
    Public Const MAX_TIMEOUT As Integer = 60000             '通信時タイムアウト時間(ms)(最大値)

    Public Const MIN_PING_INTERVAL As Integer = 10
    Public Const MAX_PING_INTERVAL As Integer = 3600
    ''' <summary>
    ''' MAX_MAILADR_LIST matches the 20 entries of Class2300MailAddress.MailAdr, which are sized by
    ''' a literal rather than by this constant.
    ''' </summary>
    Public Const MAX_MAILADR_LIST As Integer = 20
    Public Const MAX_MAILMEMBER_COUNT As Integer = 80

#Region "2300構造体"
    ''' <summary>
    ''' Sequential layout makes the declared field order the marshalled order, so reordering, adding
    ''' or resizing any field changes the bytes this class marshals to and from.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class Class2300ComParameter
        Implements H2300.I2300ClassData

        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                ' Returns the same constant for every instance, and each Class2300 record in this
                ' module returns a different value.
                Return &H8F
            End Get
        End Property

        ''' <summary>
        ''' Only the multi-byte fields go through the H2300 conversion helpers; single bytes, byte
        ''' arrays and the fixed strings are left alone. The loop uses the upper bound of left_macid
        ''' for both arrays, which works because both are declared with MAX_COM_CHILD_COUNT (20
        ''' entries, indices 0 to 19).
        ''' </summary>
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            frh_id_code = H2300.Conv2ByteEndian(frh_id_code)
            reserved2 = H2300.Conv2ByteEndian(reserved2)
            top_macid = H2300.Conv2ByteEndian(top_macid)

            For ii As Integer = 0 To left_macid.GetUpperBound(0)
                left_macid(ii) = H2300.Conv2ByteEndian(left_macid(ii))
                right_macid(ii) = H2300.Conv2ByteEndian(right_macid(ii))
            Next
        End Sub

        ''' <summary>
        ''' ByValTStr reserves a fixed buffer of 44 characters in the marshalled layout, so the
        ''' width of this field does not depend on the length of the string.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=44)> _
        Public comment As String
        Public soft_id As Byte
        Public com_id As Byte
        Public rotary_sw As Byte
        Public extend_com_id As Byte
        Public module_count As Byte
        ''' <summary>
        ''' SizeConst 63 matches the 63 elements declared by module_list(62).
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=63)> _
        Public module_list(62) As Byte

        'G-7000関連パラメータ
        Public baud_rate As Byte 'データ通信速度
        Public frh_trycount As Byte 'リトライ回数
        '***
        Friend frh_id_code As UInt16 'IDｺｰﾄﾞ ***  /* Module.frh がUInt16なので、この変数もUInt16で宣言*/
        '***
        Public frh_freq_ch As Byte '無線周波数
        Public frh_freq_band As Byte '無線帯域幅(未使用)
        Public frh_antenna As Byte 'アンテナ設定

        'add 04.2.20 PC Master
        Public pc_master As Byte 'PC接続AB設定 (for G-7000)
        ''' <summary>
        ''' Reserved fields still take up bytes and keep later fields at their offsets, and
        ''' ConvEndian converts reserved2 like the other 2-byte fields.
        ''' </summary>
        Public reserved2 As Int16

        'マスタアップスレーブダウン通信用パラメータ(Sub Master用)
        Public top_macid As Int16  '接続されている親機のMACID

        '子機構成情報（子機配置が"左"の場合）
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=MAX_COM_CHILD_COUNT)> _
        Public left_macid(MAX_COM_CHILD_COUNT - 1) As Int16 '子機のMACID

        '子機構成情報（子機配置が"右"の場合）
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=MAX_COM_CHILD_COUNT)> _
        Public right_macid(MAX_COM_CHILD_COUNT - 1) As Int16 '子機のMACID

        'マスタアップスレーブダウン通信用パラメータ(Sub Master用)
        Public reserved3 As Byte
        Public reserved4 As Byte
        Public reserved5 As Byte
        Public reserved6 As Byte
    End Class

    ''' <summary>
    ''' Sequential layout fixes the declared order of the address block, the names, the flags and
    ''' the ping fields.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class Class2300LanParameter
        Implements H2300.I2300ClassData

        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return &H92
            End Get
        End Property

        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            ' ping_intvl and tcp2_port_no are the only fields swapped here. The address arrays are
            ' byte arrays and keep their order.
            ping_intvl = H2300.Conv4ByteEndian(ping_intvl)
            tcp2_port_no = H2300.Conv2ByteEndian(tcp2_port_no)
        End Sub

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=6)> _
        Public mac_adr(5) As Byte
        Public rotary_sw As Byte
        Public reserved2 As Byte '未使用(PING送信)
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=4)> _
        Public ip_adr(3) As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=4)> _
        Public subnet_mask(3) As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=4)> _
        Public dns_adr(3) As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=4)> _
        Public gateway_adr(3) As Byte
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=20)> _
        Public hostname As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=20)> _
        Public gateway_name As String
        Public use_dhcp As Byte
        Public use_dns As Byte
        Public use_gateway As Byte
        Public reserved3 As Byte

        'for LAN 02.07.19
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> _
        Public modbus_endian(1) As Byte
        Public reserved5 As Byte

        'for LAN 02.08.23
        Public use_ping As Byte
        ''' <summary>
        ''' This is a 4-byte Integer, so ConvEndian uses the 4-byte helper for it rather than the
        ''' 2-byte one.
        ''' </summary>
        Public ping_intvl As Integer
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=4)> _
        Public ping_ip_adr(3) As Byte

        '*** 2009.XX.XX  2353 Ver8.4.2 Add**
        Friend tcp2_port_no As UInt16 'tcp-2用
        '****************************************

        '未使用1（ポインタ調整用）
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=26)> _
        Public reserved4(25) As Byte

    End Class
#End Region

#Region "2353構造体"

    '2353構造体（COM用）
    <Serializable()> _
    Public Class ClassComSetting
        ''' <summary>
        ''' Starts as an empty string, so a new setting never has Nothing here.
        ''' </summary>
        Public Comment As String = ""             '通信設定名
        Public TimeoutMs As Integer               '通信タイムアウト時間(MS)(300mS～60000mS)
        Public RetryCount As Integer              '通信リトライ回数(0～9回)
        Public CommDevice As Integer              'インタフェース選択 Add 04.2.5
        Public ComPortNo As Integer               '通信ポートNO（1～8)
        Public DirectSendComID As Integer         'データ直接通信用のCOM設定No
        Public NestCount As Integer               'ネスト数

        ''' <summary>
        ''' Frh and Lan are structures stored inline in each ClassComSetting, so reading one of them
        ''' out gives an independent value rather than a shared reference.
        ''' </summary>
        Public Frh As StructFrhSetting
        Public Lan As StructLanSetting

        <Serializable()> _
        Public Structure StructFrhSetting
            Public RetryCount As Integer          '送信リトライ回数
            Public IDCode As Integer              '送信ID（0～65535)
            Public FreqCH As Integer              '送信周波数(0～23CH:922.0～923.9MHz)
            Public FreqBand As Integer            '帯域幅（未使用）
            Public AntennaAB As Boolean           'アンテナポートAB(A=False,B=True)
            'ディープコピー
            Public Function Clone() As StructFrhSetting
                ' Returning Me from a structure returns a copy, and every field here is a value
                ' type, so that copy is already complete.
                Return Me
            End Function
        End Structure
        <Serializable()> _
        Public Structure StructLanSetting
            Public Version As Integer             'LAN設定バージョン(0=WAN設定無し,1=WAN設定有り)
            '機器側LAN設定
            Public IpAddress As String            'IPアドレス
            Public SubNet As String               'サブネットマスク
            Public GateWay As String              'ゲートウェイ
            Public LanPortNo As Integer           'LANポート番号
            '2353LAN束ね設定
            Public DNSAddress As String           'DNSアドレス
            'PING送信設定
            Public PingSend As Boolean            'PING送信(「無」=False)
            Public PingIpAddress As String        'PING送信アドレス
            Public PingInterval As Integer        'ping interval
            '接続先Modbus Byte Order
            Public ModbusEndian As Integer
            '2354WAN用
            Public WanIpAddress As String
            Public WanPortNo As Integer

            'ディープコピー
            Public Function Clone() As StructLanSetting
                ' The copy shares only string references, and strings cannot be changed in place,
                ' so the result behaves as an independent copy.
                Return Me
            End Function
        End Structure

        '初期値設定
        Public Sub New()
            'PING送信設定初期値
            Lan.IpAddress = ""
            ' Lan is a structure field, so its strings start as Nothing; these assignments give
            ' each address an empty string instead.
            Lan.SubNet = ""
            Lan.GateWay = ""
            Lan.PingIpAddress = ""
            Lan.DNSAddress = ""

            '2353LAN束ね初期値
            Lan.WanIpAddress = ""
            Lan.WanPortNo = 50002 '50001は2353、50002は2354
            ' New settings start at Version 1, so VersionCheck changes only settings whose Version
            ' is still 0.
            Lan.Version = 1   'Version 1に設定しておく
        End Sub


        'ディープコピー
        Public Function Clone() As ClassComSetting
            ' Makes a deep copy by serializing the whole object, Frh and Lan included, into memory
            ' and reading it back. Every type reachable from the fields must be marked
            ' Serializable, or Serialize throws.
            Dim ms As New IO.MemoryStream
            Dim serializer As _
                New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            serializer.Serialize(ms, Me)
            ' Rewinds the stream to its start so Deserialize reads the bytes just written.
            ms.Position = 0
            Return CType(serializer.Deserialize(ms), ClassComSetting)
        End Function

        'Version変更(0→1)チェック
        Public Function VersionCheck() As Boolean
            ' Example: a setting with Lan.Version 0 gets WanPortNo 50002 and Version 1, and the
            ' call returns True. A second call sees Version 1 and returns False, leaving WanPortNo
            ' unchanged.
            If Lan.Version = 0 Then
                Lan.WanPortNo = 50002
                Lan.Version = 1
                Return True
            End If
            Return False
        End Function

    End Class

#End Region

#Region "2354構造体"
    ''' <summary>
    ''' Fixed-layout record with twenty fixed-width address entries followed by the server, port,
    ''' login and title fields, all in declared order.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class Class2300MailAddress
        Implements H2300.I2300ClassData

        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return &H96
            End Get
        End Property

        ''' <summary>
        ''' Only the two UInt16 port numbers go through the converter; the address array, the
        ''' strings and the byte fields need no change.
        ''' </summary>
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            SmtpPortNo = H2300.Conv2ByteEndian(SmtpPortNo)
            PopPortNo = H2300.Conv2ByteEndian(PopPortNo)
        End Sub

#Region "構造体定義"
        ''' <summary>
        ''' Each zMailAddress is a single fixed buffer of 52 characters, so MailAdr places 20 such
        ''' buffers one after another in the marshalled layout.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)> _
        Public Structure zMailAddress
            <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=52)> _
            Public Text As String
        End Structure
#End Region

        ' 20 members.
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=20)> _
        Public MailAdr(19) As zMailAddress

        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=48)> _
         Public SmtpServer As String
        Public SmtpPortNo As UInt16
        Public Language As Byte
        Public MailFormat As Byte
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=48)> _
         Public PopServer As String
        Public PopPortNo As UInt16
        Public AuthType As Byte
        Public reserved2 As Byte
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=24)> _
         Public UserName As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=24)> _
         Public Password As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=24)> _
         Public MailTitle As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=52)> _
         Public MailAdr2353 As String
        Public reserved3 As Byte
        Public reserved4 As Byte
        Public reserved5 As Byte
        Public reserved6 As Byte
    End Class

    <StructLayout(LayoutKind.Sequential)> _
    Public Class Class2300ConnectionMail
        Implements H2300.I2300ClassData

        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return &H97
            End Get
        End Property

        ''' <summary>
        ''' Has no body because every field of this record is a single byte or a byte array.
        ''' </summary>
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
        End Sub

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=4)> _
         Public AdrList(3) As Byte
        Public SendConnectMail As Byte
        Public reserved1 As Byte
        Public reserved2 As Byte
        Public reserved3 As Byte
    End Class

    <StructLayout(LayoutKind.Sequential)> _
    Public Class Class2300MailInfo
        Implements H2300.I2300ClassData

        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return &H98
            End Get
        End Property

        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            ' SendFlags, DataMailInterval and DataMailOffset are the only fields in this record
            ' wider than one byte.
            SendFlags = H2300.Conv2ByteEndian(SendFlags)
            DataMailInterval = H2300.Conv2ByteEndian(DataMailInterval)
            DataMailOffset = H2300.Conv2ByteEndian(DataMailOffset)
        End Sub

        Public ModuleID As Byte
        Public ModuleType As Byte
        Public MemberNumFlat As Byte
        Public reserved1 As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=20)> _
         Public AdrList(19) As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=8)> _
         Public AdrListR(7) As Byte
        ''' <summary>
        ''' MailText, MemberName and MemberUnit start as empty strings rather than Nothing, so a new
        ''' instance has a value for every fixed text buffer.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=44)> _
         Public MailText As String = ""
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=44)> _
         Public MemberName As String = ""
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=24)> _
         Public MemberUnit As String = ""

        Public MemberNo As Byte
        Public UnitMove As Byte
        Public UnitMode As Byte
        ''' <summary>
        ''' Keta starts at 6 on every new instance, while the other byte fields start at 0.
        ''' </summary>
        Public Keta As Byte = 6
        Public KetaPoint As Byte
        Public UnitExp As Byte
        Public reserved2 As Byte
        Public reserved3 As Byte
        Public SendFlags As UInt16
        Public DataMailInterval As Int16
        Public DataMailOffset As Int16
        Public reserved4 As Byte
        Public reserved5 As Byte
    End Class

#End Region

#Region "2354構造体"
    ''' <summary>
    ''' Fixed-layout record that gives each of the Occur and Recovery groups a 20-byte array, a
    ''' 48-character string and its own size bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class Class2300LanAlarm
        Implements H2300.I2300ClassData

        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return &H9B
            End Get
        End Property

        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            ' SendPortNo and Flags are the only 2-byte fields in this record; everything else is a
            ' byte, a byte array or a fixed string.
            SendPortNo = H2300.Conv2ByteEndian(SendPortNo)
            Flags = H2300.Conv2ByteEndian(Flags)
        End Sub
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=4)> _
         Public SendIpAdr(3) As Byte
        Public SendComID As Byte
        Public DeviceLight As Byte
        ''' <summary>
        ''' Declared Friend, so only code in this assembly can read or set it, yet it is still
        ''' marshalled at its declared position.
        ''' </summary>
        Friend SendPortNo As UInt16
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=20)> _
         Public CmdOccur1(19) As Byte
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=48)> _
         Public CmdOccur2 As String = ""
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=20)> _
         Public CmdRecovery1(19) As Byte
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=48)> _
         Public CmdRecovery2 As String = ""
        Public CmdSizeOccur1 As Byte
        Public CmdSizeOccur2 As Byte
        Public CmdSizeRecovery1 As Byte
        Public CmdSizeRecovery2 As Byte
        Public Flags As UInt16
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=6)> _
         Public Reserved(5) As Byte
    End Class

#Region "2353用"
    '2353メール機能用の各種設定項目（2354時も、Sub1,Sub2通信の設定としてこれを利用)
    <Serializable()> _
    Public Class ClassMailSetting
        ''' <summary>
        ''' Init sets every field below except DataMailInterval, DataMailOffset and AuthType.
        ''' </summary>
        Public SmtpServer As String
        Public SmtpPortNo As Integer
        Public MailTitle As String
        Public MailAdr2353 As String
        Public DNSServer As String

        Public PopServer As String
        Public PopPortNo As Integer
        Public UserName As String
        Public Password As String
        Public ConnectMailAdrList(3) As String

        Public DataMailInterval As Integer
        Public DataMailOffset As Integer

        '2354でのみ使用(2353は常にOFF)
        Public AuthType As Integer


        Public Sub New()
            Init()
        End Sub

        ''' <summary>
        ''' Ports default to 25 and 110. The three integer fields that Init skips keep their current
        ''' value, which is 0 on a new instance. ConnectMailAdrList keeps its four slots, and only
        ''' their contents are reset to empty strings.
        ''' </summary>
        Public Sub Init()
            SmtpServer = ""
            SmtpPortNo = 25
            MailTitle = "Mail From BRILAVEL 2353"
            MailAdr2353 = ""
            DNSServer = ""
            PopServer = ""
            PopPortNo = 110
            UserName = ""
            Password = ""
            For ii As Integer = 0 To ConnectMailAdrList.GetUpperBound(0)
                ConnectMailAdrList(ii) = ""
            Next
        End Sub

        'ディープコピー
        Public Function Clone() As ClassMailSetting
            ' Uses the same serialize-and-read-back deep copy as ClassComSetting.Clone, so the
            ' copy gets its own ConnectMailAdrList array.
            Dim ms As New IO.MemoryStream
            Dim serializer As _
                New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            serializer.Serialize(ms, Me)
            ms.Position = 0
            Return CType(serializer.Deserialize(ms), ClassMailSetting)
        End Function

    End Class

    <Serializable()> _
    Public Class ClassMailMemberSetting
        Public ModuleID As Integer               'モジュールID(2353制御項目)
        Public ModuleType As Integer             'モジュールタイプ()
        Public MemberIndex As Integer            '1モジュール内のメンバインデックス(0～39)
        Public MonitorClassID As Integer         'モニタクラスID(-1～)
        Public MemberNo As Integer               '監視メンバ番号

        Public MailText As String
        Public MailAdr(3) As String               'メールアドレス一覧
        ''' <summary>
        ''' Created when the field is initialised, so it is never Nothing on a new instance. Init
        ''' does not clear it, unlike the MailAdr array.
        ''' </summary>
        Public MailAdrList As New List(Of String) 'メールアドレス一覧(バイナリ化対象外)(paste from 2353)
        Public fMailOccur, fMailRecovery As Boolean     '発生、復帰時メール送信有無True/False
         Public fDataMail As Boolean     'データメール送信有無True/False

        Public LightIpAddress As String          'ランプIPアドレス

        Public RshOccurCommand As String         '発生時RSHコマンド
        Public RshRecoveryCommand As String      '復帰時RSHコマンド

        Public Out2342 As SysDefine.MeasMemberSaveLoad 'DATAMの内容

        ''' <summary>
        ''' NonSerialized makes BinaryFormatter skip this reference, so Clone always returns it as
        ''' Nothing whatever the source held. XmlIgnore also keeps it out of XML serialization.
        ''' </summary>
        <NonSerialized(), System.Xml.Serialization.XmlIgnore()> _
        Public MeasMemberTemp As ClassMeasMember 'ClassMeasMemberへの参照テンポラリ

        ''' <summary>
        ''' The attributes apply to both fields in this declaration, so Clone returns both of them
        ''' as 0.
        ''' </summary>
        <NonSerialized(), System.Xml.Serialization.XmlIgnore()> _
        Public DataMailInterval As Integer, DataMailOffset As Integer 'リストより取得

        '初期設定
        Public Sub New()
            Init()
        End Sub

        ''' <summary>
        ''' ModuleType resets to -1 while the other numbers reset to 0. MailAdrList, Out2342,
        ''' DataMailInterval and DataMailOffset are not touched here.
        ''' </summary>
        Public Sub Init()
            ModuleID = 0
            ModuleType = -1
            MemberIndex = 0
            MonitorClassID = 0
            MemberNo = 0
            MailText = ""
            For ii As Integer = 0 To MailAdr.GetUpperBound(0)
                MailAdr(ii) = ""
            Next
            fMailOccur = False
            fMailRecovery = False
            fDataMail = False
            LightIpAddress = ""
            RshOccurCommand = ""
            RshRecoveryCommand = ""
            MeasMemberTemp = Nothing
        End Sub

        'ディープコピー
        Public Function Clone() As ClassMailMemberSetting
            ' This round trip succeeds only if the type of Out2342 is serializable, and the
            ' NonSerialized fields come back at their default values.
            Dim ms As New IO.MemoryStream
            Dim serializer As _
                New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            serializer.Serialize(ms, Me)
            ms.Position = 0
            Return CType(serializer.Deserialize(ms), ClassMailMemberSetting)
        End Function
    End Class

#End Region

#End Region

    ''' <summary>
    ''' Copying this structure copies only the references held in its class and list fields, so two
    ''' copies share the same ComSetting, MailSetting, lists and Module2354 objects.
    ''' </summary>
    <Serializable()> _
    Public Structure StructSave235x
        Public CommonSetting As ClassComCommonSetting
        Public ModuleType As Integer                    '接続先モジュール種別(0=2330/2331,1=2351/2342)

        '1-8ch(1本)
        Public ComSetting As ClassComSetting            '通信設定

        '2351項目
        'IDENTITY FOR 2355 I/O MODULE
        Public Identity As H2300.ClassModuleIdentity


        '2342項目 2354追加項目
        Public MeasModuleType() As Integer               '対応測定モジュー種別(for 2354)
        Public MailSetting As ClassMailSetting          '他システムメール設定
        Public MailMemberList As List(Of ClassMailMemberSetting) 'メールメンバ設定

        Public FtpSetting As Module2354.ClassFtpSetting         'FTPサーバ機能設定
        Public FtpClientSetting As Module2354.ClassFtpClientSetting 'FTPクライアント機能設定
        Public SntpClientSetting As Module2354.ClassSntpClientSetting 'SNTPクライアント機能設定
        Public Rec2354Setting As Module2354.Class2354Record           '記録設定
        Public Demand2354Setting As Module2354.Class2354DemandSetting   'デマンド計算設定

    End Structure


End Module
