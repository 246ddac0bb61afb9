' Holds the module-wide channel count that sizes the per-channel arrays of the MR6000 device image
' and of the PC settings at construction. It also defines both classes and the structure used to
' serialize a module. The count is read only when an object is created, so it must be set before
' each image is built. Arrays in objects that already exist keep the length they were created
' with.
Imports Brilavel.SmartSite
Imports Brilavel.SmartSite.Lib.Lib2300

Public Module _Module_MR6000
    ''' <summary>
    ''' All MR6000 instances share this value, and each one sets it before creating an image.
    ''' </summary>
    Private mmod_CH_COUNT_MR6000 As Integer = 0
    Public Property mod_CH_COUNT_MR6000() As Integer
        Get
            Return mmod_CH_COUNT_MR6000
        End Get
        Set(ByVal Value As Integer)
            mmod_CH_COUNT_MR6000 = Value
        End Set
    End Property

#Region "２３０ｘ製レコーダ専用部"
    '-- データ構造体 --------------------------------------

    ''' <summary>
    ''' MR6000 記録設定
    ''' </summary>
    ''' <remarks></remarks>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Class ClassMR6000LowPower
        Implements H2300.I2300ClassData

        ''' <summary>
        ''' Marshalled as a fixed 44-character field inside the sequential layout.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, _
                        SizeConst:=44)> Public Comment As String    'MR6000にはコメントがある

        ''' <summary>
        ''' These arrays are sized when the object is created. A count of 0 produces empty arrays.
        ''' </summary>
        Public Alarm(mod_CH_COUNT_MR6000 - 1) As z230xAlarm
        Public alarm_mode(mod_CH_COUNT_MR6000 - 1) As Byte
        Public alarm_out As Byte
        Public moni_mode As Byte

        Public Scale(mod_CH_COUNT_MR6000 - 1) As z230xScale
        Public scale_exp(mod_CH_COUNT_MR6000 - 1) As Byte   ' MR6000にはないが変換プログラム上持っておく
        Public ch_not_use(mod_CH_COUNT_MR6000 - 1) As Byte
        Public Unit(mod_CH_COUNT_MR6000 - 1) As z230xUnit
        Public ChComment(mod_CH_COUNT_MR6000 - 1) As z230xChComment

        Public pt_type(mod_CH_COUNT_MR6000 - 1) As Byte
        Public tc_type(mod_CH_COUNT_MR6000 - 1) As Byte
        Public m_filter(mod_CH_COUNT_MR6000 - 1) As Byte
        Public m_range(mod_CH_COUNT_MR6000 - 1) As Byte
        Public alarm_filter(mod_CH_COUNT_MR6000 - 1) As Byte
        Public threshold(mod_CH_COUNT_MR6000 - 1) As Byte

        ''' <summary>
        ''' Matches the class ID listed by _GetListOfModuleSettingsCommand.
        ''' </summary>
        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 141
            End Get
        End Property

        Public Structure z230xAlarm
            Public LoValue As Single
            Public HiValue As Single
        End Structure
        Public Structure z230xScale
            Public A As Single
            Public B As Single
        End Structure
        Public Structure z230xUnit
            <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, _
                            SizeConst:=24)> Public Text As String
        End Structure

        Public Structure z230xChComment
            <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, _
                            SizeConst:=44)> Public Text As String
        End Structure

        'ビックエンディアン
        'リトルエンディアン
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            ' Only the four floats of each channel have their byte order swapped, so applying it
            ' twice restores the original values. The byte arrays and strings are not touched.
            Dim tmp As Integer
            For i As Integer = 0 To Me.Alarm.GetUpperBound(0)
                tmp = H2300.Conv4ByteEndian(Me.Alarm(i).HiValue)
                H2300.CopyMemory(Me.Alarm(i).HiValue, tmp, 4)
                tmp = H2300.Conv4ByteEndian(Me.Alarm(i).LoValue)
                H2300.CopyMemory(Me.Alarm(i).LoValue, tmp, 4)
                tmp = H2300.Conv4ByteEndian(Me.Scale(i).A)
                H2300.CopyMemory(Me.Scale(i).A, tmp, 4)
                tmp = H2300.Conv4ByteEndian(Me.Scale(i).B)
                H2300.CopyMemory(Me.Scale(i).B, tmp, 4)
            Next
        End Sub
    End Class

#Region "２Ｌレコーダ"
    ''' <summary>
    ''' MR6000 PC・Pocket用
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> Public Class ClassLowPower_MR6000
        Inherits Module230x.ClassLowPower

        ''' <summary>
        ''' Per-channel arrays are resized to the current count, and every maximum integration value
        ''' starts at 99999.
        ''' </summary>
        Sub New()
            ReDim pt_type(mod_CH_COUNT_MR6000 - 1)
            ReDim tc_type(mod_CH_COUNT_MR6000 - 1)
            ReDim m_filter(mod_CH_COUNT_MR6000 - 1)
            ReDim m_range(mod_CH_COUNT_MR6000 - 1)
            ReDim threshold(mod_CH_COUNT_MR6000 - 1)
            ReDim MaxInteg(mod_CH_COUNT_MR6000 - 1)
            For i As Integer = 0 To Me.MaxInteg.GetUpperBound(0)
                Me.MaxInteg(i) = 99999
            Next
        End Sub
    End Class

#End Region

#End Region

#Region "２Ｌレコーダ"
    ''' <summary>
    ''' セーブ用
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Structure StructSaveMR6000
        ''' <summary>
        ''' Serialized as one unit. LoadFile takes the channel count from the length of
        ''' MemberSetting.
        ''' </summary>
        Public Identity As H2300.ClassModuleIdentity
        Public Record As H2300.ClassRecord
        Public LowPower As ClassLowPower_MR6000
        Public MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
    End Structure
#End Region
End Module
