''' <summary>
''' Holds the shared channel count and the data types of one recorder module: the wire-format block
''' exchanged with the device, the serializable PC-side low-power settings, and the structure
''' written to the settings file. Every per-channel array in ClassMR8875LowPower and
''' ClassLowPower_MR8875 is sized from mod_CH_COUNT_MR8875 when an instance is created, so the count
''' must be set first; at its initial 0 the arrays are empty. The wire block is laid out
''' sequentially with fixed 44-character comments and 24-character units and reports class ID 141;
''' ConvEndian byte-swaps the four Single fields of each channel. New PC-side settings start every
''' MaxInteg at 99999.
''' </summary>
Public Module _Module_MR8875
    Private mmod_CH_COUNT_MR8875 As Integer = 0

    Public Property mod_CH_COUNT_MR8875() As Integer
        Get
            Return mmod_CH_COUNT_MR8875
        End Get
        Set(value As Integer)
            mmod_CH_COUNT_MR8875 = value
        End Set
    End Property

    <System.Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Class ClassMR8875LowPower
        Implements H2300.I2300ClassData
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=44)> _
        Public Comment As String
        Public Structure z230xAlarm
            Public LoValue As Single
            Public HiValue As Single
        End Structure
        Public Alarm(mod_CH_COUNT_MR8875 - 1) As z230xAlarm
        Public alarm_mode(mod_CH_COUNT_MR8875 - 1) As Byte
        Public alarm_out As Byte
        '2元表示、積算表示、履歴リセット時間同期用
        Public moni_mode As Byte
        Public Structure z230xScale
            Public A As Single
            Public B As Single
        End Structure
        Public Scale(mod_CH_COUNT_MR8875 - 1) As z230xScale
        Public scale_exp(mod_CH_COUNT_MR8875 - 1) As Byte
        Public ch_not_use(mod_CH_COUNT_MR8875 - 1) As Byte
        <System.Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)> _
        Public Structure z230xUnit
            <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=24)> _
            Public Text As String
        End Structure
        Public Unit(mod_CH_COUNT_MR8875 - 1) As z230xUnit
        <System.Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)> _
        Public Structure z230xChComment
            <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=44)> _
            Public Text As String
        End Structure
        Public ChComment(mod_CH_COUNT_MR8875 - 1) As z230xChComment
        Public pt_type(mod_CH_COUNT_MR8875 - 1) As Byte
        Public tc_type(mod_CH_COUNT_MR8875 - 1) As Byte
        ' ##MR7##
        Public m_filter(mod_CH_COUNT_MR8875 - 1) As Byte
        Public m_range(mod_CH_COUNT_MR8875 - 1) As Byte
        Public alarm_filter(mod_CH_COUNT_MR8875 - 1) As Byte
        Public threshold(mod_CH_COUNT_MR8875 - 1) As Byte
        ' ##MR7## Add End

        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 141
            End Get
        End Property

        Public Overloads Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            Dim l_tmp As Integer

            For i As Integer = 0 To Alarm.GetUpperBound(0)
                l_tmp = H2300.Conv4ByteEndian(Alarm(i).HiValue)
                H2300.CopyMemory(Alarm(i).HiValue, l_tmp, 4)

                l_tmp = H2300.Conv4ByteEndian(Alarm(i).LoValue)
                H2300.CopyMemory(Alarm(i).LoValue, l_tmp, 4)

                l_tmp = H2300.Conv4ByteEndian(Scale(i).A)
                H2300.CopyMemory(Scale(i).A, l_tmp, 4)

                l_tmp = H2300.Conv4ByteEndian(Scale(i).B)
                H2300.CopyMemory(Scale(i).B, l_tmp, 4)

            Next

        End Sub

    End Class

    ''' <summary>
    ''' 保存用LowPower
    ''' </summary>
    <Serializable()> _
    Public Class ClassLowPower_MR8875
        Inherits Module230x.ClassLowPower

        Sub New()
            ReDim pt_type(mod_CH_COUNT_MR8875 - 1)
            ReDim tc_type(mod_CH_COUNT_MR8875 - 1)
            ReDim m_filter(mod_CH_COUNT_MR8875 - 1)
            ReDim m_range(mod_CH_COUNT_MR8875 - 1)
            ReDim threshold(mod_CH_COUNT_MR8875 - 1)
            ReDim MaxInteg(mod_CH_COUNT_MR8875 - 1)
            For i As Integer = 0 To MaxInteg.GetUpperBound(0)
                MaxInteg(i) = 99999.0F
            Next
        End Sub

    End Class

    ''' <summary>
    ''' ファイル保存データの実態
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Structure StructSaveMR8875
        Public Identity As H2300.ClassModuleIdentity
        Public Record As H2300.ClassRecord
        Public LowPower As ClassLowPower_MR8875
        Public MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
    End Structure

End Module
