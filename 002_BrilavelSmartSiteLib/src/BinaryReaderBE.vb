Option Strict On

Imports System.IO

''' <summary>
''' ビッグエンディアン(装置のバイナリデータ)で数値を読むBinaryReader。
''' </summary>
Public Class BinaryReaderBE
    Inherits BinaryReader

    Public Sub New(ByVal input As Stream)
        MyBase.New(input)
    End Sub

    ' Reads count bytes and turns them into little-endian order for BitConverter.
    Private Function ReadSwapped(ByVal count As Integer) As Byte()
        ' ReadBytes returns fewer bytes than asked at the end of the stream instead of throwing,
        ' so the length check turns a short read into the EndOfStreamException the base readers
        ' raise.
        Dim b As Byte() = MyBase.ReadBytes(count)
        If b.Length < count Then Throw New EndOfStreamException()
        ' The reversal relies on a little-endian host for BitConverter: for example, device bytes
        ' 00 00 01 02 become 02 01 00 00, and ReadInt32 gives 258.
        Array.Reverse(b)
        Return b
    End Function

    Public Overrides Function ReadInt16() As Short
        Return BitConverter.ToInt16(ReadSwapped(2), 0)
    End Function

    Public Overrides Function ReadInt32() As Integer
        Return BitConverter.ToInt32(ReadSwapped(4), 0)
    End Function

    Public Overrides Function ReadUInt32() As UInteger
        Return BitConverter.ToUInt32(ReadSwapped(4), 0)
    End Function

    Public Overrides Function ReadSingle() As Single
        Return BitConverter.ToSingle(ReadSwapped(4), 0)
    End Function

End Class

''' <summary>
''' ビッグエンディアンで数値を書くBinaryWriter。
''' </summary>
Public Class BinaryWriterBE
    Inherits BinaryWriter

    Public Sub New(ByVal output As Stream)
        MyBase.New(output)
    End Sub

    Public Overrides Sub Write(ByVal value As Short)
        ' GetBytes gives the host order, so the reversal writes the high byte first; for example,
        ' 258 is written as 01 02. Only the Short overload is overridden, so the other Write
        ' overloads keep the base order.
        Dim b As Byte() = BitConverter.GetBytes(value)
        Array.Reverse(b)
        MyBase.Write(b)
    End Sub

End Class
