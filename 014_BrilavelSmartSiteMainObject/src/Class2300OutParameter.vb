' Holds one output channel's parameter record as a sequential-layout class, so the field order and
' sizes fix the byte layout of the record. The class reports a fixed class ID through the
' H2300.I2300ClassData interface. ConvEndian swaps the byte order of every multi-byte field in
' place. Compare decides whether two records hold the same settings, checking fields in a fixed
' order and stopping at the first difference.
Imports System.Runtime.InteropServices

Partial Module Module2342
    <StructLayout(LayoutKind.Sequential)> _
    Public Class Class2300OutParameter
        Implements H2300.I2300ClassData

        ''' <summary>
        ''' Marshalled as an inline buffer of 44 characters, so the string occupies a fixed slot in
        ''' the record rather than a pointer.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=44)> _
        Public Comment As String
        Public Use As Byte
        Public LogicActiveHi As Byte
        Public reserved1 As Byte
        Public reserved2 As Byte
        ''' <summary>
        ''' The thresholds start at the widest Single range, with the low value at Single.MinValue
        ''' and the high value at Single.MaxValue.
        ''' </summary>
        Public alarm_lo_value As Single = Single.MinValue
        Public alarm_hi_value As Single = Single.MaxValue
        Public alarm_out As Byte = 2
        Public alarm_watch As Byte
        Public alarm_watch_id As Byte = 1
        Public data_offset As Byte
        Public data_type As Byte
        Public watch_module As Byte
        Public pc_order As Byte
        Public and_or As Byte
        Public logic_comp_bit As Integer
        Public delay_time As UInt16
        Public filter_width As Byte = 1
        Public relate_ch As Byte
        Public reset_lock_use As Byte
        Public watch_classid As Byte = &H67
        Public filter_width_upper As Byte
        Public one_shot As Byte
        Public reserved8 As Byte
        Public reserved9 As Byte
        Public reserved10 As Byte
        Public reserved11 As Byte
        ''' <summary>
        ''' 2342 OUTクラスID
        ''' </summary>
        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 149
            End Get
        End Property
        ''' <summary>
        ''' クラスデータをエンディアン変換
        ''' </summary>
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian

            ' Conv4ByteEndian returns the swapped bits as an Integer, and CopyMemory writes those
            ' 4 bytes back into the Single field. This swaps the float's raw bytes instead of
            ' converting its numeric value.
            Dim tmp As Integer

            '4バイトデータ
            tmp = H2300.Conv4ByteEndian(Me.alarm_lo_value)
            H2300.CopyMemory(Me.alarm_lo_value, tmp, 4)
            tmp = H2300.Conv4ByteEndian(Me.alarm_hi_value)
            H2300.CopyMemory(Me.alarm_hi_value, tmp, 4)
            ' Integer fields take the swapped result directly, with no copy through tmp.
            Me.logic_comp_bit = H2300.Conv4ByteEndian(Me.logic_comp_bit)

            '2バイトデータ
            Me.delay_time = H2300.Conv2ByteEndian(Me.delay_time)

        End Sub

        ''' <summary>
        ''' Returns False at the first field that differs. Only fields that matter for the current
        ''' mode are compared. one_shot, filter_width_upper and the reserved bytes never affect the
        ''' result.
        ''' </summary>
        Public Function Compare(ByVal Dest As Class2300OutParameter, Optional ByVal fCheckOutValue As Boolean = True) As Boolean
            '設定値ベースの比較
            If Me.Use <> Dest.Use Then Return False
            If Me.Comment <> Dest.Comment Then Return False
            If Me.LogicActiveHi <> Dest.LogicActiveHi Then Return False
            If Me.reset_lock_use <> Dest.reset_lock_use Then Return False
            ' When Use is 0, only Use, Comment, LogicActiveHi and reset_lock_use are compared. For
            ' example, two unused channels with different thresholds still compare equal.
            If Me.Use = 0 Then Return True
            If Me.alarm_watch <> Dest.alarm_watch Then Return False

            '直接設定項目なのか
            If Me.alarm_watch = 0 Then
                If fCheckOutValue Then
                    If Me.pc_order <> Dest.pc_order Then Return False
                End If
            Else
                If Me.watch_module <> Dest.watch_module Then Return False
                If Me.alarm_watch_id <> Dest.alarm_watch_id Then Return False
                ' When watch_module is 10, watch_classid is ignored.
                If Me.watch_module <> 10 Then
                    If Me.watch_classid <> Dest.watch_classid Then Return False
                End If
                If Me.data_type <> Dest.data_type Then Return False
                If Me.data_offset <> Dest.data_offset Then Return False
                ' data_type 1 matches WATCH_TYPE_2341. It compares the logic_comp_bit mask. Every
                ' other type compares the Single low and high thresholds instead.
                If Me.data_type = 1 Then  '2341の1ビット
                    If Me.logic_comp_bit <> Dest.logic_comp_bit Then Return False
                Else
                    If Me.alarm_lo_value <> Dest.alarm_lo_value Then Return False
                    If Me.alarm_hi_value <> Dest.alarm_hi_value Then Return False
                End If
                If Me.alarm_out <> Dest.alarm_out Then Return False
                If Me.and_or <> Dest.and_or Then Return False
                If Me.delay_time <> Dest.delay_time Then Return False
                If Me.filter_width <> Dest.filter_width Then Return False
                If Me.relate_ch <> Dest.relate_ch Then Return False
            End If
            Return True
        End Function

    End Class

End Module
