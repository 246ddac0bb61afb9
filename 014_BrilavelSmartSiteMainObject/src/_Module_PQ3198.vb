' Defines the settings layouts for a PQ3198 module, sized by the module-wide channel count
' mod_CH_COUNT_PQ3198. ClassPQ3198LowPower is a sequential-layout block for marshalling, with a
' ConvEndian step that reorders the bytes of its alarm and scale values. ClassLowPower_PQ3198
' resizes its inherited arrays to the same count, and StructSavePQ3198 bundles it with identity,
' record and member settings. Set the count before creating any of these objects, because each
' array is sized when its instance is built.
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization

Public Module _Module_PQ3198
    ''' <summary>
    ''' The arrays below are declared as (count - 1), so while this is 0 they are created empty.
    ''' </summary>
    Public Property mod_CH_COUNT_PQ3198 As Integer = 0

    <StructLayout(LayoutKind.Sequential)> _
    Public Class ClassPQ3198LowPower
        Implements H2300.I2300ClassData

        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return &H8D
            End Get
        End Property

        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            Dim lngValue As Integer
            Dim intIndex As Integer

            ' Scale uses the index taken from Alarm's bounds, so both arrays need the same length;
            ' with 4 channels the loop runs from 0 to 3.
            For intIndex = 0 To Alarm.GetUpperBound(0)
                ' CopyMemory writes the 4-byte Integer result back over the Single's own bytes,
                ' which reorders them without a numeric conversion.
                lngValue = H2300.Conv4ByteEndian(Alarm(intIndex).HiValue)
                H2300.CopyMemory(Alarm(intIndex).HiValue, lngValue, 4)

                lngValue = H2300.Conv4ByteEndian(Alarm(intIndex).LoValue)
                H2300.CopyMemory(Alarm(intIndex).LoValue, lngValue, 4)

                lngValue = H2300.Conv4ByteEndian(Scale(intIndex).A)
                H2300.CopyMemory(Scale(intIndex).A, lngValue, 4)

                lngValue = H2300.Conv4ByteEndian(Scale(intIndex).B)
                H2300.CopyMemory(Scale(intIndex).B, lngValue, 4)
            Next intIndex
        End Sub

        ''' <summary>
        ''' Marshals as a fixed 44-character buffer, so longer text is cut off.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=44)> _
        Public Comment As String
        Public Alarm(mod_CH_COUNT_PQ3198 - 1) As z230xAlarm
        Public alarm_mode(mod_CH_COUNT_PQ3198 - 1) As Byte
        Public alarm_out As Byte
        Public moni_mode As Byte
        Public Scale(mod_CH_COUNT_PQ3198 - 1) As z230xScale
        Public scale_exp(mod_CH_COUNT_PQ3198 - 1) As Byte
        Public ch_not_use(mod_CH_COUNT_PQ3198 - 1) As Byte
        Public Unit(mod_CH_COUNT_PQ3198 - 1) As z230xUnit
        Public ChComment(mod_CH_COUNT_PQ3198 - 1) As z230xChComment
        Public pt_type(mod_CH_COUNT_PQ3198 - 1) As Byte
        Public tc_type(mod_CH_COUNT_PQ3198 - 1) As Byte

        Public m_filter(mod_CH_COUNT_PQ3198 - 1) As Byte
        Public m_range(mod_CH_COUNT_PQ3198 - 1) As Byte
        Public alarm_filter(mod_CH_COUNT_PQ3198 - 1) As Byte
        Public threshold(mod_CH_COUNT_PQ3198 - 1) As Byte

        Public Structure z230xAlarm
            Public LoValue As Single
            Public HiValue As Single
        End Structure

        Public Structure z230xChComment
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=44)> _
            Public Text As String
        End Structure

        Public Structure z230xScale
            Public A As Single
            Public B As Single
        End Structure

        Public Structure z230xUnit
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=24)> _
            Public Text As String
        End Structure

    End Class

    <Serializable>
    Public Class ClassLowPower_PQ3198
        Inherits Module230x.ClassLowPower

        Public Sub New()
            ' Replaces the inherited arrays so they have one entry per channel, MaxInteg's each
            ' starting at 99999.
            ReDim pt_type(mod_CH_COUNT_PQ3198 - 1)
            ' ReDim without Preserve makes new arrays, so any earlier values are lost and each
            ' Byte entry starts at 0.
            ReDim tc_type(mod_CH_COUNT_PQ3198 - 1)

            ReDim m_filter(mod_CH_COUNT_PQ3198 - 1)
            ReDim m_range(mod_CH_COUNT_PQ3198 - 1)
            ReDim threshold(mod_CH_COUNT_PQ3198 - 1)

            ReDim MaxInteg(mod_CH_COUNT_PQ3198 - 1)
            For i As Integer = 0 To MaxInteg.GetUpperBound(0)
                MaxInteg(i) = 99999.0F
            Next
        End Sub
    End Class

    <Serializable> _
    Public Structure StructSavePQ3198
        Public Identity As H2300.ClassModuleIdentity
        Public Record As H2300.ClassRecord
        Public LowPower As ClassLowPower_PQ3198
        ''' <summary>
        ''' Stays Nothing until it is assigned, because this structure sets no initial value for it.
        ''' </summary>
        Public MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
    End Structure

End Module
