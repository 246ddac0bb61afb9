''' <summary>
''' Defines constants and data types for 230x modules, which have CH_COUNT_230x channels each.
''' ClassLowPower holds per-channel measurement settings in ordinary arrays, and StructSave230x
''' groups it with identity, record and member settings for saving. Class2300LowPower mirrors a
''' fixed byte layout through sequential layout and MarshalAs sizes, implements
''' H2300.I2300ClassData, and converts its Single fields in place in ConvEndian. In both classes
''' every per-channel array is indexed by channel number, 0 to CH_COUNT_230x - 1.
''' </summary>
Public Module Module230x

    '230xの制約としてアラームがch数分しかない。

    Friend Const CH_COUNT_230x As Integer = 2

    ''' <summary>
    ''' Sensor type codes, stored per channel in pt_type and tc_type of both setting classes.
    ''' </summary>
    Public Const PT_TYPE_PT As Integer = 0
    Public Const PT_TYPE_JPT As Integer = 1
    Public Const TC_TYPE_K As Integer = 0
    Public Const TC_TYPE_E As Integer = 1
    Public Const TC_TYPE_J As Integer = 2
    Public Const TC_TYPE_T As Integer = 3
    Public Const TC_TYPE_R As Integer = 4

#Region " 2305 "

    ''' <summary>
    ''' Range codes for the 2305, stored per channel in m_range.
    ''' </summary>
    Public Const RANGE2305_CURR As Integer = 0
    Public Const RANGE2305_50mV As Integer = 1
    Public Const RANGE2305_500mV As Integer = 2
    Public Const RANGE2305_5V As Integer = 3
    Public Const RANGE2305_50V As Integer = 4

#End Region

#Region " 2306/54 加熱時間 "

    Public Const PREHEAT As Integer = 3

#End Region

#Region " 通信定義 "

#Region " 2306/54 "

