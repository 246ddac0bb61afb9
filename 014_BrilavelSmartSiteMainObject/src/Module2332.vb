' Holds the fixed tables and data layouts for a 2332 module: alarm parameter codes, clamp lists,
' and per-wiring tables of parameter names, units and default digit counts. Every wiring-indexed
' function treats index 0 as its own 32-entry layout and shares one 21-entry layout between
' indexes 1 and 2. An index outside 0 to 2 fails a trace assertion and falls back to 0.
' Class2300PowerXch is the sequential byte block exchanged with the device, with ConvEndian
' swapping its multi-byte numbers. ClassPowerXch and StructSave2332 are the serializable copies
' used for settings and file storage.
Imports System.Runtime.InteropServices

Public Module Module2332

#Region "定数"

    ''' <summary>
    ''' The alarm parameter codes run from 10 to 19; OFFSET equals the first code, and VALMIN and
    ''' VALMAX bracket the whole range.
    ''' </summary>
    Public Const ALARM_PARA_PXCH_OFFSET As Short = 10
    Public Const ALARM_PARA_PXCH_P As Short = 10
    Public Const ALARM_PARA_PXCH_PF As Short = 11
    Public Const ALARM_PARA_PXCH_F As Short = 12
    Public Const ALARM_PARA_PXCH_Wh As Short = 13
    Public Const ALARM_PARA_PXCH_U As Short = 14
    Public Const ALARM_PARA_PXCH_I As Short = 15
    Public Const ALARM_PARA_PXCH_Q As Short = 16
    Public Const ALARM_PARA_PXCH_Wh_M As Short = 17
    Public Const ALARM_PARA_PXCH_reserve1 As Short = 18
    Public Const ALARM_PARA_PXCH_reserve2 As Short = 19
    Public Const ALARM_PARA_PXCH_VALMIN As Short = 10
    Public Const ALARM_PARA_PXCH_VALMAX As Short = 19

    ''' <summary>
    ''' Three indexes, 0 to 2, the same range as the three-element Clamp and Ct arrays below.
    ''' </summary>
    Public Const I_CH_I12 As Short = 0
    Public Const I_CH_I34 As Short = 1
    Public Const I_CH_I56 As Short = 2


#End Region

#Region "クランプ"

    ''' <summary>
    ''' The leak clamp values start at 100, and GetIndexOfClamp2332Leak subtracts this base to get a
    ''' table index.
    ''' </summary>
    Public Const CLAMP_9657_10_0dot2A As Short = 100
    Public Const CLAMP_9657_10_1A As Short = 101

    ''' <summary>
    ''' LeakClampString, LeakClampValue and LeakClampCt are parallel by index. Entry 2 reuses value
    ''' 100 with a CT of 4, so the clamp value alone cannot tell entries 0 and 2 apart.
    ''' </summary>
    Private LeakClampString() As String = {"9657-10 0.2A", _
                                            "9657-10 1A", _
                                            "9658 1A"}
    Private LeakClampValue() As Integer = {CLAMP_9657_10_0dot2A, _
                                            CLAMP_9657_10_1A, _
                                            CLAMP_9657_10_0dot2A}
    Private LeakClampCt() As Integer = {1, _
                                        1, _
                                        4}

#End Region

#Region "結線"

    ''' <summary>
    ''' 結線形態文字列配列を返します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Wir2332String() As String()
        Get
            ' A new array is built on each call from the resources, so the three strings match
            ' wiring indexes 0, 1 and 2 of the functions below.
            Return New String() {My.Resources.Res_Common.Res_Wiring1P2W, _
                                 My.Resources.Res_Common.Res_Wiring1P3W, _
                                 My.Resources.Res_Common.Res_Wiring3P3W}
        End Get
    End Property

#End Region

#Region "クランプ"

    ''' <summary>
    ''' クランプ種別文字列配列を返します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Clamp2332String() As String()
        Get
            ' Returns the same list as Clamp2331String, so the 2332 clamp choices always match the
            ' 2331 ones.
            Return Clamp2331String
        End Get
    End Property

    ''' <summary>
    ''' クランプ種別値配列を返します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Clamp2332Value() As Integer()
        Get
            Return Clamp2331Value
        End Get
    End Property

    ''' <summary>
    ''' Inverts the leak clamp tables. Clamp 100 with Ct 4 returns 2, Clamp 100 with Ct 1 returns 0,
    ''' and Clamp 101 returns 1. Any other clamp value returns its offset from 100 without a range
    ''' check.
    ''' </summary>
    Public Function GetIndexOfClamp2332Leak(ByVal Clamp As Integer, _
                                            ByVal Ct As Integer) As Integer
        If Clamp = CLAMP_9657_10_0dot2A And Ct = 4 Then
            Return 2
        End If
        Return Clamp - CLAMP_9657_10_0dot2A
    End Function

    ''' <summary>
    ''' 漏れ電流測定用クランプ名を返します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Clamp2332LeakString() As String()
        Get
            ' Returns the private array itself, so a caller that writes into it changes the table
            ' for every later caller.
            Return LeakClampString
        End Get
    End Property

    ''' <summary>
    ''' 漏れ電流測定用クランプ種別値を返します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Clamp2332LeakValue() As Integer()
        Get
            Return LeakClampValue
        End Get
    End Property

    ''' <summary>
    ''' The CT for each leak clamp entry, used with the clamp value to recover the entry index.
    ''' </summary>
    Public ReadOnly Property Clamp2332LeakCt() As Integer()
        Get
            Return LeakClampCt
        End Get
    End Property

#End Region

#Region "パラメータ数"

    ''' <summary>
    ''' 測定パラメータ数
    ''' </summary>
    ''' <param name="Wiring"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get2332MemberCount(ByVal Wiring As Integer) As Integer
        ' The counts equal the lengths of the name, unit and digit tables: 32 entries for wiring
        ' 0, and 21 for wirings 1 and 2.
        Dim MemberCount() As Integer = {32, 21, 21}
        ' An out-of-range wiring reports a failed assertion to the trace listeners, then carries
        ' on with wiring 0 rather than throwing.
        If Wiring < 0 OrElse Wiring > 2 Then
            System.Diagnostics.Trace.Assert(False)
            Wiring = 0
        End If
        Return MemberCount(Wiring)
    End Function

#End Region

#Region "パラメータ名"

    ''' <summary>
    ''' 測定パラメータ名を取得します
    ''' </summary>
    ''' <param name="Wiring">結線形態</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Get2332Name(ByVal Wiring As Integer) As String()
        ' Layout for wiring 0: one U, then six each of I, P, Q and PF, one FREQ and six Wh, for 32
        ' entries.
        Dim Name1() As String = {My.Resources.Res_Common.Res_U, _
                                 My.Resources.Res_Common.Res_I1, My.Resources.Res_Common.Res_I2, My.Resources.Res_Common.Res_I3, _
                                 My.Resources.Res_Common.Res_I4, My.Resources.Res_Common.Res_I5, My.Resources.Res_Common.Res_I6, _
                                 My.Resources.Res_Common.Res_P1, My.Resources.Res_Common.Res_P2, My.Resources.Res_Common.Res_P3, _
                                 My.Resources.Res_Common.Res_P4, My.Resources.Res_Common.Res_P5, My.Resources.Res_Common.Res_P6, _
                                 My.Resources.Res_Common.Res_Q1, My.Resources.Res_Common.Res_Q2, My.Resources.Res_Common.Res_Q3, _
                                 My.Resources.Res_Common.Res_Q4, My.Resources.Res_Common.Res_Q5, My.Resources.Res_Common.Res_Q6, _
                                 My.Resources.Res_Common.Res_PF1, My.Resources.Res_Common.Res_PF2, My.Resources.Res_Common.Res_PF3, _
                                 My.Resources.Res_Common.Res_PF4, My.Resources.Res_Common.Res_PF5, My.Resources.Res_Common.Res_PF6, _
                                 My.Resources.Res_Common.Res_FREQ, _
                                 My.Resources.Res_Common.Res_Wh1, My.Resources.Res_Common.Res_Wh2, My.Resources.Res_Common.Res_Wh3, My.Resources.Res_Common.Res_Wh4, My.Resources.Res_Common.Res_Wh5, My.Resources.Res_Common.Res_Wh6}
        ' Layout for wirings 1 and 2: U1 and U2, six I, three each of P, Q and PF, one FREQ and
        ' three Wh, for 21 entries.
        Dim Name2() As String = {My.Resources.Res_Common.Res_U1, My.Resources.Res_Common.Res_U2, _
                                 My.Resources.Res_Common.Res_I1, My.Resources.Res_Common.Res_I2, My.Resources.Res_Common.Res_I3, _
                                 My.Resources.Res_Common.Res_I4, My.Resources.Res_Common.Res_I5, My.Resources.Res_Common.Res_I6, _
                                 My.Resources.Res_Common.Res_P1, My.Resources.Res_Common.Res_P2, _
                                 My.Resources.Res_Common.Res_P3, _
                                 My.Resources.Res_Common.Res_Q1, My.Resources.Res_Common.Res_Q2, My.Resources.Res_Common.Res_Q3, _
                                 My.Resources.Res_Common.Res_PF1, My.Resources.Res_Common.Res_PF2, My.Resources.Res_Common.Res_PF3, _
                                 My.Resources.Res_Common.Res_FREQ, _
                                 My.Resources.Res_Common.Res_Wh1, My.Resources.Res_Common.Res_Wh2, My.Resources.Res_Common.Res_Wh3}
        If Wiring < 0 OrElse Wiring > 2 Then
            System.Diagnostics.Trace.Assert(False)
            Wiring = 0
        End If
        Select Case Wiring
            Case 0
                Return Name1
            Case Else
                Return Name2
        End Select
    End Function

    ''' <summary>
    ''' Copies the first Get2332MemberCount names into a new array, so the caller can edit it
    ''' without touching the tables. Because both counts equal the table lengths, every name is
    ''' copied; for example, wiring 1 gives 21 names. An invalid wiring fails the assertion in both
    ''' calls and yields the 32 names of wiring 0.
    ''' </summary>
    Public Function Get2332DefaultMemberName(ByVal Wiring As Integer) As String()
        Dim Name(Get2332MemberCount(Wiring) - 1) As String
        Dim Member() As String = Get2332Name(Wiring)
        For Ch As Integer = 0 To Name.GetUpperBound(0)
            Name(Ch) = Member(Ch)
        Next
        Return Name
    End Function

#End Region

#Region "単位"

    ''' <summary>
    ''' 単位（乗数を含まない）を取得します
    ''' </summary>
    ''' <param name="Wiring">結線</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get2332UnitWithoutExp(ByVal Wiring As Integer) As String()
        ' Units follow the same positions as the names; the six PF entries have an empty unit
        ' string.
        Dim Unit1() As String = {"V", "A", "A", "A", "A", "A", "A", _
                                 "W", "W", "W", "W", "W", "W", _
                                 "var", "var", "var", "var", "var", "var", _
                                 "", "", "", "", "", "", _
                                 "Hz", _
                                 "Wh", "Wh", "Wh", "Wh", "Wh", "Wh"}
        Dim Unit2() As String = {"V", "V", _
                                 "A", "A", "A", "A", "A", "A", _
                                 "W", "W", "W", _
                                 "var", "var", "var", _
                                 "", "", "", _
                                 "Hz", _
                                 "Wh", "Wh", "Wh"}
        If Wiring < 0 OrElse Wiring > 2 Then
            System.Diagnostics.Trace.Assert(False)
            Wiring = 0
        End If
        Select Case Wiring
            Case 0
                Return Unit1
            Case Else
                Return Unit2
        End Select
    End Function

#End Region

#Region "桁数"

    Public Function Get2332DefaultDgtNum(ByVal Wiring As Integer) As Integer()
        ' Every entry is -1 except the PF positions, which are 3, and the FREQ position, which is
        ' 2; the positions match the name tables.
        Dim DN1() As Integer = {-1, -1, -1, -1, -1, -1, -1, _
                                -1, -1, -1, -1, -1, -1, _
                                -1, -1, -1, -1, -1, -1, _
                                 3, 3, 3, 3, 3, 3, _
                                 2, _
                                -1, -1, -1, -1, -1, -1}
        Dim DN2() As Integer = {-1, -1, _
                                -1, -1, -1, -1, -1, -1, _
                                -1, -1, -1, _
                                -1, -1, -1, _
                                 3, 3, 3, _
                                 2, _
                                -1, -1, -1}
        If Wiring < 0 OrElse Wiring > 2 Then
            System.Diagnostics.Trace.Assert(False)
            Wiring = 0
        End If
        Select Case Wiring
            Case 0
                Return DN1
            Case Else
                Return DN2
        End Select
    End Function

#End Region

#Region "待機中通信"

    ''' <summary>
    ''' 待機中通信要求用クラス
    ''' </summary>
    ''' <remarks></remarks>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class Class2300PowerXch
        Implements H2300.I2300ClassData

        ''' <summary>
        ''' With sequential layout, field order and each SizeConst set the marshaled byte image, so
        ''' fields must not be reordered, added or resized without matching the device format.
        ''' Comment is marshaled as a fixed 44-character buffer.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=44)> _
        Public Comment As String

        ''' <summary>
        ''' Each VB array bound (7 here) is one less than its SizeConst, so the managed array length
        ''' and the marshaled element count agree.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)> _
        Public Alarm(7) As z2332Alarm
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)> _
        Public FilterWidth(7) As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)> _
        Public FilterWidthUpper(7) As Byte

        Public alarm_mode As Byte
        Public alarm_para As Byte
        Public alarm_out As Byte
        Public LeakModel As Byte
        Public Volt As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3)> _
        Public Clamp(2) As Byte
        Public ZeroSuppressOff As Byte
        Public moni_mode As Byte
        Public I_mode As Byte
        Public CtDecimal As Byte
        Public Wiring As Byte
        Public Circuit As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3)> _
        Public Ct(2) As Short
        Public Vt As Short
        Public AlarmEx As Byte  'AlarmExはシステム設定から設定に変更
        Public UseFilter As Byte
        ''' <summary>
        ''' The 14-byte PowerSaveItemType is embedded here, so its own field order is part of this
        ''' layout.
        ''' </summary>
        Public save_item As PowerSaveItemType
        Public d1 As Byte
        Public d2 As Byte
        ''' <summary>
        ''' FixedU and FixedPf are the only Single fields outside Alarm, and ConvEndian swaps both.
        ''' </summary>
        Public FixedU As Single
        Public FixedPf As Single
        Public d3 As Byte
        Public d4 As Byte
        Public d5 As Byte
        Public d6 As Byte

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=6)> _
        Public ChComment(5) As z2332ChComment

        ''' <summary>
        ''' Each alarm entry is a pair of Singles, 8 bytes in all, giving 64 bytes for the eight
        ''' entries.
        ''' </summary>
        Public Structure z2332Alarm
            Public LoValue As Single
            Public HiValue As Single
        End Structure

        Public Structure z2332ChComment
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=44)> _
            Public Text As String
        End Structure

        ''' <summary>
        ''' Every ChComment element gets an empty Text, so none is Nothing when the block is
        ''' marshaled; Comment is left unset.
        ''' </summary>
        Public Sub New()
            For ch As Integer = 0 To ChComment.GetUpperBound(0)
                ChComment(ch).Text = ""
            Next
        End Sub

#Region "クラスＩＤ"

        ''' <summary>
        ''' Fixed identifier this layout reports through I2300ClassData.
        ''' </summary>
        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 145
            End Get
        End Property

