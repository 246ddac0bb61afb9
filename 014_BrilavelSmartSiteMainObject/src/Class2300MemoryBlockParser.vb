' Decodes stored memory blocks from a measurement module into measurement records or CSV rows.
' Each block starts with a 16-bit word, followed by records whose first word gives a byte count
' through GetDataCount; that count covers the record bytes after the word. The shared ReadOneBlock
' returns matching measurement records as a list. OutCSV opens a data file and a sibling alarm
' file, then feeds each stored block to the private ReadOneBlock, which writes measurement rows
' and passes alarm records to ReadOneBlockAlarm. The parsers log a parse exception and stop
' reading that block.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports System.IO


Public Class Class2300MemoryBlockParser
    ''' <summary>
    ''' Blocks given to the constructor and walked in order by OutCSV.
    ''' </summary>
    Private BlockList As List(Of MemoryStream)
    Private MeasModule As Class2300MeasModule

    Public Sub New(ByVal a_MeasModule As Class2300MeasModule, ByVal a_BlockList As List(Of MemoryStream))
        MeasModule = a_MeasModule
        BlockList = a_BlockList

    End Sub

    ''' <summary>
    ''' Header words of two forms hold a length: 0x5A in the high byte gives an 8-bit count (0x5A1C
    ''' gives 28), and 0xA4 in the top six bits gives a 10-bit count (0xA5FF gives 0x1FF, 511). Any
    ''' other word gives 0, which callers treat as the end of the block.
    ''' </summary>
    Private Shared Function GetDataCount(ByVal u16 As UInt16) As Integer
        If (u16 And &HFF00) = &H5A00 Then
            Return u16 And &HFF
        ElseIf (u16 And &HFC00) = &HA400 Then
            Return u16 And &H3FF
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' BlockSectNo receives the block's leading word. Only records with data type 0, the module's
    ''' record class and a time at or after GetTime become assemblies. On an exception the records
    ''' decoded so far are still returned.
    ''' </summary>
    Public Shared Function ReadOneBlock(ByVal MeasModule As Class2300MeasModule, ByVal Block As MemoryStream, ByVal GetTime As Integer, ByRef BlockSectNo As Integer) As List(Of H2300.ClassMeasAssmbly)
        Dim RetVal As New List(Of H2300.ClassMeasAssmbly)
        Dim ClassID As Byte
        ClassID = CByte(MeasModule.RecClassID(-1))
        Dim ModuleID As Integer
        ModuleID = MeasModule.ModuleID

        Dim MyParent As Class235x
        MyParent = MeasModule.Parent

        Dim br As New BinaryReaderBE(Block)

        Try
            BlockSectNo = br.ReadUInt16

            ' At least two bytes must remain so a header word can be read.
            Do While br.BaseStream.Position <= br.BaseStream.Length - 2
                Dim c As Integer

                c = GetDataCount(br.ReadUInt16)
                ' A count below 6 cannot hold the type, class and time fields, so parsing stops
                ' there.
                If c = 0 OrElse c < 6 Then Exit Do

                Dim DataType As Integer
                Dim tClassID As Integer
                Dim Time As Integer

                DataType = br.ReadByte
                tClassID = br.ReadByte
                Time = br.ReadInt32

                ' Leaves only the payload length. A record with an empty payload is dropped, and
                ' nothing more needs skipping.
                c = c - 6

                If c <> 0 Then
                    If DataType = 0 AndAlso Time >= GetTime AndAlso tClassID = ClassID Then
                        Dim ma As New H2300.ClassMeasAssmbly
                        ma.ClassID = ClassID
                        ma.ModuleID = ModuleID
                        ma.Time2300 = Time
                        MyParent.ConvMeasAssmbly(ma, br.ReadBytes(c), 0, c)
                        RetVal.Add(ma)
                    Else
                        ' Non-matching payloads are read and discarded so the stream stays aligned
                        ' on the next header.
                        br.ReadBytes(c)
                    End If
                End If

            Loop

        Catch ex As Exception
            ClassLog.OutLog("Class2300MemoryBlockParser.ReadOneBlock: " & ex.Message, 900)
        End Try
        Return RetVal

    End Function

    ''' <summary>
    ''' An empty block list returns before any file is created. Alarms go to
    ''' "&lt;name&gt;_alarm.csv" in the same directory. Errors are shown in a message box, and both
    ''' files are closed in Finally.
    ''' </summary>
    Public Sub OutCSV(ByVal FileName As String)
        If BlockList.Count = 0 Then Exit Sub

        Dim FileNo As Integer
        Dim AlarmFileNo As Integer
        Try
            FileNo = FreeFile()
            FileOpen(FileNo, FileName, OpenMode.Output)
            Dim AlarmFileName As String
            AlarmFileName = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(FileName), System.IO.Path.GetFileNameWithoutExtension(FileName) & "_alarm.csv")
            AlarmFileNo = FreeFile()
            FileOpen(AlarmFileNo, AlarmFileName, OpenMode.Output)
            For i As Integer = 0 To BlockList.Count - 1
                Me.ReadOneBlock(BlockList(i), FileNo, AlarmFileNo)
            Next
        Catch ex As Exception
            MsgBox(My.Resources.Res_H2300.Res_OutCSVError & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
        Finally
            FileClose(FileNo)
            FileClose(AlarmFileNo)
        End Try

    End Sub

    Private Sub ReadOneBlock(ByVal Block As MemoryStream, ByVal FileNo As Integer, ByVal AlarmFileNo As Integer)
        Dim br As New BinaryReaderBE(Block)
        ' A Static local keeps the last payload length between calls on this instance, so the
        ' check spans every block written. When the length changes, a blank line splits the rows
        ' into groups.
        Static bd As Integer = -1
        Dim ClassID As Byte
        Dim c As Integer

        Try
            ' The leading block word is not needed for CSV output.
            br.ReadUInt16()
            Do While br.BaseStream.Position <= br.BaseStream.Length - 2
                c = GetDataCount(br.ReadUInt16())
                If c = 0 Then
                    Exit Do
                End If
                ' This byte is the record's data type: 0 is a measurement and 1 is an alarm.
                ClassID = br.ReadByte
                If ClassID = 0 Then
                    Dim ma As New H2300.ClassMeasAssmbly
                    ma.ModuleID = MeasModule.ModuleID
                    ma.ClassID = br.ReadByte
                    ma.Time2300 = br.ReadInt32()
                    ' The record holds the type byte, the class byte, a 4-byte time and then the
                    ' payload, so the payload is c - 6 bytes.
                    c = c - 6
                    Class235x.ConvMeasAssmbly(MeasModule, ma, br.ReadBytes(c), 0, c)
                    If bd = -1 Then
                        bd = c
                    ElseIf bd <> c Then
                        PrintLine(FileNo, "")
                        bd = c
                    End If
                    Print(FileNo, Brilavel.SmartSite.Lib.ModuleString.getCEDateString(H2300.ToDate(ma.Time2300), True, True, True, True, "-") & "," & H2300.ToDate(ma.Time2300).ToString("HH:mm:ss"))
                    For j As Integer = 0 To ma.Meas.GetUpperBound(0)
                        Print(FileNo, "," & ma.Meas(j).ToString)
                    Next
                    PrintLine(FileNo, "")
                ElseIf ClassID = 1 Then
                    ReadOneBlockAlarm(c, br, AlarmFileNo)
                Else
                    ' The type byte is already consumed, so c - 1 bytes remain in the record.
                    br.BaseStream.Seek(c - 1, SeekOrigin.Current)
                End If
            Loop
        Catch ex As Exception
            ClassLog.OutLog("Class2300MemoryBlockParser.ReadOneBlock: " & ex.Message, 900)
        End Try

    End Sub

    ''' <summary>
    ''' The order matters: entries 0 to 6 are indexed both by alarm codes 20 to 26 minus 20 and by
    ''' the computed AlarmType 3 to 6.
    ''' </summary>
    Private Shared StrAlarmType As String() = {My.Resources.Res_H2300.Res_Blackout, My.Resources.Res_H2300.Res_Trigger, My.Resources.Res_H2300.Res_RecStart, My.Resources.Res_H2300.Res_OccurLo, My.Resources.Res_H2300.Res_RecoveryLo, My.Resources.Res_H2300.Res_OccurHi, My.Resources.Res_H2300.Res_RecoveryHi}

    ''' <summary>
    ''' Count is the record length, and the type byte has already been read, so Count - 1 bytes
    ''' remain. Only lengths 22 and 16 are decoded, and both paths consume exactly Count - 1 bytes.
    ''' One line is written as ms, date, time and the message.
    ''' </summary>
    Private Sub ReadOneBlockAlarm(ByVal Count As Integer, ByVal br As BinaryReaderBE, ByVal AlarmFileNo As Integer)
        Dim Time As Integer
        Dim ms As Integer
        Dim Msg As String = Nothing
        Dim IsStringAlarm As Boolean = False
        Select Case Count
            Case 22, 16
                If Count = 22 Then
                    Dim tmp As Integer
                    Dim tmp1 As Integer
                    tmp = br.ReadByte
                    Time = br.ReadInt32
                    ms = br.ReadInt32
                    br.ReadByte()
                    tmp1 = br.ReadByte
                    ' Codes 20 to 26 mark the message layout. In that layout the channel is the
                    ' low 7 bits plus one, and bit 7 of the first byte picks no value in place of
                    ' two floats.
                    If tmp1 >= 20 AndAlso tmp1 <= 26 Then
                        IsStringAlarm = True
                        Dim ch As Integer = (tmp And &H7F) + 1
                        Msg = "," & StrAlarmType(tmp1 - 20)
                        If tmp1 = 20 Then
                            br.ReadInt32()
                            Dim d As Date = H2300.ToDate(br.ReadInt32())
                            Msg &= "," & Brilavel.SmartSite.Lib.ModuleString.getCEDateString(d, True, True, True, True, "-") & " " & d.ToString("HH:mm:ss")
                        ElseIf tmp1 = 21 Then
                            br.ReadInt32()
                            br.ReadInt32()
                            Msg &= ",CH" & ch.ToString
                        Else
                            If tmp And &H80 Then
                                br.ReadInt32()
                                br.ReadInt32()
                                Msg &= ",CH" & ch.ToString
                            Else
                                Dim f1 As Single
                                Dim f2 As Single
                                f1 = br.ReadSingle
                                f2 = br.ReadSingle
                                ' The second float is written before the first.
                                Msg &= ",CH" & ch.ToString & "," & f2.ToString & "," & f1.ToString
                            End If
                        End If
                        ' This closes the 21 bytes: 11 header bytes, 8 value bytes and 2 trailing
                        ' bytes.
                        br.ReadInt16()
                    Else
                        ' Rewinds the 11 bytes read so the record is decoded again with the
                        ' shorter layout below.
                        br.BaseStream.Seek(-11, SeekOrigin.Current)
                    End If
                End If
                ' The shorter layout is channel byte, time, ms, flag byte, subtype byte and a
                ' 4-byte value, which is 15 bytes in all.
                If IsStringAlarm = False Then
                    Dim ch As Integer
                    ch = br.ReadByte + 1
                    Dim tmp As Integer
                    Dim tmp1 As Integer
                    Dim v As Integer
                    Dim i As Integer
                    Time = br.ReadInt32
                    ms = br.ReadInt32
                    tmp = br.ReadByte
                    tmp1 = br.ReadByte
                    v = br.ReadInt32()
                    If tmp And &H20 Then
                        If tmp1 = 1 Then
                            Msg &= My.Resources.Res_H2300.Res_Blackout2 & Brilavel.SmartSite.Lib.ModuleString.getCEDateString(H2300.ToDate(v), True, True, True, True, "-") & " " & H2300.ToDate(v).ToString("HH:mm:ss")
                        Else
                            Msg &= My.Resources.Res_H2300.Res_Error
                        End If
                    ElseIf tmp And &H10 Then
                        Msg &= My.Resources.Res_H2300.Res_ChangeIO
                        Dim IOBit As Integer = 2
                        For i = 0 To 7
                            ' Tests bit 1 of each 4-bit group, giving eight values from bits 1, 5,
                            ' 9 and so on up to bit 29.
                            If v And IOBit Then
                                Msg &= ",1"
                            Else
                                Msg &= ",0"
                            End If
                            v >>= 4
                        Next
                    Else
                        ' Re-reads the same 4 bytes as a Single for level alarms.
                        br.BaseStream.Seek(-4, SeekOrigin.Current)
                        Dim f As Single
                        Dim AlarmType As Integer
                        f = br.ReadSingle
                        ' Bit 6 selects the high pair, and a clear bit 7 selects recovery. For
                        ' example, flag 0xC0 gives index 5 (OccurHi), and 0x00 gives 4
                        ' (RecoveryLo).
                        AlarmType = 3
                        If tmp And &H40 Then
                            AlarmType += 2
                        End If
                        ' Not binds tighter than And here, so the test is true when bit 7 is
                        ' clear.
                        If Not tmp And &H80 Then
                            AlarmType += 1
                        End If
                        Msg &= "," & StrAlarmType(AlarmType) & ",CH" & ch.ToString & "," & f.ToString
                    End If
                    If Count = 22 Then
                        ' A 22-byte record reaches this layout only after the rewind, so 6
                        ' trailing bytes are skipped to reach 21.
                        br.BaseStream.Seek(6, SeekOrigin.Current)
                    End If
                End If
                PrintLine(AlarmFileNo, ms.ToString & "," & Brilavel.SmartSite.Lib.ModuleString.getCEDateString(H2300.ToDate(Time), True, True, True, True, "-") & H2300.ToDate(Time).ToString(",HH:mm:ss") & Msg)
            Case Else
                ' Records of any other length are skipped whole.
                br.BaseStream.Seek(Count - 1, SeekOrigin.Current)
        End Select

    End Sub
End Class
