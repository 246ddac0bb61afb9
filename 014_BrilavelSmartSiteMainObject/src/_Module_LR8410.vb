' Defines a shared channel count and the LR8410 data types built around it. A sequentially laid
' out class mirrors a fixed binary block of per-channel alarm, scale, unit, comment and setting
' values. A serializable settings class derives from Module230x.ClassLowPower, and a structure
' bundles the items saved together. Every per-channel array takes its length from the count when
' an instance is created, so the count must be set before any of these objects are built.
Imports System.Runtime.InteropServices

Public Module _Module_LR8410
    ''' <summary>
    ''' Defaults to 1, so unless it is changed each per-channel array has a single element at index
    ''' 0.
    ''' </summary>
    Private mmod_CH_COUNT_LR8410 As Integer = 1
    Public Property mod_CH_COUNT_LR8410() As Integer
        Get
            Return mmod_CH_COUNT_LR8410
        End Get
        Set(ByVal value As Integer)
            mmod_CH_COUNT_LR8410 = value
        End Set
    End Property

    '==================================================================
    ' LOWIC Class
    '==================================================================
    <StructLayout(LayoutKind.Sequential)>
    Public Class ClassLR8410LowPower
        Implements H2300.I2300ClassData

        Public Structure z230xChComment
            ''' <summary>
            ''' ByValTStr with SizeConst marshals the text as a fixed 44-character inline field,
            ''' which keeps the offsets of later fields constant.
            ''' </summary>
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=44)>
            Public Text As String
        End Structure

        Public Structure z230xAlarm
            Public LoValue As Single
            Public HiValue As Single
        End Structure

        Public Structure z230xScale
            Public A As Single
            Public B As Single
        End Structure

        Public Structure z230xUnit
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=24)>
            Public Text As String
        End Structure

        <System.Runtime.InteropServices.MarshalAs(
      System.Runtime.InteropServices.UnmanagedType.ByValTStr,
      sizeconst:=44)> Public Comment As String

        ''' <summary>
        ''' Array lengths are read from mod_CH_COUNT_LR8410 when the instance is created, so
        ''' changing the count later leaves existing instances at their old length.
        ''' </summary>
        Public Alarm(mod_CH_COUNT_LR8410 - 1) As z230xAlarm
        Public alarm_mode(mod_CH_COUNT_LR8410 - 1) As Byte
        Public alarm_out As Byte
        Public moni_mode As Byte
        Public Scale(mod_CH_COUNT_LR8410 - 1) As z230xScale
        Public scale_exp(mod_CH_COUNT_LR8410 - 1) As Byte
        Public ch_not_use(mod_CH_COUNT_LR8410 - 1) As Byte
        Public Unit(mod_CH_COUNT_LR8410 - 1) As z230xUnit
        Public ChComment(mod_CH_COUNT_LR8410 - 1) As z230xChComment
        Public pt_type(mod_CH_COUNT_LR8410 - 1) As Byte
        Public tc_type(mod_CH_COUNT_LR8410 - 1) As Byte
        Public m_filter(mod_CH_COUNT_LR8410 - 1) As Byte
        Public m_range(mod_CH_COUNT_LR8410 - 1) As Byte
        Public alarm_filter(mod_CH_COUNT_LR8410 - 1) As Byte
        Public threshold(mod_CH_COUNT_LR8410 - 1) As Byte

        ''' <summary>
        ''' The same constant is returned for every instance through I2300ClassData.
        ''' </summary>
        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 141
            End Get
        End Property

        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            Dim buf As Integer
            ' The loop runs over Alarm's bounds but also indexes Scale with the same ch, which
            ' relies on both arrays having been sized from the same channel count.
            For ch As Integer = 0 To Me.Alarm.GetUpperBound(0)
                ' Each Single is passed through Conv4ByteEndian, and the 4-byte result is copied
                ' back over the same field, converting it in place; LoValue, A and B are handled
                ' the same way.
                buf = H2300.Conv4ByteEndian(Me.Alarm(ch).HiValue)
                H2300.CopyMemory(Me.Alarm(ch).HiValue, buf, 4)

                buf = H2300.Conv4ByteEndian(Me.Alarm(ch).LoValue)
                H2300.CopyMemory(Me.Alarm(ch).LoValue, buf, 4)

                buf = H2300.Conv4ByteEndian(Me.Scale(ch).A)
                H2300.CopyMemory(Me.Scale(ch).A, buf, 4)

                buf = H2300.Conv4ByteEndian(Me.Scale(ch).B)
                H2300.CopyMemory(Me.Scale(ch).B, buf, 4)
            Next ch
        End Sub
    End Class

    '==================================================================
    ' Manager Class
    '==================================================================
    <Serializable()>
    Public Class ClassLowPower_LR8410
        Inherits Module230x.ClassLowPower

        Public Sub New()
            ' ReDim replaces the inherited arrays with new default-valued ones sized to the
            ' current count; for example, a count of 4 gives indices 0 to 3.
            ReDim pt_type(mod_CH_COUNT_LR8410 - 1)
            ReDim tc_type(mod_CH_COUNT_LR8410 - 1)
            ReDim m_filter(mod_CH_COUNT_LR8410 - 1)
            ReDim m_range(mod_CH_COUNT_LR8410 - 1)
            ReDim threshold(mod_CH_COUNT_LR8410 - 1)
            ReDim MaxInteg(mod_CH_COUNT_LR8410 - 1)
            ' Every channel's MaxInteg starts at 99999.0F rather than at the default left by
            ' ReDim.
            For ch As Integer = 0 To Me.MaxInteg.GetUpperBound(0)
                Me.MaxInteg(ch) = 99999.0F
            Next

        End Sub
    End Class

    ''' <summary>
    ''' Marked Serializable so a module's identity, record, low-power settings and member settings
    ''' can be serialized together.
    ''' </summary>
    <Serializable()>
    Public Structure StructSaveLR8410
        Public Identity As H2300.ClassModuleIdentity
        Public Record As H2300.ClassRecord
        Public LowPower As ClassLowPower_LR8410
        Public MemberSetting As ModuleMeasMember.ClassMeasMemberSetting()
    End Structure

End Module