#End Region

#Region "エンディアン"

        ''' <summary>
        ''' 個別のエンディアン変換
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            ' The Single fields pass through the Integer TmpLong and are copied back with
            ' CopyMemory, so their raw four bytes are swapped rather than converted as a number.
            ' Byte fields and strings need no swap and are not touched.
            Dim TmpLong As Integer
            For Ch As Integer = 0 To Alarm.GetUpperBound(0)
                TmpLong = H2300.Conv4ByteEndian(Alarm(Ch).HiValue)
                H2300.CopyMemory(Alarm(Ch).HiValue, TmpLong, 4)
                TmpLong = H2300.Conv4ByteEndian(Alarm(Ch).LoValue)
                H2300.CopyMemory(Alarm(Ch).LoValue, TmpLong, 4)
            Next
            ' The three Ct shorts and Vt are the 2-byte fields that are swapped.
            For Ch As Integer = 0 To Ct.GetUpperBound(0)
                Ct(Ch) = H2300.Conv2ByteEndian(Ct(Ch))
            Next
            Vt = H2300.Conv2ByteEndian(Vt)
            TmpLong = H2300.Conv4ByteEndian(FixedU)
            H2300.CopyMemory(FixedU, TmpLong, 4)
            TmpLong = H2300.Conv4ByteEndian(FixedPf)
            H2300.CopyMemory(FixedPf, TmpLong, 4)
        End Sub

