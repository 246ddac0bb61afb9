' Defines the LR8400 settings data, where a module-level channel count sets the length of every
' per-channel array in ClassLR8400LowPower and ClassLowPower_LR8400 at the moment each instance is
' built. ClassLR8400LowPower is a sequentially laid-out record with fixed-width strings, and its
' ConvEndian runs its single-precision alarm and scale values through H2300's byte-order
' conversion. StructSaveLR8400 groups identity, record, low-power settings and member settings
' into one serializable value. The count must be set before any of these objects is created.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports Brilavel.Hi2300Alarm
Imports Brilavel.Hi2300Alarm.H2300

Public Module _Module_LR8400

    ''' <summary>
    ''' With the starting value of 0, every array declared as (-1 + count) gets an upper bound of
    ''' -1, which means zero elements. Changing the count later does not resize arrays that already
    ''' exist.
    ''' </summary>
    Private mmod_CH_COUNT_LR8400 As Integer = 0
    Public Property mod_CH_COUNT_LR8400 As Integer
        Get
            Return mmod_CH_COUNT_LR8400
        End Get
        Set(value As Integer)
            mmod_CH_COUNT_LR8400 = value
        End Set
    End Property

    <StructLayout(LayoutKind.Sequential)>
    Public Class ClassLR8400LowPower
        Implements H2300.I2300ClassData

        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=44)>
        Public Comment As String
        ''' <summary>
        ''' Field initializers run once per instance, so with a count of 8 each of these arrays gets
        ''' indices 0 to 7.
        ''' </summary>
        Public Alarm(-1 + mod_CH_COUNT_LR8400) As z230xAlarm
        Public alarm_mode(-1 + mod_CH_COUNT_LR8400) As Byte
        Public alarm_out As Byte
        Public moni_mode As Byte
        Public Scale(-1 + mod_CH_COUNT_LR8400) As z230xScale
        Public scale_exp(-1 + mod_CH_COUNT_LR8400) As Byte
        Public ch_not_use(-1 + mod_CH_COUNT_LR8400) As Byte
        Public Unit(-1 + mod_CH_COUNT_LR8400) As z230xUnit
        Public ChComment(-1 + mod_CH_COUNT_LR8400) As z230xChComment

        Public pt_type(-1 + mod_CH_COUNT_LR8400) As Byte
        Public tc_type(-1 + mod_CH_COUNT_LR8400) As Byte
        Public m_filter(-1 + mod_CH_COUNT_LR8400) As Byte
        Public m_range(-1 + mod_CH_COUNT_LR8400) As Byte
        Public alarm_filter(-1 + mod_CH_COUNT_LR8400) As Byte
        Public threshold(-1 + mod_CH_COUNT_LR8400) As Byte

        Public Structure z230xAlarm
            Public LoValue As Single
            Public HiValue As Single
        End Structure

        Public Structure z230xUnit
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=24)>
            Public Text As String
        End Structure


        Public Structure z230xScale
            Public A As Single
            Public B As Single
        End Structure


        Public Structure z230xChComment
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=44)>
            Public Text As String
        End Structure

        Public ReadOnly Property ClassID As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return &H8D
            End Get
        End Property

        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian

            Dim i As Integer, l As Integer
            ' Only Alarm's bound drives the loop, so Scale must be at least as long; both arrays
            ' come from the same count at construction. Each Single goes through an Integer and is
            ' copied back with CopyMemory, so its bits are reinterpreted rather than converted as
            ' a number.
            For i = 0 To Alarm.GetUpperBound(0)
                l = H2300.Conv4ByteEndian(Alarm(i).HiValue)
                H2300.CopyMemory(Alarm(i).HiValue, l, 4)

                l = H2300.Conv4ByteEndian(Alarm(i).LoValue)
                H2300.CopyMemory(Alarm(i).LoValue, l, 4)

                l = H2300.Conv4ByteEndian(Scale(i).A)
                H2300.CopyMemory(Scale(i).A, l, 4)
                l = H2300.Conv4ByteEndian(Scale(i).B)
                H2300.CopyMemory(Scale(i).B, l, 4)
            Next i
        End Sub
    End Class

    '低電力用設定
    <Serializable>
    Public Class ClassLowPower_LR8400
        Inherits Module230x.ClassLowPower

        Sub New()
            ReDim pt_type(-1 + mod_CH_COUNT_LR8400)
            ReDim tc_type(-1 + mod_CH_COUNT_LR8400)
            ReDim m_filter(-1 + mod_CH_COUNT_LR8400)
            ReDim m_range(-1 + mod_CH_COUNT_LR8400)
            ReDim threshold(-1 + mod_CH_COUNT_LR8400)
            ' Every channel's MaxInteg starts at 99999. With a count of 0, the ReDim gives an
            ' empty array and the loop below never runs.
            ReDim MaxInteg(-1 + mod_CH_COUNT_LR8400)
            For i As Integer = 0 To MaxInteg.GetUpperBound(0)
                MaxInteg(i) = 99999
            Next
        End Sub

    End Class

    '空データから復元する場合に使用する構造体
    <Serializable>
    Public Structure StructSaveLR8400
        Public Identity As H2300.ClassModuleIdentity
        Public Record As H2300.ClassRecord
        Public LowPower As ClassLowPower_LR8400
        Public MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
    End Structure

End Module
