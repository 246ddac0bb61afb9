Imports System.Runtime.InteropServices

Public Module _Module_PW6001

    '------------------------------------------------------------
    'チャンネル数
    Private mmod_CH_COUNT_PW6001 As Integer = 0
    ''' <summary>
    ''' Read by the constructors of ClassPW6001LowPower and ClassLowPower_PW6001; at 0 they create
    ''' empty arrays.
    ''' </summary>
    Public Property mod_CH_COUNT_PW6001 As Integer
        Get
            Return mmod_CH_COUNT_PW6001
        End Get
        Set(ByVal value As Integer)
            mmod_CH_COUNT_PW6001 = value
        End Set
    End Property

    'PW6001
    <StructLayout(LayoutKind.Sequential)> _
    Public Class ClassPW6001LowPower
        Implements H2300.I2300ClassData

        Public Sub New()
            ' i is an upper bound, not a count: with mod_CH_COUNT_PW6001 = 4, i = 3 and each array
            ' gets indices 0 to 3. The arrays keep that size if the count changes later, so the
            ' count must be set before an instance is built.
            Dim i As Integer = mod_CH_COUNT_PW6001 - 1
            ' Comment, alarm_out and moni_mode are single values for the whole module, so they are
            ' not resized here.
            ReDim Alarm(i), alarm_mode(i), Scale(i), scale_exp(i), ch_not_use(i), Unit(i), ChComment(i), pt_type(i), tc_type(i), m_filter(i), m_range(i), alarm_filter(i), threshold(i)
        End Sub

        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                ' Every instance returns this same ID; it is fixed and not read from the data.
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
            ''' <summary>
            ''' In marshaled form each unit text occupies a fixed 24-character slot; ChComment below
            ''' uses 44.
            ''' </summary>
            <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=24)> _
            Public Text As String
        End Structure

        Public Structure z230xChComment
            <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=44)> _
            Public Text As String
        End Structure

        ''' <summary>
        ''' Only the Single fields need their byte order swapped; byte fields and strings are left
        ''' as they are.
        ''' </summary>
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian
            Dim tmp As Integer
            ' Scale is indexed with Alarm's bound, which works because the constructor gives both
            ' arrays the same length.
            For i As Integer = 0 To Alarm.GetUpperBound(0)
                ' The swapped bytes come back as an Integer, and copying its 4 bytes over the
                ' field keeps the raw bit pattern instead of converting the number to a float
                ' value.
                tmp = H2300.Conv4ByteEndian(Alarm(i).HiValue)
                H2300.CopyMemory(Alarm(i).HiValue, tmp, 4)

                tmp = H2300.Conv4ByteEndian(Alarm(i).LoValue)
                H2300.CopyMemory(Alarm(i).LoValue, tmp, 4)

                tmp = H2300.Conv4ByteEndian(Scale(i).A)
                H2300.CopyMemory(Scale(i).A, tmp, 4)

                tmp = H2300.Conv4ByteEndian(Scale(i).B)
                H2300.CopyMemory(Scale(i).B, tmp, 4)
            Next
        End Sub

        <MarshalAs(UnmanagedType.ByValTStr, Sizeconst:=44)> Public Comment As String         ' ,TAG,ｺﾒﾝﾄ
        Public Alarm() As z230xAlarm   ' ,ｱﾗｰﾑ設定
        Public alarm_mode() As Byte    ' ,ｱﾗｰﾑ種別設定 (0:しきい値 1:ΔV 最大振幅)
        Public alarm_out As Byte         ' ,アラーム出力
        Public moni_mode As Byte         ' ,測定量
        Public Scale() As z230xScale   ' ,ｽｹｰﾙ
        Public scale_exp() As Byte     ' ,ｽｹｰﾙ単位指数部
        Public ch_not_use() As Byte    ' ,測定しないch
        Public Unit() As z230xUnit     ' ,単位
        Public ChComment() As z230xChComment     ' コメント
        Public pt_type() As Byte       ' ,PT設定
        Public tc_type() As Byte       ' ,plug in CT設定（P.TrCT設定）
        Public m_filter() As Byte      '2304 3.4.8 ,フィルタ設定
        Public m_range() As Byte       ' ,測定レンジ
        Public alarm_filter() As Byte  ' ,アラームフィルタ設定
        Public threshold() As Byte     ' ,コンパレータ遅延時間?

    End Class

    <Serializable()> _
    Public Class ClassLowPower_PW6001
        Inherits Module230x.ClassLowPower

        Public Sub New()
            Dim i As Integer = mod_CH_COUNT_PW6001 - 1

            ' Only these five channel arrays and MaxInteg are sized in this constructor, from the
            ' same count that ClassPW6001LowPower uses.
            ReDim pt_type(i), tc_type(i), m_filter(i), m_range(i), threshold(i)
            ReDim MaxInteg(i)

            For j As Integer = 0 To MaxInteg.GetUpperBound(0)
                ' Every channel starts with a maximum integration value of 99999.
                MaxInteg(j) = 99999
            Next

        End Sub
    End Class

    ''' <summary>
    ''' Groups the module identity, record, low-power settings and per-member settings for
    ''' serialization; as a structure, its default value leaves LowPower and MemberSetting as
    ''' Nothing until they are assigned.
    ''' </summary>
    <Serializable()> _
    Public Structure StructSavePW6001
        Dim Identity As H2300.ClassModuleIdentity
        Dim Record As H2300.ClassRecord
        Dim LowPower As ClassLowPower_PW6001
        Dim MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
    End Structure


End Module
