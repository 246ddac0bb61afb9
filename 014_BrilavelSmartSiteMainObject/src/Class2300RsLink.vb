' Holds a serial-link module's parameter record as a sequential-layout class with a fixed byte
' layout. The fixed string and array sizes set the record's length. ClassID reports 144, and
' ConvEndian swaps the byte order of the 16-bit fields in place.
Imports System.Runtime.InteropServices


Partial Module Module2343
    <StructLayout(LayoutKind.Sequential)> _
    Public Class Class2300RsLink
        Implements H2300.I2300ClassData

        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=44)> _
        Public Comment As String
        Public BaudRate As Byte
        Public Parity As Byte
        Public Length As Byte
        Public StopBit As Byte
        Public SendDelimiter As Byte
        Public ReceiveDelimiter As Byte
        Public TimeOut As UInt16
        Public ByteTimeOut As UInt16
        Public CommType As Byte
        Public InitCommandCount As Byte
        Public ModelType As Byte
        Public SaveMode As Byte
        Public Tag As Short
        ''' <summary>
        ''' Fixed inline array of 120 bytes (60 * 2). It is always marshalled at this full length.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=60 * 2)> _
        Public InitCommandList(60 * 2 - 1) As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=60)> _
        Public SettingData(59) As Byte

        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 144
            End Get
        End Property

        ''' <summary>
        ''' Swaps TimeOut, ByteTimeOut and Tag. The single bytes and the byte arrays have no byte
        ''' order to convert.
        ''' </summary>
        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian

            Me.TimeOut = H2300.Conv2ByteEndian(Me.TimeOut)
            Me.ByteTimeOut = H2300.Conv2ByteEndian(Me.ByteTimeOut)
            Me.Tag = H2300.Conv2ByteEndian(Me.Tag)

        End Sub


    End Class


End Module
