' Holds the settings model for the 2331 power module: index and code constants, lookup tables
' keyed by wiring mode, a fixed-layout record for USB exchange, and a plain settings class. The
' wiring code from 0 to 3 selects the parallel name, unit and digit tables, and their lengths
' match Get2331MemberCount. Class2300Power is the sequentially marshaled byte image with ClassID
' 142. CopyNewSetting packs and unpacks a z2331NewAlarm into its ten alarm slots, and ConvEndian
' flips its multi-byte fields, converting toward big-endian according to its own comment.
' ClassPower keeps the user-facing values, and StructSave2331 bundles it with the identity, record
' and member settings for serialization.
Option Strict On
Option Explicit On
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject.My.Resources

Public Module Module2331
#Region "定数"
    Public Const ALARM_PARA_P As Short = 0
    Public Const ALARM_PARA_PF As Short = 1
    Public Const ALARM_PARA_F As Short = 2
    Public Const ALARM_PARA_Wh As Short = 3
    Public Const ALARM_PARA_U1 As Short = 4
    Public Const ALARM_PARA_U2 As Short = 5
    Public Const ALARM_PARA_U3 As Short = 6
    Public Const ALARM_PARA_I1 As Short = 7
    Public Const ALARM_PARA_I2 As Short = 8
    Public Const ALARM_PARA_I3 As Short = 9
    ''' <summary>
    ''' VALMAX equals the last alarm index, so arrays declared with this bound, or sized as VALMAX +
    ''' 1, hold ten slots, indexes 0 through 9.
    ''' </summary>
    Public Const ALARM_PARA_VALMAX As Short = 9 '(P値の最大)

    ''' <summary>
    ''' These wiring codes are used directly as array indexes by Wir2331String and the Get2331 table
    ''' functions, so they must stay contiguous from 0.
    ''' </summary>
    Public Const WIRING_1P2W As Short = 0
    Public Const WIRING_1P3W As Short = 1
    Public Const WIRING_3P3W As Short = 2
    Public Const WIRING_3P4W As Short = 3

    Public ReadOnly Property Wir2331String() As String()
        Get
            ' A Static local is built only on the first Get, so the resource strings are read once
            ' and the same array instance is returned on every call; changing an element changes
            ' it for all later callers.
            Static WiringStr() As String = New String() { _
                    Res_Common.Res_Wiring1P2W, _
                    Res_Common.Res_Wiring1P3W, _
                    Res_Common.Res_Wiring3P3W, _
                    Res_Common.Res_Wiring3P4W _
                }
            Return WiringStr
        End Get
    End Property

    Public Const VOLT_100 As Short = 0
    Public Const VOLT_200 As Short = 1

    Public Const CLAMP_9765_5A As Short = 0
    Public Const CLAMP_9695_02_5A As Short = 1

    Public Const CLAMP_9695_02_50A As Short = 2     'ユーザー未使用（USB通信での最大電流表示用）

    Public Const CLAMP_9695_03_100A As Short = 3    'ユーザー未使用（USB通信での最大電流表示用）

    Public Const CLAMP_9661_01_100A As Short = 4    'ユーザー未使用（USB通信での最大電流表示用）
    Public Const CLAMP_9661_01_500A As Short = 5    'ユーザー未使用（USB通信での最大電流表示用）

    Public Const CLAMP_1A As Short = 6

    ''' <summary>
    ''' Codes 7 and 8 are unused, so a clamp code cannot be used as an index into Clamp2331String;
    ''' for example, code 9 sits at index 7.
    ''' </summary>
    Public Const CLAMP_1000A As Short = 9

    Public Const ALARM_EX_OFF As Short = 0
    ''' <summary>
    ''' ALARM_EX_ON and ALARM_EX_EACH_CH share the value 1, so the two names are interchangeable in
    ''' comparisons.
    ''' </summary>
    Public Const ALARM_EX_ON As Short = 1   '各チャネルの設定
    Public Const ALARM_EX_EACH_CH As Short = 1
    Public Const ALARM_EX_IandU As Short = 2    'I1〜3 、U1〜3

    Public ReadOnly Property Clamp2331String() As String()
        Get
            Static ClampStr() As String = New String() { _
                 Res_Class2331.Res_Clamp97655A, _
                 Res_Class2331.Res_Clamp9695025A, _
                 Res_Class2331.Res_Clamp96950250A, _
                 Res_Class2331.Res_Clamp969503100A, _
                 Res_Class2331.Res_Clamp966101100A, _
                 Res_Class2331.Res_Clamp966101500A, _
                 Res_Class2331.Res_Clamp1A, _
                 Res_Class2331.Res_Clamp1000A}
            Return ClampStr
        End Get
    End Property
    Public ReadOnly Property Clamp2331Value() As Integer()
        Get
            ' This array runs parallel to Clamp2331String: the entry at index k gives the code
            ' stored for the label at index k. The arrays match exactly except at index 7, where
            ' the label maps to code 9.
            Static ClampValue() As Integer = New Integer() { _
                CLAMP_9765_5A, _
                CLAMP_9695_02_5A, _
                CLAMP_9695_02_50A, _
                CLAMP_9695_03_100A, _
                CLAMP_9661_01_100A, _
                CLAMP_9661_01_500A, _
                CLAMP_1A, _
                CLAMP_1000A}
            Return ClampValue
        End Get
    End Property

    Public ReadOnly Property Volt2331String() As String()
        Get
            Static VoltStr() As String = New String() _
                {"100V", "200V"}
            Return VoltStr
        End Get
    End Property
    ''' <summary>
    ''' Returns how many measurement members the wiring mode produces. For example, 3P3W (code 2)
    ''' gives 8 members. These counts equal the lengths of the arrays returned by Get2331Name,
    ''' Get2331UnitWithoutExp and Get2331DefaultDgtNum.
    ''' </summary>
    Public Function Get2331MemberCount(ByVal Wiring As Integer) As Integer
        Dim s() As Integer = New Integer() {6, 8, 8, 10}

        If (Wiring < WIRING_1P2W) OrElse (WIRING_3P4W < Wiring) Then
            Trace.Assert(False)
        End If

        ' A wiring code outside 0 to 3 first fires Trace.Assert and then makes this index raise
        ' IndexOutOfRangeException.
        Return s(Wiring)

    End Function

    Private Function Get2331Name(ByVal Wiring As Integer) As String()
        Dim CommonName() As String = New String() { _
                       Res_Common.Res_U, _
                       Res_Common.Res_I, _
                       Res_Common.Res_P, _
                       Res_Common.Res_PF, _
                       Res_Common.Res_FREQ, _
                       Res_Common.Res_Wh}
        Dim SingleName() As String = New String() { _
                       Res_Common.Res_U1, _
                       Res_Common.Res_U2, _
                       Res_Common.Res_I1, _
                       Res_Common.Res_I2, _
                       Res_Common.Res_P, _
                       Res_Common.Res_PF, _
                       Res_Common.Res_FREQ, _
                       Res_Common.Res_Wh}

        Dim ThreeName() As String = New String() { _
                       Res_Common.Res_U1, _
                       Res_Common.Res_U2, _
                       Res_Common.Res_U3, _
                       Res_Common.Res_I1, _
                       Res_Common.Res_I2, _
                       Res_Common.Res_I3, _
                       Res_Common.Res_P, _
                       Res_Common.Res_PF, _
                       Res_Common.Res_FREQ, _
                       Res_Common.Res_Wh}

        If (Wiring < WIRING_1P2W) OrElse (WIRING_3P4W < Wiring) Then
            Trace.Assert(False)
        End If

        ' 1P3W and 3P3W both reach Case Else and share the two-phase list. An out-of-range code
        ' also lands there after the assertion, rather than throwing.
        Select Case Wiring
            Case WIRING_1P2W
                Return CommonName
            Case WIRING_3P4W
                Return ThreeName
            Case Else
                Return SingleName
        End Select

    End Function
    ''' <summary>
    ''' Copies the first Get2331MemberCount entries of the name list into a new array, so callers
    ''' get their own copy. For code 0 the result is U, I, P, PF, FREQ, Wh.
    ''' </summary>
    Public Function Get2331DefaultMemberName(ByVal Wiring As Integer) As String()
        Dim ret(Get2331MemberCount(Wiring) - 1) As String
        Dim mbrname() As String = Get2331Name(Wiring)
        For i As Integer = 0 To ret.GetUpperBound(0)
            ret(i) = mbrname(i)
        Next
        Return ret
    End Function
    ''' <summary>
    ''' The units line up by position with Get2331Name for the same wiring, with an empty unit in
    ''' the power-factor slot. For 3P4W, index 7 is PF, so its unit is an empty string.
    ''' </summary>
    Public Function Get2331UnitWithoutExp(ByVal Wiring As Integer) As String()
        Dim CommonName() As String = New String() _
        {"V", "A", "W", "", "Hz", "Wh"}

        Dim SingleName() As String = New String() _
        {"V", "V", "A", "A", "W", "", "Hz", "Wh"}


        Dim ThreeName() As String = New String() _
        {"V", "V", "V", "A", "A", "A", "W", "", "Hz", "Wh"}

        If (Wiring < WIRING_1P2W) OrElse (WIRING_3P4W < Wiring) Then
            Trace.Assert(False)
        End If

        Select Case Wiring
            Case WIRING_1P2W
                Return CommonName
            Case WIRING_3P4W
                Return ThreeName
            Case Else
                Return SingleName
        End Select
    End Function

    ''' <summary>
    ''' By position, the PF slot gets 3 and the frequency slot gets 2, and every other slot gets -1.
    ''' For example, for 1P2W, index 3 (PF) is 3 and index 4 (FREQ) is 2, matching Get2331Name.
    ''' </summary>
    Public Function Get2331DefaultDgtNum(ByVal Wiring As Integer) As Integer()
        Dim CmnDgt() As Integer = New Integer() {-1, -1, -1, 3, 2, -1}
        Dim SnglDgt() As Integer = New Integer() {-1, -1, -1, -1, -1, 3, 2, -1}
        Dim ThrDgt() As Integer = New Integer() {-1, -1, -1, -1, -1, -1, -1, 3, 2, -1}

        If (Wiring < WIRING_1P2W) OrElse (WIRING_3P4W < Wiring) Then
            Trace.Assert(False)
        End If

        Select Case Wiring
            Case WIRING_1P2W
                Return CmnDgt
            Case WIRING_3P4W
                Return ThrDgt
            Case Else
                Return SnglDgt
        End Select
    End Function
#End Region


#Region "構造体"
    ''' <summary>
    ''' A serializable bundle of the module identity, record, power settings and per-member
    ''' settings, kept together so one module's data can be saved as a unit.
    ''' </summary>
    <Serializable()> _
    Public Structure StructSave2331
        'モジュールのデータ用　特に省略ノト思われるデータ(バイナリ)
        'ＵＳＢ通信用
        Dim Identity As H2300.ClassModuleIdentity
        Dim Record As H2300.ClassRecord
        Dim Power As ClassPower
        Dim MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
    End Structure
#End Region

#Region "2331固有クラス"
    ''' <summary>
    ''' 2331のUSB通信用クラス
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Class Class2300Power
        Implements H2300.I2300ClassData

        ''' <summary>
        ''' Fixed at 44 characters in the marshaled image, so longer text is cut off when the object
        ''' is marshaled.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=44)> _
        Public Comment As String
        ''' <summary>
        ''' Ten LoValue/HiValue pairs. With AlarmEx in use, slots 0 to 2 carry packed filter bytes
        ''' and reserved values, slot 3 the NoChange pair, and slots 4 to 9 the per-channel alarms.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=ALARM_PARA_VALMAX + 1)> _
        Public Alarm(ALARM_PARA_VALMAX) As z2331Alarm
        Public alarm_mode As Byte
        Public alarm_para As Byte
        Public alarm_out As Byte
        Public Toku As Byte
        Public Wiring As Byte
        Public Volt As Byte
        Public Clamp As Byte
        Public ZeroSuppressOff As Byte
        ''' <summary>
        ''' Ct and Vt are the only 2-byte fields, and ConvEndian swaps them with Conv2ByteEndian.
        ''' </summary>
        Public Ct As Short
        Public Vt As Short
        Public reserved2 As Byte
        Public moni_mode As Byte
        Public AlarmEx As Byte
        Public reserved5 As Byte

        ''' <summary>
        ''' 新規Ｔメモリ設定をセット
        ''' </summary>
        ''' <param name="NewSetting">設定に使用するTメモリ設定</param>
        Public Sub CopyNewSetting(ByVal NewSetting As z2331NewAlarm)

            ' The setting's arrays must already be allocated, for example through New(0), or the
            ' BitConverter calls fail.
            Dim bytes(3) As Byte
            Dim ipara As Integer
            'フィルタ幅はLo,HiValueのバイト数を流用
            ipara = BitConverter.ToInt32(NewSetting.FilterWidth, 0)
            ' FilterWidth(0 to 3) is read as an Int32 and its 4 bytes are written into
            ' Alarm(0).LoValue's storage, reusing the Single's four bytes as the existing comment
            ' describes.
            H2300.CopyMemory(Me.Alarm(0).LoValue, ipara, 4)
            ' The 12 filter bytes fill three Single slots: FilterWidth(4 to 5) plus
            ' FilterWidthUpper(0 to 1) go to Alarm(0).HiValue, and FilterWidthUpper(2 to 5) go to
            ' Alarm(1).LoValue.
            bytes(0) = NewSetting.FilterWidth(4)
            bytes(1) = NewSetting.FilterWidth(5)
            bytes(2) = NewSetting.FilterWidthUpper(0)
            bytes(3) = NewSetting.FilterWidthUpper(1)
            ipara = BitConverter.ToInt32(bytes, 0)
            H2300.CopyMemory(Me.Alarm(0).HiValue, ipara, 4)

            ipara = BitConverter.ToInt32(NewSetting.FilterWidthUpper, 2)
            H2300.CopyMemory(Me.Alarm(1).LoValue, ipara, 4)
            ' The three reserved Singles fill the remaining halves of slots 1 and 2 as ordinary
            ' values, so they are not reinterpreted.
            Me.Alarm(1).HiValue = NewSetting.Reserved(0)
            Me.Alarm(2).LoValue = NewSetting.Reserved(1)
            Me.Alarm(2).HiValue = NewSetting.Reserved(2)

            Me.Alarm(3) = NewSetting.NoChange

            ' The new setting holds 6 alarms (VALMAX - 3), which land in slots 4 to 9 and fill the
            ' 10-slot array exactly.
            For i As Integer = 0 To NewSetting.Alarm.GetUpperBound(0)
                Me.Alarm(i + 4) = NewSetting.Alarm(i)
            Next
        End Sub

        ''' <summary>
        ''' 現在のＴメモリ設定を新規Ｔメモリ設定で返す
        ''' </summary>
        ''' <returns>新規Ｔメモリ設定</returns>
        Public Function CopyNewSetting() As z2331NewAlarm
            ' New(0) allocates the arrays before they are filled. This overload is the exact
            ' inverse of the packing overload, so a round trip gives back the same bytes and
            ' values.
            Dim ret As New z2331NewAlarm(0)
            Dim ipara() As Byte

            ipara = BitConverter.GetBytes(Me.Alarm(0).LoValue)
            For i As Integer = 0 To ipara.GetUpperBound(0)
                ret.FilterWidth(i) = ipara(i)
            Next
            ' The four bytes of Alarm(0).HiValue are split back across FilterWidth(4 to 5) and
            ' FilterWidthUpper(0 to 1), in the same order the packing overload used.
            ipara = BitConverter.GetBytes(Me.Alarm(0).HiValue)
            ret.FilterWidth(4) = ipara(0)
            ret.FilterWidth(5) = ipara(1)
            ret.FilterWidthUpper(0) = ipara(2)
            ret.FilterWidthUpper(1) = ipara(3)

            ipara = BitConverter.GetBytes(Me.Alarm(1).LoValue)

            For i As Integer = 0 To ipara.GetUpperBound(0)
                ret.FilterWidthUpper(i + 2) = ipara(i)
            Next
            ret.Reserved(0) = Me.Alarm(1).HiValue
            ret.Reserved(1) = Me.Alarm(2).LoValue
            ret.Reserved(2) = Me.Alarm(2).HiValue

            ret.NoChange = Me.Alarm(3)

            For i As Integer = 0 To ret.Alarm.GetUpperBound(0)
                ret.Alarm(i) = Me.Alarm(i + 4)
            Next

            Return ret
        End Function

        Public Sub New()

        End Sub

        ''' <summary>
        ''' A fixed identifier that the I2300ClassData interface exposes for this record type.
        ''' </summary>
        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 142
            End Get
        End Property

        ''' <summary>
        ''' エンディアンの変換を行う
        ''' </summary>
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            Dim i As Integer
            Dim ipara As Integer

            'アラーム・メモリ（上位）
            'HiValue -> LoValueの順に(ビッグエンディアンへ)変換
            If Module9768Option.IsOptionRalviNoEnabled() Then
                '専用仕様
                AlarmEx = Module2331.ALARM_EX_OFF
            End If

            ' When AlarmEx is not OFF, only slots 3 to 9 are swapped, and slots 0 to 2, which hold
            ' the packed filter bytes and reserved values, keep their current byte order. The
            ' option check above sets AlarmEx to OFF before this test, and that change stays on
            ' the object.
            If (AlarmEx <> Module2331.ALARM_EX_OFF) Then
                For i = 3 To Alarm.GetUpperBound(0)
                    ipara = H2300.Conv4ByteEndian(Alarm(i).HiValue)
                    H2300.CopyMemory(Alarm(i).HiValue, ipara, 4)
                    ipara = H2300.Conv4ByteEndian(Alarm(i).LoValue)
                    H2300.CopyMemory(Alarm(i).LoValue, ipara, 4)
                Next i
            Else
                '通常
                For i = 0 To Alarm.GetUpperBound(0)
                    ' In normal mode every slot holds a real Single pair, so all ten are swapped.
                    ' HiValue is handled before LoValue in each slot.
                    ipara = H2300.Conv4ByteEndian(Alarm(i).HiValue)
                    H2300.CopyMemory(Alarm(i).HiValue, ipara, 4)
                    ipara = H2300.Conv4ByteEndian(Alarm(i).LoValue)
                    H2300.CopyMemory(Alarm(i).LoValue, ipara, 4)
                Next i
            End If


            'CTVT比
            Ct = H2300.Conv2ByteEndian(Ct)
            Vt = H2300.Conv2ByteEndian(Vt)

        End Sub

        ''' <summary>
        ''' Ｔメモリ設定の構造体
        ''' </summary>
        <Serializable()> _
        Public Structure z2331NewAlarm
            ''' <summary>
            ''' Six bytes each; the constructor starts each FilterWidth byte at 1 and each upper
            ''' byte at 0.
            ''' </summary>
            <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3 * 2)> _
            Public FilterWidth() As Byte
            <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3 * 2)> _
            Public FilterWidthUpper() As Byte
            <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3)> _
            Public Reserved() As Single
            ''' <summary>
            ''' Maps to alarm slot 3 when packed by CopyNewSetting.
            ''' </summary>
            Public NoChange As z2331Alarm
            ''' <summary>
            ''' SizeConst is VALMAX - 3 = 6, which matches ReDim Alarm(VALMAX - 4) in the
            ''' constructor; both must stay in step with alarm slots 4 to 9.
            ''' </summary>
            <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=ALARM_PARA_VALMAX - 3)> _
            Public Alarm() As z2331Alarm

            ''' <summary>
            ''' A structure cannot declare a parameterless constructor, so this parameter only
            ''' selects an initializer that allocates the arrays; its value is not used.
            ''' </summary>
            Public Sub New(ByVal Dummy As Integer)
                ReDim FilterWidth(2 * 3 - 1)
                ReDim FilterWidthUpper(2 * 3 - 1)
                ReDim Reserved(2)
                ReDim Alarm(ALARM_PARA_VALMAX - 4)
                For i As Integer = 0 To Alarm.GetUpperBound(0)
                    ' Each alarm starts with the widest range the Single FLT_MAX bounds allow.
                    Alarm(i).LoValue = -FLT_MAX
                    Alarm(i).HiValue = FLT_MAX
                Next

                '初期値1ms,上位バイト0
                For i As Integer = 0 To FilterWidth.GetUpperBound(0)
                    FilterWidth(i) = 1
                    FilterWidthUpper(i) = 0
                Next
            End Sub
        End Structure
        <Serializable()> _
        Public Structure z2331Alarm
            Dim LoValue As Single
            Dim HiValue As Single
        End Structure
    End Class
