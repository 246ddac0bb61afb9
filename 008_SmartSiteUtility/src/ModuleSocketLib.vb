' Implements a framed request/response protocol over a NetworkStream, plus a chunked file transfer
' built on it. Each frame is a two-byte big-endian total length, then the seven StructHead bytes,
' then the payload. SockSend writes one frame and SockReceive reads one, and both return False on
' any failure. SockSendFile and SockReceiveFile are the two ends of a file transfer. The sender
' first announces the file length, then the receiver pulls the data in chunks of at most
' MAX_BYTES, each request and reply carrying FileFlag 1 and a sequence number that wraps from 255
' to 0.
Imports Brilavel.SmartSite.Lib


Module ModuleSocketLib
    ''' <summary>
    ''' Frame overhead: two length bytes plus the seven StructHead fields.
    ''' </summary>
    Private Const HEAD_SIZE As Integer = 9
    ''' <summary>
    ''' Largest payload per file chunk; both file functions take the chunk count as the ceiling of
    ''' length / MAX_BYTES.
    ''' </summary>
    Private Const MAX_BYTES As Integer = 1024

    Public Enum EnumSscCmd As Byte
        ''' <summary>
        ''' 旧
        ''' </summary>
        MonitorVB6 = &H0
        Monitor = 10
        ListName = 11
        FileListModuleSettings = 12
        FileListLayout = 13
        GetFileModuleSettings = 14
        GetFileLayout = 15
    End Enum

    ''' <summary>
    ''' Field order is the byte order on the wire, so SockSend and SockReceive must change together
    ''' if a field is added.
    ''' </summary>
    Public Structure StructHead
        Public Cmd As EnumSscCmd
        Public Result As Byte
        Public Reserved1 As Byte
        Public Monitoring As Byte
        Public MonitorComID As Byte
        Public FileFlag As Byte
        Public SequenceNo As Byte
    End Structure

    ''' <summary>
    ''' データの送信
    ''' </summary>
    Public Function SockSend(ByVal ns As System.Net.Sockets.NetworkStream, ByRef Head As StructHead, ByVal SendData As Byte()) As Boolean
        Try
            ' Length includes the header: a 100-byte payload gives 109, sent as bytes 0x00 and
            ' 0x6D, high byte first.
            Dim Length As Integer = HEAD_SIZE
            If SendData IsNot Nothing Then
                Length += SendData.GetLength(0)
            End If
            Dim BufferStream As New System.IO.MemoryStream(Length)
            BufferStream.WriteByte(Length >> 8)
            BufferStream.WriteByte(Length Mod 256)
            BufferStream.WriteByte(Head.Cmd)
            BufferStream.WriteByte(Head.Result)
            BufferStream.WriteByte(Head.Reserved1)
            BufferStream.WriteByte(Head.Monitoring)
            BufferStream.WriteByte(Head.MonitorComID)
            BufferStream.WriteByte(Head.FileFlag)
            BufferStream.WriteByte(Head.SequenceNo)
            If Length > HEAD_SIZE Then
                BufferStream.Write(SendData, 0, SendData.GetLength(0))
            End If
            ' GetBuffer returns the stream's backing array, which can be longer than the data, so
            ' only Length bytes are written.
            ns.Write(BufferStream.GetBuffer(), 0, Length)
            Return True
        Catch ex As System.Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' データの受信
    ''' </summary>
    Public Function SockReceive(ByVal ns As System.Net.Sockets.NetworkStream, ByRef Head As StructHead, ByVal m As System.IO.MemoryStream) As Boolean
        Dim Buf As Byte() = Nothing
        Dim Result As Boolean
        Result = SockReceive(ns, Head, Buf)
        ' Buf is read only when the call succeeded, since on failure it may still be Nothing.
        If Result AndAlso Buf.GetLength(0) > 0 Then
            m.Write(Buf, 0, Buf.GetLength(0))
        End If
        Return Result
    End Function

    Public Function SockReceive(ByVal ns As System.Net.Sockets.NetworkStream, ByRef Head As StructHead, ByRef Buf As Byte()) As Boolean
        Dim Length As Integer
        Try
            Dim iResult As Integer = ns.ReadByte()
            ' -1 on the first byte means the peer closed the stream before a new frame began.
            If iResult = -1 Then Return False
            Length = iResult << 8
            Length = Length Or ns.ReadByte()

            ' A length below the header size cannot describe a valid frame.
            If Length < HEAD_SIZE Then Return False

            Length -= HEAD_SIZE

            Head.Cmd = ns.ReadByte()
            Head.Result = ns.ReadByte()
            Head.Reserved1 = ns.ReadByte()
            Head.Monitoring = ns.ReadByte()
            Head.MonitorComID = ns.ReadByte()
            Head.FileFlag = ns.ReadByte()
            Head.SequenceNo = ns.ReadByte()

            ' For an empty payload this yields a zero-length array rather than Nothing, so a
            ' successful call always leaves an array behind.
            ReDim Buf(0 To Length - 1)
            If Length = 0 Then Return True
            Dim j As Integer = 0
            ' Read may return fewer bytes than requested, so it repeats until the payload is
            ' complete; a 0 return means the stream ended mid-frame.
            While j <> Length
                Dim iResultN As Integer = ns.Read(Buf, j, Length - j)
                If iResultN = 0 Then Return False
                j += iResultN
            End While
            Return True
        Catch ex As System.Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' ファイルの送信
    ''' </summary>
    Public Function SockSendFile(ByVal ns As System.Net.Sockets.NetworkStream, ByVal Head As StructHead, ByVal SendData As Byte()) As Boolean
        Dim length As Integer = SendData.GetLength(0)
        Dim i As Integer
        Dim iMax As Integer
        ' Head is a copy, so setting Result here and overwriting Head in the loop do not affect
        ' the caller. Result 1 marks the length announcement that SockReceiveFile checks for.
        Head.Result = 1
        If Not SockSend(ns, Head, BitConverter.GetBytes(Brilavel.SmartSite.MainObject.H2300.Conv4ByteEndian(length))) Then Return False
        ' 受信
        If length = 0 Then Return True
        ' Example: 2500 bytes gives 2, plus 1 for the remainder, so 3 chunks of 1024, 1024 and 452
        ' bytes.
        iMax = length \ MAX_BYTES
        If (length Mod MAX_BYTES) <> 0 Then iMax += 1
        Dim Cmd As EnumSscCmd
        Dim SequenceNo As Byte = 0
        Cmd = Head.Cmd
        Dim EchoBack As Byte() = Nothing
        For i = 0 To iMax - 1
            ' A chunk is sent only in reply to a request whose Cmd, FileFlag and sequence number
            ' match the expected ones; any mismatch aborts the transfer.
            If Not SockReceive(ns, Head, EchoBack) Then Return False
            If Head.Cmd <> Cmd OrElse Head.FileFlag <> 1 OrElse SequenceNo <> Head.SequenceNo Then Return False
            Dim WriteLength As Integer
            If length > MAX_BYTES Then
                WriteLength = MAX_BYTES
            Else
                WriteLength = length
            End If
            Dim DataStream As New System.IO.MemoryStream(SendData, i * MAX_BYTES, WriteLength)
            ' The reply reuses the header just received, so it echoes the requester's FileFlag and
            ' sequence number.
            If Not SockSend(ns, Head, DataStream.ToArray) Then Return False
            length -= WriteLength
            If SequenceNo = Byte.MaxValue Then
                SequenceNo = 0
            Else
                SequenceNo += 1
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' ファイルの受信
    ''' </summary>
    ''' <param name="ns">モジュール通信接続用データストリーム</param>
    ''' <param name="sHead">送信するヘッダ情報構造体の内容</param>
    ''' <returns>MemoryStream</returns>
    Public Function SockReceiveFile(ByVal ns As System.Net.Sockets.NetworkStream, ByVal sHead As StructHead) As System.IO.MemoryStream
        Dim Head As StructHead
        Dim EchoBack As Byte() = Nothing
        ' The first frame must be the length announcement: Result 1, the same Cmd as sHead, and a
        ' four-byte payload.
        If Not SockReceive(ns, Head, EchoBack) Then Return Nothing
        If Head.Result <> 1 OrElse sHead.Cmd <> Head.Cmd OrElse EchoBack.GetLength(0) <> 4 Then Return Nothing
        Dim length As Integer = Brilavel.SmartSite.MainObject.H2300.ToInteger(EchoBack, 0, True)
        If length < 0 Then Return Nothing
        Dim iMax As Integer = length \ MAX_BYTES
        If (length Mod MAX_BYTES) <> 0 Then iMax += 1
        ' A zero length skips the loop and returns an empty stream. After the writes, the stream's
        ' Position is left at its end.
        Dim m As New System.IO.MemoryStream(4096)
        sHead.FileFlag = 1
        sHead.SequenceNo = 0
        For i As Integer = 0 To iMax - 1
            ' Each chunk is requested with an empty frame carrying the expected sequence number,
            ' and the reply must echo Cmd, FileFlag and that number.
            If Not SockSend(ns, sHead, Nothing) Then Return Nothing
            If Not SockReceive(ns, Head, EchoBack) Then Return Nothing
            If Head.Cmd <> sHead.Cmd OrElse Head.FileFlag <> sHead.FileFlag OrElse Head.SequenceNo <> sHead.SequenceNo Then
                Return Nothing
            Else
                Dim iLength As Integer = EchoBack.GetLength(0)
                ' Each reply chunk must hold between 1 and MAX_BYTES bytes.
                If iLength = 0 OrElse iLength > MAX_BYTES Then Return Nothing
                m.Write(EchoBack, 0, iLength)
                If sHead.SequenceNo = Byte.MaxValue Then
                    sHead.SequenceNo = 0
                Else
                    sHead.SequenceNo += 1
                End If
            End If
        Next
        ' The total received must equal the announced length, which catches a sender that split
        ' the data differently.
        If m.Length <> length Then Return Nothing

        Return m

    End Function

End Module
