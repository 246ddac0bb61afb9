' Declares the fixed binary records for FTP server and client, SNTP, demand, mail and alarm
' settings and for the memory-module status, together with serializable .NET setting classes that
' hold similar settings with their own defaults. Each record class uses sequential layout, and the
' order and MarshalAs sizes of its fields fix every byte offset. Each one reports a ClassID byte
' through H2300.I2300ClassData. Its ConvEndian passes only the multi-byte numeric fields through
' the H2300 conversion helpers and leaves bytes, strings and byte arrays alone. The status record
' decodes flag bits, result codes and capacities into messages and sizes, and shared helpers
' format byte counts and estimate record capacity.
Imports System.Runtime.InteropServices
Imports Brilavel.SmartSite.Lib

Public Module Module2354
    Public Const MAX_FTP_STRING_COUNT As Integer = 12  '通常11、FreeDemandが12名。02/2/28
    ''' <summary>
    ''' These lengths set the SizeConst of the FTP client record's strings, so changing one moves
    ''' every later field. A ByValTStr buffer keeps its last character for the terminating null, so
    ''' the host name field (48 - 4 = 44) holds at most 43 characters.
    ''' </summary>
    Private Const MAX_LEN_HOST_NAME As Integer = 48 - 4
    Private Const MAX_LEN_USER_NAME As Integer = 28 - 4
    Private Const MAX_LEN_PASSWORD As Integer = 28 - 4
    Private Const MAX_LEN_SERVER_PATH As Integer = 88 - 4

    Public Const MAX_DEMAND2354_ALARM As Integer = 160

#Region "2354FTP"
    ''' <summary>
    ''' FTPデータ用構造体
    ''' </summary>
    ''' <remarks></remarks>
    <StructLayout(LayoutKind.Sequential)> _
    Friend Class Class2300FtpParameter : Implements H2300.I2300ClassData

        ''' <summary>
        ''' The layout is 2 flag bytes, a 2-byte port, two 16-character strings (Ansi by default,
        ''' one byte each) and 4 reserved bytes, 40 bytes in all. Each password or user name keeps
        ''' at most 15 characters once marshalled.
        ''' </summary>
        Public fNotUse As Byte = 0
        Public fAuth As Byte = 0
        Public port_no As UInt16  'ポート番号
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)> _
        Public username As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)> _
        Public password As String

        Public reserve1 As Byte
        Public reserve2 As Byte
        Public reserve3 As Byte
        Public reserve4 As Byte

        Public ReadOnly Property ClassID As Byte Implements H2300.I2300ClassData.ClassID
            Get
                ' Each I2300ClassData class in this module returns its own fixed ID: 160, 161,
                ' 162, 163, 180, 181, 182 and 183.
                Return 160
            End Get
        End Property

        ''' <summary>
        ''' Only port_no is wider than a byte. The two strings and the single bytes need no
        ''' byte-order change.
        ''' </summary>
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            port_no = H2300.Conv2ByteEndian(port_no)
        End Sub
    End Class

    ''' <summary>
    ''' FTPユーザの設定
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class ClassFtpSetting
        ''' <summary>
        ''' This is the .NET counterpart of the FTP record. It uses Boolean flags and an Integer
        ''' port that defaults to 21. MemberwiseClone is shallow, but every field is a value type or
        ''' an immutable string, so the copy does not share anything that can change.
        ''' </summary>
        Public fNotUse As Boolean
        Public fAuth As Boolean
        Public UserName As String = ""
        Public Password As String = ""

        Public PortNo As Integer = 21

        Function Clone() As ClassFtpSetting
            Return DirectCast(Me.MemberwiseClone(), ClassFtpSetting)
        End Function
    End Class

    ''' <summary>
    '''FTPクライアントの設定用構造体
    ''' </summary>
    ''' <remarks></remarks>
    <StructLayout(LayoutKind.Sequential)> _
    Friend Class Class2300FtpClientParameter : Implements H2300.I2300ClassData

        ''' <summary>
        ''' The layout is 4 bytes, two 4-byte integers at offsets 4 and 8, two UInt16 values at 12
        ''' and 14, then the strings of 44, 24, 24 and 84 bytes from offset 16 and the 64 reserved
        ''' bytes, 256 bytes in all.
        ''' </summary>
        Public UseFtpClient As Byte
        Public ConnectionType As Byte
        Public TransferFileType As Byte
        Public FileNameRule As Byte
        ''' <summary>
        ''' The default is 60*60*24 = 86400.
        ''' </summary>
        Public TransferInterval As Integer = 60 * 60 * 24
        Public TransferTimeOffset As Integer
        Public PortNo As UInt16  'ポート番号
        Public Flags As UInt16
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=MAX_LEN_HOST_NAME)> _
        Public HostName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=MAX_LEN_USER_NAME)> _
        Public UserName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=MAX_LEN_PASSWORD)> _
        Public Password As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=MAX_LEN_SERVER_PATH)> _
        Public ServerPath As String
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=64)> _
        Public reserved2 As Byte()

        Public ReadOnly Property ClassID As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 162
            End Get
        End Property

        ''' <summary>
        ''' Both 4-byte integers and both 2-byte fields are converted. The string buffers and
        ''' reserved bytes stay as they are.
        ''' </summary>
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            TransferInterval = H2300.Conv4ByteEndian(TransferInterval)
            TransferTimeOffset = H2300.Conv4ByteEndian(TransferTimeOffset)
            PortNo = H2300.Conv2ByteEndian(PortNo)
            Flags = H2300.Conv2ByteEndian(Flags)
        End Sub
    End Class

    ''' <summary>
    ''' FTPクライアントの設定
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class ClassFtpClientSetting
        ''' <summary>
        ''' These are the user-facing FTP client settings. Their defaults are set in the field
        ''' initializers and can be replaced in the constructor.
        ''' </summary>
        Public fUse As Boolean
        Public FtpServer As String = ""
        Public PortNo As Integer = 21
        Public UserName As String = ""
        Public Password As String = ""
        Public ServerPath As String = ""
        Public DataTransOffset As Integer
        Public ActiveMode As Boolean = True
        Public DataTransInterval As Integer = 60 * 60 * 24
        Public fHeaderOn As Boolean = True
        Public FileNameRule As Integer
        Public fFileAppend As Boolean = False
        '###50090 
        '専用オプション有効時は ヘッダ：OFF Activemode：OFF 転送時間：600s offset:60sがデフォルト
        Public Sub New()
            ' Field initializers run before this body, so when the option is enabled these
            ' assignments override them. For example, DataTransInterval goes from 86400 to 600,
            ' ActiveMode from True to False, and fUse becomes True.
            If Module9768Option.IsOptionBranoViaEnabled() Then
                fUse = True
                ActiveMode = False
                fHeaderOn = False
                FileNameRule = 1
                DataTransInterval = 600
                DataTransOffset = 60
            End If
        End Sub

        ''' <summary>
        ''' A shallow copy is enough because every field is a value type or a string.
        ''' </summary>
        Function Clone() As ClassFtpClientSetting
            Return DirectCast(Me.MemberwiseClone(), ClassFtpClientSetting)
        End Function
    End Class
