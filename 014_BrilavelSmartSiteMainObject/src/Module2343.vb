' Defines the codes used by the serial-link module's settings: baud rate, parity, data length,
' stop bits, delimiter, timeout limits and buffer sizes. It also defines the save record and enums
' for communication type, parsing method, data type, model and save mode.
' ClassSetting2343.InitData takes its defaults from these constants.
Partial Public Module Module2343

    '機器固有コマンドを無視
    Public Const INIT_COMMAND_END_TIME As Integer = 300
    Public Const INIT_INTERVAL_BYTE As Integer = 50

    '通信速度
    Public Const BPS_57600 As Integer = 0 'OMSとそろえた
    Public Const BPS_9600 As Integer = 1
    Public Const BPS_19200 As Integer = 2
    Public Const BPS_38400 As Integer = 3
    Public Const BPS_1200 As Integer = 4
    Public Const BPS_2400 As Integer = 5
    Public Const BPS_4800 As Integer = 6

    'パリティ
    Public Const NO_PARITY As Integer = 0
    Public Const EVEN_PARITY As Integer = 1
    Public Const ODD_PARITY As Integer = 2

    'データビット長
    Public Const LENGTH_8BIT As Integer = 0
    Public Const LENGTH_7BIT As Integer = 1

    'ストップビット長
    Public Const STOPBIT_1BIT As Integer = 0
    Public Const STOPBIT_2BIT As Integer = 1

    'デリミタ
    Public Const DELIMITER_NONE As Integer = 0
    Public Const DELIMITER_CRLF As Integer = 1
    Public Const DELIMITER_CR As Integer = 2
    Public Const DELIMITER_LF As Integer = 3
    Public Const DELIMITER_TIMEOUT As Integer = 4

    'タイムアウト
    Public Const TIMEOUT_MAX As Integer = 1000
    Public Const TIMEOUT_MIN As Integer = 2

    Public Const MAX_MEWTOCOL_MEMBER As Integer = 30 '通信コマンド最大実装チャンネル数

    '内部用定義
    Public Const COMMAND_LIST_MAX As Integer = 600 + 100
    Public Const VARIABLE_DATA_SIZE As Integer = 498

    <Serializable()> _
    Public Structure StructSave2343
        Public Identity As H2300.ClassModuleIdentity
        Public Record As H2300.ClassRecord
        Public Setting2343 As ClassSetting2343
        Public MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
    End Structure

    ''' <summary>
    ''' 2343モジュールの設定識別
    ''' </summary>
    Public Enum enCommType As Integer
        COMMTYPE_ASCII_xSV = 0
        COMMTYPE_MELSEC = 1
        COMMTYPE_ASCII_FLOAT = 2
        COMMTYPE_OTHER = 3
        COMMTYPE_MEWTOCOL = 4
    End Enum

    ''' <summary>
    ''' 解析方法タイプ
    ''' </summary>
    ''' <remarks>Any通信で使用する</remarks>
    Public Enum enAnalyze As Integer
        ''' <summary>
        ''' AsciiFloat (0) is the default set by InitData.
        ''' </summary>
        AsciiFloat = 0 'ASCII( TEXT 区分用)
        AsciixSV = 1
        BinaryBig = 2
        BinaryLittle = 3
        ModbusRTU = 4
        Mewtocol = 5
        AsciiFix = 6
        ''' <summary>
        ''' Binary and Modbus are aliases with the same values as BinaryBig (2) and ModbusRTU (4).
        ''' </summary>
        Binary = BinaryBig
        Modbus = ModbusRTU
    End Enum

    ''' <summary>
    ''' データタイプ
    ''' </summary>
    ''' <remarks>解析方法がASCII固定のとき使用する</remarks>
    Public Enum enDataTypeAny As Integer
        ''' <summary>
        ''' The members take implicit values 0 to 7 in order. The aliases that follow reuse those
        ''' values, for example [Double] equals Int32 (5) and DoubleUnSign equals UInt32 (7).
        ''' </summary>
        Bit         '0
        Byte_       '1
        UByte       '2        0～255
        Int16       '3        -32768～32767
        UInt16      '4        0～65535
        Int32       '5        -2147483648～2147483647
        Float       '6
        UInt32      '7        0～4294967295
        WordSign = Int16
        WordUnSign = UInt16
        [Double] = Int32
        DoubleUnSign = UInt32
    End Enum

    ''' <summary>
    ''' No.2343 ModelType
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enModelType As Integer
        BRILAVEL_3331 = 0
        BRILAVEL_3332 = 1
        BRILAVEL_3168 = 2
        BRILAVEL_3193 = 3
        MODEL_MELSEC = 4
        MODEL_ANY = 5
        ''' <summary>
        ''' Melsec and Other are aliases of MODEL_MELSEC (4) and MODEL_ANY (5).
        ''' </summary>
        Melsec = MODEL_MELSEC
        Other = MODEL_ANY      'LINK
    End Enum

    ''' <summary>
    ''' No.2344でのSaveMode
    ''' </summary>
    ''' <remarks>No.2345とは異なる </remarks>
    Public Enum enSaveMode As Integer
        SAVEMODE_MAKEDATA = 0 '自動認識だが、通信ではSAVEMODE_ALLを使うこと
        SAVEMODE_ALL = 1  '全てのデータを加工せず送る 受信は必ず使用するデータが配列の先頭に来るようにする。
    End Enum

    ''' <summary>
    ''' Backed by Byte, so each value fits a single byte field.
    ''' </summary>
    Public Enum enDataTypeMewtocolOn2343 As Byte
        BIT0_7 = 0
        BIT8_15 = 1
        UINT16 = 2
        UINT32 = 3
        INT16 = 4
        INT32 = 5
    End Enum
End Module
