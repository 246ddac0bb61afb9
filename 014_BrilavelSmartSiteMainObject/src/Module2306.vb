''' <summary>
''' Defines the settings and binary record layouts for an eight-channel measurement module. The
''' enums and RangeTOMeas translate a channel's range number into its measurement kind. ClassMulti
''' and its channel settings are the serializable form saved through StructSave2306. Class2300Multi
''' and Class2300MultiCH are fixed-layout records, identified by ClassID, that the Init functions
''' fill with defaults.
''' </summary>
Public Module Module2306

    Friend Const CH_COUNT_2306 As Integer = 8

    ''' <summary>
    ''' Indexed by RANGE_KIND value. For example, RANGE_5V is 9, and element 9 is 2, which is
    ''' MEAS_V. The five thermocouple ranges give 0, the two Pt ranges give 1, the four voltage
    ''' ranges give 2 and 30mA gives 3.
    ''' </summary>
    Friend RangeTOMeas() As Integer = {0, 0, 0, 0, 0, 1, 1, 2, 2, 2, 2, 3}

#Region "Enum"
    Friend Enum MEAS_KIND As Integer
        MEAS_TC = 0
        MEAS_PT
        MEAS_V
        MEAS_A
    End Enum

    ' フィルタ種類
    Friend Enum FILTER_KIND As Integer
        FILTER_OFF = 0  ' 無し
        FILTER_60Hz
        FILTER_50Hz
        FILTER_10Hz
    End Enum

    Friend Enum RANGE_KIND As Integer
        RANGE_K = 0
        RANGE_E
        RANGE_J
        RANGE_T
        RANGE_R
        RANGE_Pt100
        RANGE_JPt100
        RANGE_50mV
        RANGE_500mV
        RANGE_5V
        RANGE_50V
        RANGE_30mA
    End Enum

    Public Enum Multi_CH
        CH1
        CH2
        CH3
        CH4
        CH5
        CH6
        CH7
        CH8
    End Enum
#End Region


#Region "設定ファイル関連"
    <Serializable()> _
    Public Structure StructSave2306
        Public Identity As H2300.ClassModuleIdentity
        Public Record As H2300.ClassRecord
        Public Multi As ClassMulti
        Public MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
    End Structure