#End Region


#Region "2354 SNTP"
    ''' <summary>
    ''' SNTPクライアント
    ''' </summary>
    ''' <remarks></remarks>
    <StructLayout(LayoutKind.Sequential)> _
    Friend Class Class2300SntpClientParameter : Implements H2300.I2300ClassData

        ''' <summary>
        ''' The layout is 4 single bytes, three 4-byte integers at offsets 4, 8 and 12, a UInt16
        ''' port at 16, a Short at 18, a 44-byte host name at 20 and 16 reserved bytes, 80 bytes in
        ''' all.
        ''' </summary>
        Public UseSntp As Byte
        Public reserved1 As Byte
        Public reserved2 As Byte
        Public reserved3 As Byte
        Public AdjustInterval As Integer = 60 * 60 * 24
        Public AdjustTimeOffset As Integer
        ''' <summary>
        ''' The default is 9*60*60 = 32400. ClassSntpClientSetting.DataOffset defaults to 9*60 =
        ''' 540, so the two defaults differ by a factor of 60.
        ''' </summary>
        Public LocalDefferenceSec As Integer = 9 * 60 * 60
        Public PortNo As UInt16
        ''' <summary>
        ''' reserved4 is 2 bytes wide but is not passed through ConvEndian.
        ''' </summary>
        Public reserved4 As Short

        ''' <summary>
        ''' The size 48 - 4 is written out here instead of using MAX_LEN_HOST_NAME, but it gives the
        ''' same 44-byte buffer.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=48 - 4)> _
        Public HostName As String

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=16)> _
        Public reserved5 As Byte()

        Public ReadOnly Property ClassID As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 163
            End Get
        End Property

        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            AdjustInterval = H2300.Conv4ByteEndian(AdjustInterval)
            AdjustTimeOffset = H2300.Conv4ByteEndian(AdjustTimeOffset)
            LocalDefferenceSec = H2300.Conv4ByteEndian(LocalDefferenceSec)
            PortNo = H2300.Conv2ByteEndian(PortNo)
        End Sub
    End Class

    ''' <summary>
    ''' SNTPのクライアントの設定
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class ClassSntpClientSetting
        ''' <summary>
        ''' The port defaults to 123 and DataOffset to 540. Clone is shallow, which is enough
        ''' because every field is a value type or a string.
        ''' </summary>
        Public fUse As Boolean
        Public DataSettingOffset As Integer
        Public fUseUtc As Boolean
        Public UtcPlus As Boolean = True
        Public DataOffset As Integer = 9 * 60
        Public NtpServer As String = ""
        Public PortNo As Integer = 123
        Function Clone() As ClassSntpClientSetting
            Return DirectCast(Me.MemberwiseClone(), ClassSntpClientSetting)
        End Function
    End Class
#End Region

#Region "2354デマンド"
    ''' <summary>
    ''' 2354 デマンド設定用構造体
    ''' </summary>
    ''' <remarks></remarks>
    <StructLayout(LayoutKind.Sequential)> _
    Friend Class Class2300DemandParameter : Implements H2300.I2300ClassData
        ''' <summary>
        ''' Each entry is 4 bytes: a 2-byte size followed by two single bytes. Only BinFileSize
        ''' needs byte-order conversion.
        ''' </summary>
        <Serializable()> _
        Structure DemandMember
            Public BinFileSize As Short
            Public BinFileIndex As Byte
            Public ModuleID As Byte
        End Structure

        ''' <summary>
        ''' By my count the record is 248 bytes. It holds 8 bytes of levels, 2 flag bytes, three
        ''' Shorts, 32 bytes of members, 3 bytes plus 5 reserved, two 44-byte comments, 16 bytes of
        ''' MaskTime, 80 bytes of SpecialDate and 8 bytes of Week.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> _
        Public DemandLevel As Single()
        Public Enabled As Byte    'デマンドロギングON/off
        Public IsPulse As Byte = 1

        Public Ct As Short = 1        'CT
        Public Vt As Short = 60      'VT
        Public Interval As Short = 60

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)> _
        Public Member As DemandMember()

        Public SI_Prefix As Byte         '接頭辞
        Public Keta As Byte              '小数点位置
        Public use48demand_level As Byte    '48によるアラーム管理が必要か否か?2007.11.29
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=5)> _
        Public reserved1 As Byte()
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=(4 * 11))> _
        Public ModelComment As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=(4 * 11))> _
        Public Comment As String
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4)> _
        Public MaskTime As Integer()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=5 * 8)> _
        Public SpecialDate As Short()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8 * 1)> _
        Public Week As Byte()

        ''' <summary>
        ''' Each ReDim gives an array exactly its SizeConst length (upper bound = SizeConst - 1: 2,
        ''' 8, 5, 4, 40 and 8). Marshaling rejects an embedded array whose length differs from the
        ''' declared size, so these bounds must change together with the attributes.
        ''' </summary>
        Public Sub New()
            ReDim DemandLevel(1)
            ReDim Member(7)
            ReDim reserved1(4)
            ReDim MaskTime(3)
            ReDim SpecialDate(39)
            ReDim Week(7)
            ' Both levels start at FLT_MAX, and every other numeric array stays zero-filled.
            For i As Integer = 0 To DemandLevel.GetUpperBound(0)
                DemandLevel(i) = FLT_MAX
            Next
            ModelComment = "2354"
            Comment = "Demand"
            '2354は最大デマンド１６０個で、構造体２００個（３２０００）扱うことができる
            '＊２０個ずつに分割していたが、2354ではその必要なし！
        End Sub


        Public ReadOnly Property ClassID As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 180
            End Get
        End Property

        ''' <summary>
        ''' The Single levels use Conv4ByteEndianMC rather than the integer helper. Week and
        ''' reserved1 are bytes and are left as they are.
        ''' </summary>
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            For i As Integer = 0 To DemandLevel.GetUpperBound(0)
                DemandLevel(i) = H2300.Conv4ByteEndianMC(DemandLevel(i))
            Next
            Ct = H2300.Conv2ByteEndian(Ct)
            Vt = H2300.Conv2ByteEndian(Vt)
            Interval = H2300.Conv2ByteEndian(Interval)
            ' Member(i).BinFileSize is assigned in place, which works because an array element of
            ' a structure is a variable. The same code against a List(Of DemandMember) would
            ' change a temporary copy.
            For i As Integer = 0 To Member.GetUpperBound(0)
                Member(i).BinFileSize = H2300.Conv2ByteEndian(Member(i).BinFileSize)
            Next
            For i As Integer = 0 To MaskTime.GetUpperBound(0)
                MaskTime(i) = H2300.Conv4ByteEndian(MaskTime(i))
            Next
            For i As Integer = 0 To SpecialDate.GetUpperBound(0)
                SpecialDate(i) = H2300.Conv2ByteEndian(SpecialDate(i))
            Next
        End Sub
    End Class

    <StructLayout(LayoutKind.Sequential)> _
    Friend Class Class2300MailAddress2 : Implements H2300.I2300ClassData
        ''' <summary>
        ''' メールアドレス
        ''' </summary>
        ''' <remarks></remarks>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=40)> _
        Public MailAdr As zMailAddress() = New zMailAddress(39) {}

        <StructLayout(LayoutKind.Sequential)> _
        Public Structure zMailAddress
            ''' <summary>
            ''' 44 + 8 = 52 bytes per address, so each entry keeps at most 51 characters.
            ''' </summary>
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=44 + 8)> _
            Public Text As String
        End Structure

        ''' <summary>
        ''' PC Utility用
        ''' </summary>
        ''' <remarks></remarks>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=48)> _
         Public SmtpServer As String
        ''' <summary>
        ''' 25 and 110 are the standard SMTP and POP3 port numbers.
        ''' </summary>
        Public SmtpPortNo As UInt16 = 25        'ポート番号
        Public Language As Byte     '0=eng 1=jp
        Public MailFormat As Byte   'MIME:0 text:1

        ''' <summary>
        ''' PC Utility用
        ''' </summary>
        ''' <remarks></remarks>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=48)> _
         Public PopServer As String
        Public PopPortNo As UInt16 = 110        'ポート番号
        Public AuthType As Byte     '0=none 1=pop 3=smtp auth
        Public reserved2 As Byte

        ''' <summary>
        ''' PC Utility用
        ''' </summary>
        ''' <remarks></remarks>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=52)> _
         Public UserName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=52)> _
         Public Password As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=52)> _
         Public MailTitle As String = "BRILAVEL 2300 Demand Check Mail"
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=52)> _
         Public MailAdr2300 As String

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)> _
         Public reserved As Byte() = New Byte(7) {}

        'It's Data retrieved from 2354
        ReadOnly Property ClassID As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 181
            End Get
        End Property

        ''' <summary>
        ''' Only the two ports are multi-byte numbers. Every other field is a byte, a string or a
        ''' byte array.
        ''' </summary>
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            SmtpPortNo = H2300.Conv2ByteEndian(SmtpPortNo)
            PopPortNo = H2300.Conv2ByteEndian(PopPortNo)
        End Sub
    End Class


    '2354アラーム
    <StructLayout(LayoutKind.Sequential)> _
    Friend Class Class2300DemandAlarm : Implements H2300.I2300ClassData
        ''' <summary>
        ''' The offsets run 0–5 for the flag bytes, 6–7 reserved, 8–13 for the mail, ID and channel
        ''' bytes, 14 for the UInt16 port, 16 for the 4 address bytes, then 20, 40, 88 and 108 for
        ''' the 20/48/20/48-byte command buffers, 156–159 for the four size bytes and 160 for 8
        ''' reserved bytes, 168 bytes in all.
        ''' </summary>
        Public DemandNo As Byte 'デマンド番号
        Public OutMail As Byte 'メール出力ON/OFF
        Public OutLan As Byte 'LAN出力ON/OFF
        Public Out2342Internal As Byte '2342内部出力ON/OFF
        Public OutAlarmLevel As Byte 'アラームレベル 処理
        Public OutDemandLevelBit As Byte '判定レベル 
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> _
        Public reserved1 As Byte() = New Byte(1) {}
        Public MailOutOccur As Byte
        Public MailOutRecovery As Byte
        Public MailAdrNo As Byte 'アラーム:メール設定
        Public Id2342 As Byte '2342ID
        Public Ch2342 As Byte '2342CH
        Public reserved2 As Byte
        ''' <summary>
        ''' The default port is 50002, and the four SendIpAdr bytes start at zero.
        ''' </summary>
        Public SendPortNo As UInt16 = 50002
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4)> _
         Public SendIpAdr As Byte() = New Byte(3) {}
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=20)> _
        Public CmdOccur1() As Byte = New Byte(19) {}
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=48)> _
        Public CmdOccur2() As Byte = New Byte(47) {}
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=20)> _
        Public CmdRecovery1() As Byte = New Byte(19) {}
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=48)> _
        Public CmdRecovery2() As Byte = New Byte(47) {}
        Public CmdSizeOccur1 As Byte
        Public CmdSizeOccur2 As Byte
        Public CmdSizeRecovery1 As Byte
        Public CmdSizeRecovery2 As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)> _
        Public reserved3 As Byte() = New Byte(7) {}

        ReadOnly Property ClassID As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 182
            End Get
        End Property

        ''' <summary>
        ''' Only SendPortNo is a multi-byte number.
        ''' </summary>
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            SendPortNo = H2300.Conv2ByteEndian(SendPortNo)
        End Sub
    End Class

    <StructLayout(LayoutKind.Sequential)> _
    Friend Class Class2354Demand48Level : Implements H2300.I2300ClassData
        ''' <summary>
        ''' The record is 48 Singles, 192 bytes, converted with the same helper as the two demand
        ''' levels. The count matches Class2354DemandSetting.Demand2Value48, although that array
        ''' holds Integers.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=48)> _
        Public DemandLevel As Single() = New Single(47) {}
        ReadOnly Property ClassID As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 183
            End Get
        End Property

        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            For i As Integer = 0 To DemandLevel.GetUpperBound(0)
                DemandLevel(i) = H2300.Conv4ByteEndianMC(DemandLevel(i))
            Next
        End Sub
    End Class

