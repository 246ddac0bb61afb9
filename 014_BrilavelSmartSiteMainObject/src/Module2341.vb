Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.H2300

''' <summary>
''' Holds the device parameter blocks, user settings and save-file layout of the eight-channel logic
''' input module.
''' </summary>
Public Module Module2341

    Public Const CH_COUNT_2341 As Integer = 8
    Public Const ConstCHNumPerModule As Integer = CH_COUNT_2341
    ''' <summary>
    ''' Members without an explicit value continue from Off, so OnUnitSec=1, OnUnitMin=2 and
    ''' OnUnitHour=3. Err (-1) lies outside the values listed here.
    ''' </summary>
    Public Enum EnumOpeTimeMode
        Err = -1 '0 以外はIOデータ設定で使用
        Off = 0
        OnUnitSec     '時間単位の秒
        OnUnitMin     '時間単位の分
        OnUnitHour    '時間単位の時
    End Enum


#Region "IO"

    ''' <summary>
    ''' Sequential layout makes the field order the binary layout of the module block exchanged with
    ''' the device.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Class Class2300IoParameter
        Implements I2300ClassData

        ''' <summary>
        ''' Comment (Name of module)
        ''' </summary>
        ''' <remarks></remarks>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=44)> _
        Public Comment As String


        ''' <summary>
        ''' Number of channels
        ''' </summary>
        ''' <remarks></remarks>
        Public ch_number As Byte = CH_COUNT_2341


        ''' <summary>
        ''' Module ID 
        ''' </summary>
        ''' <remarks></remarks>
        Public ch_class_id As Byte = &H94


        ''' <summary>
        ''' Logic Logger。true=Logger mode, false=Memory Mode
        ''' </summary>
        ''' <remarks></remarks>
        Public LogicLogger As Byte


        ''' <summary>
        ''' Operating time mode。
        ''' </summary>
        ''' <remarks></remarks>
        Public OperatingTimeMode As Byte


        ''' <summary>
        ''' ModuleID
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property ClassID() As Byte Implements I2300ClassData.ClassID
            Get
                ' Reports &H93, not the &H94 held in ch_class_id. &H94 is the ClassID of
                ' Class2300InParameter.
                Return &H93
            End Get
        End Property

        ''' <summary>
        ''' Nothing to swap, because every field is a fixed-length string or a single byte.
        ''' </summary>
        Public Sub ConvEndian() Implements I2300ClassData.ConvEndian
        End Sub
    End Class

#End Region

#Region "In"

    ''' <summary>
    ''' Sequential layout makes the field order the binary layout of the input block.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Class Class2300InParameter
        Implements I2300ClassData

        ''' <summary>
        ''' Comment (Name of Module or CH)
        ''' </summary>
        ''' <remarks></remarks>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=44)> _
        Public Comment As String

        ''' <summary>
        ''' Setting of using in.  0:on/1:off 
        ''' </summary>
        ''' <remarks></remarks>
        Public Use As Byte

        ''' <summary>
        ''' Logic,true=High,false=Low
        ''' </summary>
        ''' <remarks></remarks>
        Public LogicHiActive As Byte

        ''' <summary>
        ''' value of setting that Operating end time is 0.
        ''' Operation switch is over from on>off.
        ''' </summary>
        ''' <remarks></remarks>
        Public OpeTimeResetMinute As Short

        ''' <summary>
        ''' value of reset counter. That value increases by resetting operating time.
        ''' </summary>
        ''' <remarks></remarks>
        Public OpeTimeReset As Byte

        Public reserved4 As Byte
        Public reserved5 As Byte
        Public reserved6 As Byte


        Public ReadOnly Property ClassID() As Byte Implements I2300ClassData.ClassID
            Get
                Return &H94
            End Get
        End Property

        ''' <summary>
        ''' OpeTimeResetMinute is the only multi-byte field. Any Short or Integer added to this
        ''' block must also be swapped here.
        ''' </summary>
        Public Sub ConvEndian() Implements I2300ClassData.ConvEndian
            OpeTimeResetMinute = Conv2ByteEndian(OpeTimeResetMinute)
        End Sub
    End Class
#End Region


#Region "Settting"

    ''' <summary>
    ''' Serializable so the class can be stored in StructSave2341.
    ''' </summary>
    <Serializable()> _
    Public Class ClassSetting2341

#Region "Setting variables and definition of setting structure"

        <Serializable()> _
        Public Structure StructCHSetting
            Public LogicActiveHi As Boolean
        End Structure

        Public Comment As String
        Public LogicLogger As Boolean
        Public OperatingTimeMode As Integer

        ''' <summary>
        ''' value that Start time is 0.
        ''' </summary>
        ''' <remarks></remarks>
        Public IsResetOperatingTime As Boolean

        ''' <summary>
        ''' Date and time that Start time is 0.
        ''' </summary>
        ''' <remarks></remarks>
        Public OperatingTimeResetTime As DateTime = DateTime.MinValue

        ''' <summary>
        ''' One entry per channel, CH_COUNT_2341 (8) in all.
        ''' </summary>
        Public CH(CH_COUNT_2341 - 1) As StructCHSetting
#End Region

        ''' <summary>
        ''' Only Comment is set here. The CH entries keep LogicActiveHi = False.
        ''' </summary>
        Public Sub New()
            Me.Comment = SysDefine.GetDefaultModuleName(10)

        End Sub


        ''' <summary>
        ''' MemberwiseClone alone would leave both objects sharing the CH array. StructCHSetting is
        ''' a value type, so cloning the array gives the copy its own channel values.
        ''' </summary>
        Public Function Clone() As ClassSetting2341
            Dim copy As ClassSetting2341 = CType(Me.MemberwiseClone(), ClassSetting2341)

            If CH IsNot Nothing Then
                copy.CH = CType(CH.Clone(), StructCHSetting())
            End If

            Return copy
        End Function

    End Class
#End Region


#Region "Save data structure setting"

    ''' <summary>
    ''' Layout of the saved file. Every member type must stay Serializable.
    ''' </summary>
    <Serializable()> _
    Public Structure StructSave2341
        Public Identity As ClassModuleIdentity
        Public Record As ClassRecord
        Public Setting2341 As ClassSetting2341
        Public MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
    End Structure

#End Region

End Module