#End Region

    ' ##########################################################################
    ' [Class]
    Friend Class Class2306M
        Public M_Module As Class2300Multi
        ''' <summary>
        ''' An upper bound of CH_COUNT_2306 - 1 gives exactly eight channel slots, indexed 0 to 7.
        ''' </summary>
        Public M_Module_CH(CH_COUNT_2306 - 1) As Class2300MultiCH

    End Class


#Region "Class"
#Region "設定ファイル関連"
    <Serializable()> _
    Public Class ClassMulti
        Public Comment As String = ""
        Public filter As Integer
        ' [Dim]
        Public CHSetting(7) As Class2306CHSetting

        Sub New()
            Me.Comment = SysDefine.GetDefaultModuleName(15)
            For i As Integer = 0 To 7
                CHSetting(i) = New Class2306CHSetting
            Next
        End Sub

        ' ------------------------------------------------------------------------------
        '   機能:クローンを作成する
        ' ------------------------------------------------------------------------------
        Public Function Clone() As ClassMulti
            ' MemberwiseClone alone would leave the copy sharing the same CHSetting array and
            ' channel objects, so editing the clone would alter the original. The array and each
            ' entry are rebuilt below.
            Dim copy As ClassMulti = CType(Me.MemberwiseClone(), ClassMulti)

            If Me.CHSetting IsNot Nothing Then
                copy.CHSetting = New Class2306CHSetting(Me.CHSetting.Length - 1) {}
                For i As Integer = 0 To Me.CHSetting.Length - 1
                    Dim src As Class2306CHSetting = Me.CHSetting(i)
                    ' Entries that are Nothing stay Nothing in the copy.
                    If src IsNot Nothing Then
                        copy.CHSetting(i) = New Class2306CHSetting With { _
                            .CHComment = src.CHComment, _
                            .range = src.range, _
                            .standard_point_OUT = src.standard_point_OUT, _
                            .cutoff_detect_ON = src.cutoff_detect_ON, _
                            .ch_use = src.ch_use, _
                            .zero_suppress = src.zero_suppress}
                    End If
                Next
            End If

            Return copy

        End Function

        <Serializable()> _
        Public Class Class2306CHSetting
            Public CHComment As String = ""
            Public range As Integer
            Public standard_point_OUT As Integer
            Public cutoff_detect_ON As Integer
            Public ch_use As Integer
            Public zero_suppress As Integer
        End Class

    End Class
#End Region

#End Region

    ''' <summary>
    ''' Module defaults are the default module name and no filter, which is 0.
    ''' </summary>
    Friend Function InitClass2300Multi() As Class2300Multi
        Return New Class2300Multi With { _
            .Comment = SysDefine.GetDefaultModuleName(15), _
            .filter = FILTER_KIND.FILTER_OFF}
    End Function

    Friend Function InitClass2300MultiCH(ByVal CHIndex As Integer) As Class2300MultiCH
        ' Channel names are one-based, so CHIndex 0 gives "CH1".
        Dim ch As New Class2300MultiCH With {.Comment = "CH" & (CHIndex + 1).ToString}
        With ch
            ' Alarm and scale are fields rather than properties, so these member assignments
            ' change the structures stored in ch itself.
            .Alarm.HiValue = FLT_MAX
            .Alarm.LoValue = -FLT_MAX
            .scale_ON = 0
            .scale.A = 1.0F
            .scale.B = 0.0F
            .unit_str = ""
            ' 9 is RANGE_5V, which RangeTOMeas maps to MEAS_V.
            .range = 9
            .ch_use = 1
            .standard_point_OUT = 0
            .cutoff_detect_ON = 0
            .alarm_filter = 0
            .alarm_filter_upper = 0
            .alarm_mode = 0
            .zero_suppress = 0
        End With
        Return ch
    End Function


    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Class Class2300Multi
        Implements H2300.I2300ClassData

        ''' <summary>
        ''' ByValTStr with SizeConst 44 marshals Comment as a fixed 44-character block, followed by
        ''' the filter byte and three reserved bytes.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=44)> _
        Public Comment As String
        Public filter As Byte
        Public reserved1 As Byte
        Public reserved2 As Byte
        Public reserved3 As Byte

        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 158
            End Get
        End Property

        ''' <summary>
        ''' There is nothing to reorder here, because the only fields are a fixed string and single
        ''' bytes.
        ''' </summary>
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
        End Sub
    End Class


    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Class Class2300MultiCH
        Implements H2300.I2300ClassData
        ' +0 
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=44)> _
        Public Comment As String
        ' +44
        Public Alarm As z2306Alarm
        ' +52
        Public alarm_mode As Byte
        Public alarm_filter As Byte
        Public scale_ON As Byte
        Public scale_exp As Byte
        ' +56
        Public scale As z2306Scale
        ' +64
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=24)> _
        Public unit_str As String
        ' +88
        Public range As Byte
        Public standard_point_OUT As Byte
        Public cutoff_detect_ON As Byte
        Public ch_use As Byte
        Public zero_suppress As Byte
        Public alarm_filter_upper As Byte
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=22)> _
        Public reserved2(22) As Byte
        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 159
            End Get
        End Property

        ''' <summary>
        ''' Each of the four Single fields is passed to H2300.Conv4ByteEndian, and the 4-byte result
        ''' is written back over the same field; the string and byte fields need no conversion.
        ''' </summary>
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            Dim Value As Integer
            Value = H2300.Conv4ByteEndian(Alarm.HiValue)
            H2300.CopyMemory(Alarm.HiValue, Value, 4)
            Value = H2300.Conv4ByteEndian(Alarm.LoValue)
            H2300.CopyMemory(Alarm.LoValue, Value, 4)
            Value = H2300.Conv4ByteEndian(scale.A)
            H2300.CopyMemory(scale.A, Value, 4)
            Value = H2300.Conv4ByteEndian(scale.B)
            H2300.CopyMemory(scale.B, Value, 4)
        End Sub

        Public Structure z2306Alarm
            Public LoValue As Single
            Public HiValue As Single
        End Structure
        Public Structure z2306Scale
            Public A As Single
            Public B As Single
        End Structure
    End Class


End Module
