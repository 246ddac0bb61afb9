''' <summary>
''' Holds the shared channel count and the power logger's data types: the serializable save
''' structure, the PC-side settings class and the device packet class with class id &amp;H8D.
''' mod_CH_COUNT_PW3365 starts at 0 and sizes the per-channel arrays allocated when either class is
''' constructed, so callers set it before creating one; with 0, the arrays are empty.
''' ClassLowPower_PW3365 sets MaxInteg to 99999 for each channel. The packet's comments are
''' marshalled as fixed 44-character fields and its units as 24-character fields, and ConvEndian
''' changes nothing.
''' </summary>
Public Module _Module_PW3365
  Private mmod_CH_COUNT_PW3365 As Integer = 0
  Public Property mod_CH_COUNT_PW3365() As Integer
    Get
      Return mmod_CH_COUNT_PW3365
    End Get
    Set(ByVal value As Integer)
      mmod_CH_COUNT_PW3365 = value
    End Set
  End Property

  ''' <summary>
  ''' 以下パワーロガー
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()> Public Structure StructSavePW3365
    Public Identity As H2300.ClassModuleIdentity
    Public Record As H2300.ClassRecord
    Public LowPower As ClassLowPower_PW3365
    Public MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
  End Structure

  <Serializable()> Public Class ClassLowPower_PW3365
    Inherits Module230x.ClassLowPower

    Sub New()
      ReDim pt_type(mod_CH_COUNT_PW3365 - 1) : ReDim tc_type(mod_CH_COUNT_PW3365 - 1)
      ReDim m_filter(mod_CH_COUNT_PW3365 - 1) : ReDim m_range(mod_CH_COUNT_PW3365 - 1)
      ReDim threshold(mod_CH_COUNT_PW3365 - 1)

      ReDim MaxInteg(mod_CH_COUNT_PW3365 - 1)
      For ch As Integer = 0 To MaxInteg.GetUpperBound(0)
        MaxInteg(ch) = 99999
      Next
    End Sub
  End Class
  <Serializable()> Public Class ClassPW3365LowPower
    Implements H2300.I2300ClassData

    Public Structure zPW3365Alarm
      Public LoValue As Single
      Public HiValue As Single
    End Structure
    Public Structure zPW3365Scale
      Public A As Single
      Public B As Single
    End Structure
    Public Structure zPW3365Unit
      <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=24)> Public Text As String
    End Structure
    Public Structure zPW3365ChComment
      <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=44)> Public Text As String
    End Structure

    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=44)> Public Comment As String
    Public Alarm(mod_CH_COUNT_PW3365 - 1) As zPW3365Alarm
    Public alarm_mode(mod_CH_COUNT_PW3365 - 1) As Byte
    Public alarm_out As Byte
    Public moni_mode As Byte
    Public Scale(mod_CH_COUNT_PW3365 - 1) As zPW3365Scale
    Public scale_exp(mod_CH_COUNT_PW3365 - 1) As Byte
    Public ch_not_use(mod_CH_COUNT_PW3365 - 1) As Byte
    Public Unit(mod_CH_COUNT_PW3365 - 1) As zPW3365Unit
    Public ChComment(mod_CH_COUNT_PW3365 - 1) As zPW3365ChComment
    Public pt_type(mod_CH_COUNT_PW3365 - 1) As Byte
    Public tc_type(mod_CH_COUNT_PW3365 - 1) As Byte
    Public m_filter(mod_CH_COUNT_PW3365 - 1) As Byte
    Public m_range(mod_CH_COUNT_PW3365 - 1) As Byte
    Public alarm_filter(mod_CH_COUNT_PW3365 - 1) As Byte
    Public threshold(mod_CH_COUNT_PW3365 - 1) As Byte

    Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian

    End Sub

    Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
      Get
        Return &H8D
      End Get
    End Property
  End Class
End Module