#End Region

    End Class

#End Region

#Region "設定値管理"

    ''' <summary>
    ''' Settings kept in program form, with Boolean and Integer fields in place of the device's
    ''' bytes; being Serializable, it can be stored with StructSave2332.
    ''' </summary>
    <Serializable()> _
    Public Class ClassPowerXch
        Public Comment As String
        'ケーブル結線（wiring）：　1P2W/1P3W/3P3W
        Public Wiring As Integer

        '回路（circuit）：　3P3W,3P3W3M,3V3A	６
        Public Circuit As Integer

        Public Volt As Integer
        'クランプ種別（clamp)
        Public Clamp(2) As Integer
        'ゼロサプレス（zerosup）：　On/Off
        Public ZeroSuppressOff As Boolean
        Public Ct(2) As Integer
        'PT（VT）（vt):　0.01?1000.00
        Public Vt As Integer
        'モニタ方法（moni_mode）：　有効平均/平均/ピークトゥピーク
        Public moni_mode As Integer
        Public MaxInteg As Single
        Public IntegResetTime As Date
        Public LeakModel As Boolean
        Public I_Mode As Boolean
        <Serializable()> _
        Public Structure StructSave
            Public Inst As Boolean
            Public Max As Boolean
            Public Min As Boolean
            Public Ave As Boolean
            Public U As Boolean
            Public I As Boolean
            Public P As Boolean
            Public Q As Boolean
            Public PF As Boolean
            Public Freq As Boolean
            Public Wh As Boolean
        End Structure
        Public CtDecimal As Integer
        Public FixedU As Single
        Public FixedPf As Single
        Public AlarmIandU As Boolean
        Public Save As StructSave

        ''' <summary>
        ''' The defaults give wiring 0, circuit 6, a CT of 1 and clamp 0 on all three channels, a
        ''' fixed U of 100 and a fixed PF of 1.
        ''' </summary>
        Public Sub New()
            Comment = SysDefine.GetDefaultModuleName(13)
            Wiring = 0
            Circuit = 6 '3V3Aのため　以降は固定
            Volt = 1
            For i As Integer = 0 To Clamp.GetUpperBound(0)
                Clamp(i) = 0
                Ct(i) = 1
            Next
            Vt = 1
            ZeroSuppressOff = False
            moni_mode = 0
            MaxInteg = FLT_MAX
            LeakModel = False
            I_Mode = False
            CtDecimal = 0
            FixedU = 100
            FixedPf = 1
            ' Max, Min and Ave are not set here, so they keep the structure default of False,
            ' along with the explicit False for Q.
            With Save
                .Inst = True
                .U = True
                .I = True
                .P = True
                .Q = False
                .PF = True
                .Freq = True
                .Wh = True
            End With
        End Sub

        ''' <summary>
        ''' MemberwiseClone copies every field, and only the Clamp and Ct arrays are cloned
        ''' separately. Save is a structure and the strings cannot be changed, so the copy shares no
        ''' state that can be changed through one object and seen in the other.
        ''' </summary>
        Public Function Clone() As ClassPowerXch
            Dim Copy As ClassPowerXch = DirectCast(Me.MemberwiseClone(), ClassPowerXch)
            If Clamp IsNot Nothing Then
                Copy.Clamp = DirectCast(Clamp.Clone(), Integer())
            End If
            If Ct IsNot Nothing Then
                Copy.Ct = DirectCast(Ct.Clone(), Integer())
            End If
            Return Copy
        End Function

    End Class

    ''' <summary>
    ''' 保存パラメータ管理用構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure PowerSaveItemType
        ''' <summary>
        ''' Each byte is one stored field of the embedded save_item block, so order and count must
        ''' match the device layout.
        ''' </summary>
        Public save_ave As Byte
        Public save_max As Byte
        Public save_min As Byte
        Public save_inst As Byte
        Public save_u As Byte
        Public save_i As Byte
        Public save_pow As Byte
        Public save_p As Byte
        Public save_q As Byte
        Public save_pf As Byte
        Public save_freq As Byte
        Public save_integ As Byte
        Public save_wh_p As Byte
        Public save_wh_m As Byte
    End Structure

    ''' <summary>
    ''' ファイル保存・読み込み用構造体
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Structure StructSave2332
        ''' <summary>
        ''' Bundles module identity, record settings, channel settings and member settings into one
        ''' serializable value for saving to and loading from files.
        ''' </summary>
        Public Identity As H2300.ClassModuleIdentity
        Public Record As H2300.ClassRecord
        Public PowerXch As ClassPowerXch
        Public MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
    End Structure

#End Region

End Module
