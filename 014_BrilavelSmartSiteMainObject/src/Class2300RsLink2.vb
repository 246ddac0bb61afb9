' Internal fixed-layout record for command-list data, identified by class ID 153. ConvEndian swaps
' only the 16-bit CommandWait field, since every other field is a byte or a byte array.
Imports System.Runtime.InteropServices


Partial Module Module2343

#Region "内部用定義"
    <StructLayout(LayoutKind.Sequential)> _
    Friend Class Class2300RsLink2
        Implements H2300.I2300ClassData

        Public CommandCount As Byte
        Public Interval As Byte
        Public CommandWait As Short
        ''' <summary>
        ''' The inline array is COMMAND_LIST_MAX bytes long (600 + 100 = 700). Changing that
        ''' constant changes the record size.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=COMMAND_LIST_MAX)> _
        Public CommandList(COMMAND_LIST_MAX - 1) As Byte
        Public SeparateChar As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=11)> _
        Public Reserved(10) As Byte

        Public ReadOnly Property ClassID() As Byte Implements H2300.I2300ClassData.ClassID
            Get
                Return 153
            End Get
        End Property

        Public Sub ConvEndian() Implements H2300.I2300ClassData.ConvEndian

            Me.CommandWait = H2300.Conv2ByteEndian(Me.CommandWait)

        End Sub


    End Class

#End Region

End Module