#End Region

#Region "新2300電力モジュール用パラメータ/パラメータ設定"
    ''' <summary>
    ''' パラメータ設定保持用クラス
    ''' </summary>
    ''' <remarks>全てのパラメータを保持する</remarks>
    <Serializable()> _
    Public Class ClassPower
        Public Comment As String

        Public TokuP1P2P3 As Boolean                ' 特殊測定有効

        Public Wiring As Integer                    ' 配線方式
        Public Volt As Integer                      ' 入力レンジ
        Public Clamp As Integer                     ' クランプセンサ
        Public ZeroSuppressOff As Boolean           ' ゼロサプレックス

        Public Ct As Integer                        ' CT比
        Public Vt As Integer                        ' VT比

        Public moni_mode As Integer                 ' 平均化モード

        Public MaxInteg As Single                   ' 積算上限
        Public IntegResetTime As Date               ' 積算リセット時刻

        Public AlarmIandU As Boolean                ' 警報オプション
        Public TokuCurrOnly As Boolean              '電流測定モード

        Public FixedU As Single                     ' 定電力の電圧値
        Public FixedPF As Single                    ' 定電力の力率


        ''' <summary>
        ''' The defaults give 3P3W wiring (2), 100 V range (0), clamp code 2, CT and VT ratios of 1,
        ''' an integration limit of FLT_MAX, and a fixed-power setting of 100 V at power factor 1.
        ''' </summary>
        Public Sub New()
            Comment = SysDefine.GetDefaultModuleName(EnmModuleType.PW3360)
            TokuP1P2P3 = False

            Wiring = 2              ' 配線方式
            Volt = 0                ' 入力レンジ
            Clamp = 2               ' クランプセンサ
            ZeroSuppressOff = False

            Ct = 1                  ' CT比
            Vt = 1                  ' VT比

            moni_mode = 0           ' 平均化モード

            MaxInteg = FLT_MAX     ' 積算上限

            FixedU = 100 ' 定電力の電圧値
            FixedPF = 1.0F ' 定電力の力率
        End Sub

        ''' <summary>
        ''' インスタンスのクローン (オブジェクトのコピー) を作成する
        ''' </summary>
        ''' <returns>クローン</returns>
        Public Function Clone() As ClassPower
            ' MemberwiseClone copies each field. All fields are value types or an immutable
            ' String, so changing a field on the clone leaves the original unchanged.
            Return CType(Me.MemberwiseClone(), ClassPower)
        End Function

    End Class
#End Region
End Module
