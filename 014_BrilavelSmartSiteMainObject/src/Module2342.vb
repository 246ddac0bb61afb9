' Defines the channel count for the eight-channel output module. It also defines numeric codes for
' the watched data types and the serializable save record that groups identity, record, settings
' and per-member settings.
Partial Public Module Module2342

    ''' <summary>
    ''' Sets the length of ClassSetting2342.CH (indices 0 to 7).
    ''' </summary>
    Public Const CH_COUNT_2342 As Integer = 8

    Public Const WATCH_TYPE_FLOAT As Short = 0
    ''' <summary>
    ''' Value 1 is the type that Class2300OutParameter.Compare treats as a bit mask rather than
    ''' low/high thresholds.
    ''' </summary>
    Public Const WATCH_TYPE_2341 As Short = 1
    Public Const WATCH_TYPE_BIT32 As Short = 2
    Public Const WATCH_TYPE_BIT16 As Short = 3
    Public Const WATCH_TYPE_BIT8 As Short = 4
    Public Const WATCH_TYPE_BYTE As Short = 5
    Public Const WATCH_TYPE_WORD As Short = 6
    Public Const WATCH_TYPE_LONG As Short = 7
    Public Const WATCH_TYPE_DOUBLE As Short = 8

    <Serializable()> _
    Public Structure StructSave2342
        Public Identity As H2300.ClassModuleIdentity
        Public Record As H2300.ClassRecord
        Public Setting2342 As ClassSetting2342
        Public MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
    End Structure

End Module