#Region " 受信データ "

    ''' <summary>
    ''' Per-channel settings for a 230x module; each array has one element per channel, so index 1
    ''' is the second channel.
    ''' </summary>
    <Serializable()> _
    Public Class ClassLowPower
        
        Public Comment As String
        '２３０６には ref がない
        Public moni_mode As Integer
        Public RecUseMoniMode As Boolean

        Public MaxInteg(0 To CH_COUNT_230x - 1) As Single
        Public IntegResetTime As DateTime

        '省いた定数は共通
        Public pt_type(0 To CH_COUNT_230x - 1) As Integer
        Public heat_time As Integer
        Public tc_type(0 To CH_COUNT_230x - 1) As Integer
        Public m_filter(0 To CH_COUNT_230x - 1) As Integer
        Public m_range(0 To CH_COUNT_230x - 1) As Integer

        Public threshold(0 To CH_COUNT_230x - 1) As Integer

        Public preheat As Boolean
        Public Edge2304Hi2Lo As Boolean '負論理

        ''' <summary>
        ''' Each channel's MaxInteg starts at 99999; every other array starts at 0 by default.
        ''' </summary>
        Public Sub New()
            For ch As Integer = 0 To MaxInteg.GetUpperBound(0)
                MaxInteg(ch) = 99999
            Next
        End Sub

        ''' <summary>
        ''' Shadows hides any inherited Clone. MemberwiseClone copies fields shallowly, so each
        ''' array is then cloned to give the copy its own arrays; without this, setting m_range(0)
        ''' on the copy would also change the source. Comment and IntegResetTime need no copy, being
        ''' a String and a DateTime.
        ''' </summary>
        Public Overridable Shadows Function Clone() As ClassLowPower
            Dim cls As ClassLowPower = DirectCast(MemberwiseClone(), ClassLowPower)
            If MaxInteg IsNot Nothing Then cls.MaxInteg = DirectCast(MaxInteg.Clone(), Single())
            If pt_type IsNot Nothing Then cls.pt_type = DirectCast(pt_type.Clone(), Integer())
            If tc_type IsNot Nothing Then cls.tc_type = DirectCast(tc_type.Clone(), Integer())
            If m_filter IsNot Nothing Then cls.m_filter = DirectCast(m_filter.Clone(), Integer())
            If m_range IsNot Nothing Then cls.m_range = DirectCast(m_range.Clone(), Integer())
            If threshold IsNot Nothing Then cls.threshold = DirectCast(threshold.Clone(), Integer())
            Return cls
        End Function

    End Class
    ''' <summary>
    ''' Everything saved for one 230x module; as a structure, assigning it copies the four
    ''' references, not the objects they refer to.
    ''' </summary>
    <Serializable()> _
    Public Structure StructSave230x
        Public Identity As H2300.ClassModuleIdentity
        Public Record As H2300.ClassRecord
        Public LowPower As ClassLowPower
        Public MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
    End Structure

    ''' <summary>
    ''' Sequential layout plus MarshalAs sizes fix the marshalled image, so field order, array
    ''' lengths and string widths must stay as declared or every later offset and the total size
    ''' shift.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Class Class2300LowPower
        Implements H2300.I2300ClassData

        ''' <summary>
        ''' Fixed class identifier reported through I2300ClassData.
        ''' </summary>
        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 141
            End Get
        End Property

        ''' <summary>
        ''' For each channel, each 4-byte Single in Alarm and Scale goes through
        ''' H2300.Conv4ByteEndian, and the returned Integer is copied back over the same field with
        ''' CopyMemory, converting it in place; byte and string fields are left as they are.
        ''' </summary>
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            Dim v As Integer
            For i As Integer = 0 To Alarm.GetUpperBound(0)
                v = H2300.Conv4ByteEndian(Alarm(i).HiValue) : H2300.CopyMemory(Alarm(i).HiValue, v, 4)
                v = H2300.Conv4ByteEndian(Alarm(i).LoValue) : H2300.CopyMemory(Alarm(i).LoValue, v, 4)
                v = H2300.Conv4ByteEndian(Scale(i).A) : H2300.CopyMemory(Scale(i).A, v, 4)
                v = H2300.Conv4ByteEndian(Scale(i).B) : H2300.CopyMemory(Scale(i).B, v, 4)
            Next
        End Sub

        ''' <summary>
        ''' ByValTStr with SizeConst 44 reserves a fixed 44-character slot, and longer text is cut
        ''' to fit when marshalled.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=44)> Public Comment As String

        <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)> _
        Public Structure z230xAlarm
            Public LoValue As Single 'アラーム下限値
            Public HiValue As Single 'アラーム上限値
        End Structure
        ''' <summary>
        ''' Each SizeConst equals the declared array length, so the marshalled array holds exactly
        ''' one element per channel.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=CH_COUNT_230x)> Public Alarm(0 To CH_COUNT_230x - 1) As z230xAlarm
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=CH_COUNT_230x)> Public alarm_mode(0 To CH_COUNT_230x - 1) As Byte
        Public alarm_out As Byte
        Public moni_mode As Byte

        '今回は使用していないが、一応定義を作っておく
        <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)> _
        Public Structure z230xScale
            Public A As Single
            Public B As Single
        End Structure
        ''' <summary>
        ''' Scale is read and written only by ConvEndian in this class.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=CH_COUNT_230x)> Public Scale(0 To CH_COUNT_230x - 1) As z230xScale
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=CH_COUNT_230x)> Public scale_exp(0 To CH_COUNT_230x - 1) As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=CH_COUNT_230x)> Public ch_not_use(0 To CH_COUNT_230x - 1) As Byte
        <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)> _
        Public Structure z230xUnit
            ''' <summary>
            ''' Fixed 24-character slot per channel.
            ''' </summary>
            <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=24)> Public Text As String
        End Structure
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=CH_COUNT_230x)> Public Unit(0 To CH_COUNT_230x - 1) As z230xUnit
        <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)> _
        Public Structure z230xChComment
            <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=44)> Public Text As String
        End Structure
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=CH_COUNT_230x)> Public ChComment(0 To CH_COUNT_230x - 1) As z230xChComment

        '省いた定数は共通
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=CH_COUNT_230x)> Public pt_type(0 To CH_COUNT_230x - 1) As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=CH_COUNT_230x)> Public tc_type(0 To CH_COUNT_230x - 1) As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=CH_COUNT_230x)> Public m_filter(0 To CH_COUNT_230x - 1) As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=CH_COUNT_230x)> Public m_range(0 To CH_COUNT_230x - 1) As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=CH_COUNT_230x)> Public alarm_filter(0 To CH_COUNT_230x - 1) As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=CH_COUNT_230x)> Public threshold(0 To CH_COUNT_230x - 1) As Byte

    End Class

#End Region

#End Region

#End Region

End Module
