' Holds the per-channel settings for a PQ3100 low-power module. A shared channel count sizes every
' per-channel array in the two classes below, so it must be set before either class is created.
' ClassLowPower_PQ3100 extends a shared low-power settings class and is saved with identity,
' record and member settings in StructSavePQ3100. ClassPQ3100LowPower is a fixed-layout block
' whose Single fields can be byte-swapped through ConvEndian.
Option Strict On
Option Explicit On
Public Module _Module_PQ3100
    ''' <summary>
    ''' This value is read when each instance is constructed, so changing it later does not resize
    ''' arrays that already exist. With the default 0, every array gets upper bound -1 and is empty.
    ''' </summary>
    Public Property mod_CH_COUNT_PQ3100() As Integer
        Get
            Return mmod_CH_COUNT_PQ3100
        End Get
        Set(ByVal value As Integer)
            mmod_CH_COUNT_PQ3100 = value
        End Set
    End Property
    Private mmod_CH_COUNT_PQ3100 As Integer = 0

    <System.Serializable()> _
    Public Structure StructSavePQ3100
        Public Identity As H2300.ClassModuleIdentity
        Public Record As H2300.ClassRecord
        Public LowPower As _Module_PQ3100.ClassLowPower_PQ3100

        Public MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting

    End Structure

    <System.Serializable()> _
    Public Class ClassLowPower_PQ3100
        Inherits Module230x.ClassLowPower
        Public Sub New()
            MyBase.New()
            ' Replaces the base class arrays with ones of channel-count length; for example, a
            ' count of 4 gives indices 0 to 3.
            ReDim pt_type(mod_CH_COUNT_PQ3100 - 1)
            ReDim tc_type(mod_CH_COUNT_PQ3100 - 1)
            ReDim m_filter(mod_CH_COUNT_PQ3100 - 1)
            ReDim m_range(mod_CH_COUNT_PQ3100 - 1)
            ReDim threshold(mod_CH_COUNT_PQ3100 - 1)
            ReDim MaxInteg(mod_CH_COUNT_PQ3100 - 1)
            ' Every channel's MaxInteg starts at 99999; with zero channels the loop body never
            ' runs.
            For ii As Integer = 0 To MaxInteg.GetUpperBound(0)
                MaxInteg(ii) = 99999
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Sequential layout makes the order of the fields below the marshalled byte order, so
    ''' reordering or inserting fields changes the layout.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Class ClassPQ3100LowPower
        Implements H2300.I2300ClassData
        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return &H8D
            End Get
        End Property
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            '探したメンバーに関して全てエンディアン変換する
            Dim temp, ii As Integer
            ' Scale is indexed with Alarm's bound, which relies on both arrays being sized from
            ' the same channel count. Each Single is converted as 4 bytes into an Integer, and
            ' those bytes are then copied back over the field.
            For ii = 0 To Alarm.GetUpperBound(0)
                temp = H2300.Conv4ByteEndian(Alarm(ii).HiValue)
                H2300.CopyMemory(Alarm(ii).HiValue, temp, 4)
                temp = H2300.Conv4ByteEndian(Alarm(ii).LoValue)
                H2300.CopyMemory(Alarm(ii).LoValue, temp, 4)
                temp = H2300.Conv4ByteEndian(Scale(ii).A)
                H2300.CopyMemory(Scale(ii).A, temp, 4)
                temp = H2300.Conv4ByteEndian(Scale(ii).B)
                H2300.CopyMemory(Scale(ii).B, temp, 4)
            Next ii
        End Sub
        ''' <summary>
        ''' Marshalled as a fixed 44-character field.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs( _
            System.Runtime.InteropServices.UnmanagedType.ByValTStr, _
            SizeConst:=44)> _
        Public Comment As String
        Public Alarm(mod_CH_COUNT_PQ3100 - 1) As z230xAlarm
        ''' <summary>
        ''' Nested structure declarations take no space in the layout; only fields such as Alarm do.
        ''' </summary>
        Public Structure z230xAlarm
            Public LoValue As Single
            Public HiValue As Single
        End Structure
        Public alarm_mode(mod_CH_COUNT_PQ3100 - 1) As Byte
        Public alarm_out As Byte
        Public moni_mode As Byte
        Public Scale(mod_CH_COUNT_PQ3100 - 1) As z230xScale
        Public Structure z230xScale
            Public A As Single
            Public B As Single
        End Structure
        Public scale_exp(mod_CH_COUNT_PQ3100 - 1) As Byte
        Public ch_not_use(mod_CH_COUNT_PQ3100 - 1) As Byte
        Public Unit(mod_CH_COUNT_PQ3100 - 1) As z230xUnit
        Public Structure z230xUnit
            ''' <summary>
            ''' Marshalled as a fixed 24-character field for each channel.
            ''' </summary>
            <System.Runtime.InteropServices.MarshalAs( _
                System.Runtime.InteropServices.UnmanagedType.ByValTStr, _
                SizeConst:=24)> _
            Public Text As String
        End Structure
        Public ChComment(mod_CH_COUNT_PQ3100 - 1) As z230xChComment

        Public Structure z230xChComment
            <System.Runtime.InteropServices.MarshalAs( _
                System.Runtime.InteropServices.UnmanagedType.ByValTStr, _
                SizeConst:=44)> _
            Public Text As String
        End Structure

        Public pt_type(mod_CH_COUNT_PQ3100 - 1) As Byte
        Public tc_type(mod_CH_COUNT_PQ3100 - 1) As Byte
        Public m_filter(mod_CH_COUNT_PQ3100 - 1) As Byte
        Public m_range(mod_CH_COUNT_PQ3100 - 1) As Byte
        Public alarm_filter(mod_CH_COUNT_PQ3100 - 1) As Byte
        Public threshold(mod_CH_COUNT_PQ3100 - 1) As Byte

    End Class

End Module