#Region "2354DemandSetting"
    '2354のメイン画面を開いたときの保存用.(PC Utilの場合は別（上記）のクラス）
    <Serializable()> _
    Public Class Class2354DemandSetting
        ''' <summary>
        ''' The two demand values are set in New. Demand2Use starts False, so only the first value
        ''' is in use by default.
        ''' </summary>
        Public DemandValue As Single() = New Single(1) {}
        Public Demand2Use As Boolean = False
        Public DemandTimeSpan As Boolean     '時間別

        ''' <summary>
        ''' The default range 0 to 86400 equals 24*60*60.
        ''' </summary>
        Public Demand1TimeSpanStart As Integer = 0
        Public Demand1TimeSpanEnd As Integer = 86400

        Public IsDemand2Value48 As Boolean
        Public Demand2Value48 As Integer() = New Integer(47) {}

        Public OptionEnabled As Boolean = True

        '2009.5.12
        Public IsPulse As Boolean = True
        ''' <summary>
        ''' Ct and Vt default to 1 and 60 as in Class2300DemandParameter. Interval defaults to 0
        ''' here but to 60 there, and SI_Prefix defaults to 3 here but to 0 there.
        ''' </summary>
        Public Ct As Integer = 1
        Public Vt As Integer = 60
        Public Interval As Integer = 0

        Public Member As List(Of SysDefine.MeasMemberSaveLoad)

        '2009.5.14
        '接頭辞、小数点
        Public SI_Prefix As Integer = 3
        Public Keta As Integer = 0

        '2009.9.8
        '2342の設定も追加
        Public TabMailSetting As List(Of ClassControlDemand)
        Public TabLightSetting As List(Of ClassControlDemand)
        Public Tab2342Setting As List(Of ClassControlDemand)

        Public fGet9688Setting As Boolean = False

        <Serializable()> _
        Public Class ClassControlDemand
            ''' <summary>
            ''' CMD starts as two empty strings, so CMD(0) and CMD(1) are not Nothing on a new
            ''' instance.
            ''' </summary>
            Public MailAdr As String
            Public Generation As Boolean
            Public Recovery As Boolean
            Public IP As String
            Public CMD As String() = New String(1) {"", ""}
            Public Setting2342 As SysDefine.MeasMemberSaveLoad
            Public DemandLV As Integer
            Public DemandValue1 As Boolean
            Public DemandValue2 As Boolean
        End Class

        ''' <summary>
        ''' Construction leaves Member and all three Tab lists empty rather than Nothing.
        ''' </summary>
        Public Sub New()
            DemandValue(0) = 500000
            DemandValue(1) = 490000

            Member = New List(Of SysDefine.MeasMemberSaveLoad)

            TabMailSetting = New List(Of ClassControlDemand)
            TabLightSetting = New List(Of ClassControlDemand)
            Tab2342Setting = New List(Of ClassControlDemand)
        End Sub

        ''' <summary>
        ''' This class holds Lists and arrays, which MemberwiseClone would leave shared between the
        ''' copy and the original. Clone therefore goes through ModuleSystem.CloneSerializableObject
        ''' instead.
        ''' </summary>
        Public Function Clone() As Class2354DemandSetting
            Return CType(ModuleSystem.CloneSerializableObject(Me), Class2354DemandSetting)
        End Function
    End Class
#End Region


    Public Class ClassDemandLog
        ''' <summary>
        ''' This is a plain holder with no Serializable attribute and no Clone. LogGroup is True
        ''' unless set otherwise.
        ''' </summary>
        Public LogGroup As Boolean = True       'True=group occur False=group Recovery
        Public LoggingTime As Date
        Public ModuleInfo As String
        Public ModuleID As Integer
        Public ModuleCMNT As String
        Public LogInfo As String
    End Class
#End Region

#Region "2354Record class"

    ''' <summary>
    ''' 2354の状態データ構造体
    ''' </summary>
    ''' <remarks></remarks>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class Class2300MemoryModuleStatus : Implements H2300.I2300ClassData
        ''' <summary>
        ''' The fields are private and are filled by marshaling the 24-byte record at the offsets
        ''' noted, or by SetDebugData. Callers read them only through the properties below.
        ''' </summary>
        Private General As Byte           '0
        Private Record2 As Byte           '1
        Private StartCode As Byte         '2
        Private StopCode As Byte          '3
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)> _
        Private CfFree As Byte() = New Byte(7) {}           '4
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)> _
        Private CfTotal As Byte() = New Byte(7) {}          '12
        ''' <summary>
        ''' Cf is a bit set tested with the CF_STATUS_* masks. For example, SetDebugData stores 1 Or
        ''' 2 Or 4 = 7, which passes all three checks in IsCFMount.
        ''' </summary>
        Private Cf As Byte                  '20
        Private Reserve1 As Byte             '21
        Private Reserve2 As Byte             '22
        Public _CommStatus As Byte          '23

        'For CF
        Private Const CF_STATUS_CARD_IN As Byte = &H1
        Private Const CF_STATUS_DOOR_CLOSE As Byte = &H2
        Private Const CF_STATUS_NORMAL_MOUNT As Byte = &H4
        Private Const CF_STATUS_FORCE_MOUNT As Byte = &H8
        Private Const CF_STATUS_FREE_LIMIT1 As Byte = &H10
        Private Const CF_STATUS_FREE_LIMIT2 As Byte = &H20
        Private Const CF_STATUS_CF_ERROR As Byte = &H80

        Public ReadOnly Property ClassID As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 161
            End Get
        End Property

        ''' <summary>
        ''' Nothing is converted here because the only multi-byte values, CfFree and CfTotal, are
        ''' kept as raw 8-byte arrays. They are decoded on each read by H2300.ToULong(..., True).
        ''' </summary>
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian

        End Sub

        ''' <summary>
        ''' A failing card check takes priority. The start-code message is consulted only when the
        ''' card is mounted, and an empty result means neither check produced a message. For
        ''' example, Cf = 3 (card in, door closed, no normal mount) returns the CF access error.
        ''' </summary>
        Public ReadOnly Property ErrorMessage_AtStart As String
            Get
                Dim Msg As String = ""
                If IsCFMount(Msg) = False Then
                    Return Msg
                Else
                    Return StartCodeErrorMessage_OnRecordStart()
                End If
            End Get
        End Property

        ''' <summary>
        ''' The checks run in a fixed order and the first failure decides the message. The
        ''' force-mount bit is not consulted, so Cf = 1 Or 2 Or 8 still reports a CF access error.
        ''' </summary>
        Public Function IsCFMount(ByRef Msg As String) As Boolean
            Msg = ""
            If CF_CardIN() = False Then
                Msg = My.Resources.Res_Class2354.Res_CardINError
                Return False
            End If

            If CF_DoorClose() = False Then
                Msg = My.Resources.Res_Class2354.Res_DoorCloseError
                Return False
            End If

            If CF_NormalMount() = False Then
                Msg = My.Resources.Res_Class2354.Res_CFAccessError
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' This fills the status as if the device had returned an idle record with the card
        ''' mounted. 1024*1024*200 = 209715200 and 1024*1024*256 = 268435456 are passed through
        ''' Conv8ByteEndian and then BitConverter.GetBytes to build the 8-byte arrays that the
        ''' capacity properties decode.
        ''' </summary>
        Public Sub SetDebugData()
            General = &H0
            Record2 = &H0
            StartCode = &H0
            StopCode = &H0
            CfFree = BitConverter.GetBytes(H2300.Conv8ByteEndian(CULng(1024 * 1024 * 200)))   '200MB
            CfTotal = BitConverter.GetBytes(H2300.Conv8ByteEndian(CULng(1024 * 1024 * 256)))   '256MB
            Cf = CF_STATUS_CARD_IN Or CF_STATUS_DOOR_CLOSE Or CF_STATUS_NORMAL_MOUNT
        End Sub

        ''' <summary>
        ''' Only the codes &amp;HF1 through &amp;HFF have messages. The resource names use the
        ''' decimal value, so &amp;HF1 maps to Res_StartCode241, and any other code, including 0,
        ''' yields an empty string.
        ''' </summary>
        Private Function StartCodeErrorMessage_OnRecordStart() As String
            Dim Msg As String = ""
            Select Case StartCode
                Case &HFF
                    Msg = My.Resources.Res_Class2354.Res_StartCode255
                Case &HFE
                    Msg = My.Resources.Res_Class2354.Res_StartCode254
                Case &HFD
                    Msg = My.Resources.Res_Class2354.Res_StartCode253
                Case &HFC
                    Msg = My.Resources.Res_Class2354.Res_StartCode252
                Case &HFB
                    Msg = My.Resources.Res_Class2354.Res_StartCode251
                Case &HFA
                    Msg = My.Resources.Res_Class2354.Res_StartCode250
                Case &HF9
                    Msg = My.Resources.Res_Class2354.Res_StartCode249
                Case &HF8
                    Msg = My.Resources.Res_Class2354.Res_StartCode248
                Case &HF7
                    Msg = My.Resources.Res_Class2354.Res_StartCode247
                Case &HF6
                    Msg = My.Resources.Res_Class2354.Res_StartCode246
                Case &HF5
                    Msg = My.Resources.Res_Class2354.Res_StartCode245
                Case &HF4
                    Msg = My.Resources.Res_Class2354.Res_StartCode244
                Case &HF3
                    Msg = My.Resources.Res_Class2354.Res_StartCode243
                Case &HF2
                    Msg = My.Resources.Res_Class2354.Res_StartCode242
                Case &HF1
                    Msg = My.Resources.Res_Class2354.Res_StartCode241
            End Select
            Return Msg
        End Function

        ''' <summary>
        ''' This covers &amp;HEF through &amp;HFF, one code further down than the start codes. Any
        ''' other value returns an empty string.
        ''' </summary>
        Public ReadOnly Property StopCodeMessage As String
            Get
                Dim Msg As String = ""
                Select Case StopCode
                    Case &HFF
                        Msg = My.Resources.Res_Class2354.Res_StopCode255
                    Case &HFE
                        Msg = My.Resources.Res_Class2354.Res_StopCode254
                    Case &HFD
                        Msg = My.Resources.Res_Class2354.Res_StopCode253
                    Case &HFC
                        Msg = My.Resources.Res_Class2354.Res_StopCode252
                    Case &HFB
                        Msg = My.Resources.Res_Class2354.Res_StopCode251
                    Case &HFA
                        Msg = My.Resources.Res_Class2354.Res_StopCode250
                    Case &HF9
                        Msg = My.Resources.Res_Class2354.Res_StopCode249
                    Case &HF8
                        Msg = My.Resources.Res_Class2354.Res_StopCode248
                    Case &HF7
                        Msg = My.Resources.Res_Class2354.Res_StopCode247
                    Case &HF6
                        Msg = My.Resources.Res_Class2354.Res_StopCode246
                    Case &HF5
                        Msg = My.Resources.Res_Class2354.Res_StopCode245
                    Case &HF4
                        Msg = My.Resources.Res_Class2354.Res_StopCode244
                    Case &HF3
                        Msg = My.Resources.Res_Class2354.Res_StopCode243
                    Case &HF2
                        Msg = My.Resources.Res_Class2354.Res_StopCode242
                    Case &HF1
                        Msg = My.Resources.Res_Class2354.Res_StopCode241
                    Case &HF0
                        Msg = My.Resources.Res_Class2354.Res_StopCode240
                    Case &HEF           'IDが違うことによる停止
                        Msg = My.Resources.Res_Class2354.Res_StopCode239
                End Select
                Return Msg
            End Get
        End Property

        Public ReadOnly Property IsRecording() As Boolean
            Get
                ' Only the value 1 counts as recording, so for example 2 reads as not recording.
                ' IIf returns an Object that is converted to Boolean on return.
                Return IIf(Record2 = &H1, True, False)
            End Get
        End Property

#Region "CF状態読み込み関数"
        Private Function CF_CardIN() As Boolean
            ' Each helper tests one mask against Cf, so the result does not depend on any other
            ' bit.
            Return IIf((Cf And CF_STATUS_CARD_IN) <> 0, True, False)
        End Function

        Private Function CF_DoorClose() As Boolean
            Return IIf((Cf And CF_STATUS_DOOR_CLOSE) <> 0, True, False)
        End Function

        Private Function CF_NormalMount() As Boolean
            Return IIf((Cf And CF_STATUS_NORMAL_MOUNT) <> 0, True, False)
        End Function

        Private Function CF_ForceMount() As Boolean
            Return IIf((Cf And CF_STATUS_FORCE_MOUNT) <> 0, True, False)
        End Function

        Private Function CF_FreeLimt1() As Boolean
            Return IIf((Cf And CF_STATUS_FREE_LIMIT1) <> 0, True, False)
        End Function

        Private Function CF_FreeLimt2() As Boolean
            Return IIf((Cf And CF_STATUS_FREE_LIMIT2) <> 0, True, False)
        End Function

        Private Function CF_Error() As Boolean
            Return IIf((Cf And CF_STATUS_CF_ERROR) <> 0, True, False)
        End Function
#End Region

#Region "CF容量表示用関数"
        ''' <summary>
        ''' Despite the _MB suffix, FileSizeToString switches to KB at 10 MB or below. For example,
        ''' 5 MB free (5242880 bytes) gives "5,120KB".
        ''' </summary>
        Public ReadOnly Property strCFAvailable_MB() As String
            Get
                Return FileSizeToString(Me.CFAvailable_B)
            End Get
        End Property

        Public ReadOnly Property strGetCFTotal_MB() As String
            Get
                Return FileSizeToString(Me.CFTotal_B)
            End Get
        End Property

        Public ReadOnly Property CFAvailable_B() As ULong
            Get
                ' The free space is read as the first 8 bytes of CfFree, starting at offset 0.
                Return H2300.ToULong(CfFree, 0, True)
            End Get
        End Property

        Public ReadOnly Property CFAvailable_MB() As ULong
            Get
                ' Integer division truncates, so 1.9 MB of free space reports 1.
                Return H2300.ToULong(CfFree, 0, True) \ (1024 * 1024)
            End Get
        End Property

        Public ReadOnly Property CFTotal_B() As ULong
            Get
                Return H2300.ToULong(CfTotal, 0, True)
            End Get
        End Property

        Public ReadOnly Property CFTotal_MB() As ULong
            Get
                Return H2300.ToULong(CfTotal, 0, True) \ (1024 * 1024)
            End Get
        End Property

        ''' <summary>
        ''' Sizes above 10485760 bytes are rounded half-up to whole MB, and smaller sizes to whole
        ''' KB. For example, 209715200 becomes (209715200 + 524288) \ 1048576 = 200, giving "200MB".
        ''' 10485760 itself stays on the KB branch as "10,240KB", and 1536 becomes (1536 + 512) \
        ''' 1024 = 2, giving "2KB". The group separator follows the current culture.
        ''' </summary>
        Public Shared Function FileSizeToString(ByVal FileSize As ULong) As String
            Dim Sz As String = ""
            If FileSize > 1024 * 1024 * 10 Then        '10MBを超える場合
                Sz += ((FileSize + (1024 * 1024) \ 2) \ (1024 * 1024)).ToString("#,##0") & "MB"
            Else
                Sz += ((FileSize + 512) \ 1024).ToString("#,##0") & "KB"
            End If
            Return Sz
        End Function

        ''' <summary>
        ''' The estimate is free bytes minus the two reserved sizes, then divided by FileSize with
        ''' the remainder dropped. For example, 100 MB free, FileSize 1048576, SetFileSize 524288
        ''' and no alarm area gives (104857600 - 524288) \ 1048576 = 99. A FileSize of 0 throws and
        ''' returns 0 through the Catch, and reserved sizes larger than the free space also end in
        ''' 0.
        ''' </summary>
        Public Shared Function CalcRecordCpacity(ByVal AvailableFreeSpace_MB As ULong, ByVal FileSize As ULong, ByVal SetFileSize As ULong, Optional ByVal AlarmAreaSize As ULong = 0) As ULong
            Dim Cpacity As ULong = 0
            Try

                Cpacity = (AvailableFreeSpace_MB * 1024 * 1024 - SetFileSize - AlarmAreaSize) \ FileSize
            Catch ex As Exception
                Cpacity = 0
            End Try
            Return Cpacity
        End Function

#End Region
    End Class
#End Region

    ''' <summary>
    ''' 2354設定用クラス
    ''' </summary>
    ''' <remarks></remarks>
    <System.Serializable()> _
    Public Class Class2354Record

        Public MemoryFullStop As Boolean = False
        Public CsvSave As Boolean = False
        ''' <summary>
        ''' The existing comment gives a 0–10 range, but nothing in this class clamps the value.
        ''' </summary>
        Public AlarmAreaRate As Integer = 0 '(0-10%)	2002/09/27
        ''' <summary>
        ''' A shallow copy is enough because all three fields are value types.
        ''' </summary>
        Function Clone() As Class2354Record
            Return DirectCast(Me.MemberwiseClone(), Class2354Record)
        End Function
    End Class
End Module
