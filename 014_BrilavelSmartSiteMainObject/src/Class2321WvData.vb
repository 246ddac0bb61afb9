' Converts between three forms of waveform data: binary 2321 wave files with a 2048-byte header of
' fixed-width Shift-JIS text fields followed by big-endian 12-bit samples, comma-text area files,
' and the in-memory Class2321ReadData. ReadWvData loads a wave file through ReadWaveData and
' derives scaled float values from the raw counts. WriteAreaFile writes text in the
' five-line-header layout that ReadAreaFile parses, and ReadAreaFile turns one chosen column back
' into clamped raw counts. MakeAreaFile runs ReadAreaFile for columns 2 and 3 and writes one wave
' file per column, using header offsets that match the ones ReadWvData reads.
Imports System.Text
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject.Module2321


Public Class Class2321WvData

    'FS = 1600 表示メモリ　－端から端－
    Private Const FULLSCALE_COUNT As Integer = 1600


    ''' <summary>
    ''' FileNameの2321WVファイルを読み込み、データを返す
    ''' </summary>
    Public Shared Function ReadWvData(ByVal memfileName As String) As Class2321ReadData
        ' The whole file is read into memory first, so a missing or unreadable file yields Nothing
        ' here, before any parsing starts.
        Dim myReader As BinaryReaderBE = ReadWaveData(memfileName)
        If myReader Is Nothing Then Return Nothing

        Dim readd As New Class2321ReadData

        With readd
            Try
                'サンプリング読み込み
                myReader.BaseStream.Position = &H90
                ' The sampling field is 12 bytes at &H90, and only the text before its first zero
                ' byte is used; if there is no zero byte, str stays empty.
                Dim temp() As Byte
                temp = myReader.ReadBytes(&HC)
                Dim enc As Encoding = Encoding.GetEncoding("shift_jis")
                Dim str As String = String.Empty
                For j As Integer = 0 To temp.Length - 1 Step +1
                    If temp(j) = CByte(0) Then
                        str = enc.GetString(temp, 0, j)
                        Exit For
                    End If
                Next
                .Sampling = Class2321.GetWVEnumSampling(str)
                'データ数
                myReader.BaseStream.Position = &H200
                ' Skips two 12-byte fields, so the data count is read from &H218.
                myReader.ReadBytes(2 * 12)
                temp = myReader.ReadBytes(&HC)

                str = enc.GetString(temp)
                .DataNum = str
                ' A count of zero or less sets the result to Nothing, and Exit Try jumps to
                ' Finally, so the function returns Nothing without showing a message.
                If .DataNum <= 0 Then
                    readd = Nothing
                    Exit Try
                End If

                ' From here the offsets are &H400 + 276 = &H514 for ScalingA, &H520 for ScalingB
                ' and, after skipping &H60 bytes, &H58C for the 108-byte ratio field.
                myReader.BaseStream.Position = &H400

                ' 未使用箇所読み込み
                myReader.ReadBytes(276)

                'ScalingA
                temp = myReader.ReadBytes(&HC)
                str = enc.GetString(temp)
                .ScalingA = str
                'ScalingB
                temp = myReader.ReadBytes(&HC)
                str = enc.GetString(temp)
                .ScalingB = str

                ' 未使用箇所読み込み
                myReader.ReadBytes(&H60)

                'ratio
                temp = myReader.ReadBytes(&H6C)

                str = enc.GetString(temp)
                .Ratio = str

                'データの読み込み
                myReader.BaseStream.Position = &H600
                ' 未使用箇所読み込み
                myReader.ReadBytes(512) '半角スペース512


                ReDim .DtList_s(.DataNum - 1)
                'データをshort読み込み
                For j As Integer = 0 To .DataNum - 1 Step +1
                    ' Each big-endian word is cut to its low 12 bits.
                    Dim sData As Int16 = myReader.ReadInt16 And &HFFF
                    '符号拡張
                    If sData And &H800 Then
                        ' If bit 11 is set, shifting left 4 and then arithmetically right 4 copies
                        ' the sign into the top bits; for example, &HFFF becomes &HFFF0 and then
                        ' -1, and &H800 becomes -2048, so every sample ends up in -2048..2047.
                        sData = (sData << 4) >> 4
                    End If

                    'データをshort読み込み
                    .DtList_s(j) = sData
                Next

            Catch e As Exception
                ' Any parse or conversion error shows the message and returns Nothing, and Finally
                ' still closes the reader.
                ModuleSystem.AppMsgBox(e.Message, MsgBoxStyle.OkOnly)
                Return Nothing
            Finally
                myReader.Close()
            End Try
        End With
        If Not (readd Is Nothing) Then
            'float
            With readd
                ' Float values are derived only when parsing succeeded: raw × ScalingA × Ratio +
                ' ScalingB. For example, raw 2047 with A = 1, Ratio 0.5 and B = 0 gives 1023.5.
                ReDim .DtList_f(.DataNum - 1)
                For i As Integer = 0 To .DtList_f.GetUpperBound(0) Step +1
                    .DtList_f(i) = (.DtList_s(i) * .ScalingA * .Ratio) + .ScalingB
                Next
            End With
        End If
        Return readd
    End Function
    ''' <summary>
    ''' 2321波形データをBinaryReaderBEで読み込む
    ''' </summary>
    Private Shared Function ReadWaveData(ByVal memfileName As String) As BinaryReaderBE

        ' バイナリリーダー初期化
        Dim memStream As System.IO.MemoryStream = Nothing

        ' バイナリリーダー初期化
        Try
            Dim locFileBytes As Byte() = IO.File.ReadAllBytes(memfileName)
            ' The stream wraps the loaded bytes read-only, so any I/O failure happens in this Try
            ' and is turned into Nothing.
            memStream = New IO.MemoryStream(locFileBytes, False)
        Catch e As Exception
            Return Nothing
        End Try
        Dim br As New BinaryReaderBE(memStream)
        Return br
    End Function


#Region "2321エリアファイル作成"

    ''' <summary>
    ''' Writes Shift-JIS text: two resource header lines, a comma line (count, Ratio × 1600,
    ''' ScalingA, ScalingB, sampling code, sampling name), a blank line, a third header, and then
    ''' one DtList_f value per line. On failure it shows a message and returns False.
    ''' </summary>
    Public Shared Function WriteAreaFile(ByVal FileName As String, ByVal d As Class2321ReadData) As Boolean
        Dim writer As System.IO.StreamWriter = Nothing
        Try
            writer = New System.IO.StreamWriter(FileName, False, System.Text.Encoding.GetEncoding("shift_jis"))
            writer.WriteLine(My.Resources.Res_Class2321.Res_WriteAreaFileStr1)
            writer.WriteLine(My.Resources.Res_Class2321.Res_WriteAreaFileStr2)
            'データ数とカンマの区切り
            writer.WriteLine(Join(New String() {d.DataNum.ToString, (d.Ratio * FULLSCALE_COUNT).ToString, d.ScalingA.ToString, d.ScalingB.ToString, CInt(d.Sampling).ToString, d.Sampling.ToString}, ","))
            writer.WriteLine()
            writer.WriteLine(My.Resources.Res_Class2321.Res_WriteAreaFileStr3)
            For i As Integer = 0 To d.DtList_f.GetUpperBound(0) Step +1
                writer.WriteLine(d.DtList_f(i).ToString)
            Next
        Catch e As Exception
            ModuleSystem.AppMsgBox(String.Format(My.Resources.Res_Class2321.Res_WriteAreaFileError, FileName) & vbCrLf & e.Message, MsgBoxStyle.Exclamation)
            Return False
        Finally
            ' Finally closes the writer on both the success path and the failure path.
            If writer IsNot Nothing Then
                writer.Close()
                writer.Dispose()
            End If
        End Try
        Return True

    End Function
    ''' <summary>AreafileまたWave.txtファイルを読み込む
    ''' </summary>
    ''' <param name="FileName">読み込むファイル名</param>
    ''' <param name="ColumnNo">読み込む位置(Lo=2 Hi=3)</param>
    ''' <param name="WarnList">エラーおよびワーニングメッセージ</param>
    Public Shared Function ReadAreaFile(ByVal FileName As String, ByVal ColumnNo As Integer, Optional ByVal WarnList As List(Of String) = Nothing) As Class2321ReadData
        '戻り値
        Dim d As Class2321ReadData

        'ファイル形式チェック
        If ColumnNo < 1 OrElse ColumnNo > 3 Then
            'Error 
            Return Nothing
        End If

        ' ColumnNo selects the comma field to read on each data line: 1 takes the first field, and
        ' 2 and 3 are the Lo and Hi columns used by MakeAreaFile.
        d = New Class2321ReadData


        'ファイルオープン
        Dim reader As StreamReaderEx = Nothing
        Try
            reader = New StreamReaderEx(FileName, System.Text.Encoding.GetEncoding("shift_jis"))
        Catch f As Exception
            'ファイル読み込みエラー
            If WarnList IsNot Nothing Then WarnList.Add("Error: File Read Error. " & FileName)
            ' An open failure is reported only through WarnList, and only when a list was passed
            ' in.
            Return Nothing
        End Try

        Try
            '1行目読み飛ばし
            reader.ReadLine()
            '2行目読み飛ばし
            reader.ReadLine()
            '3行目読み込み
            'データ数とカンマの区切り
            Dim str() As String = Split(reader.ReadLine, ",")
            ' At least five fields are needed; a sixth field, such as the sampling name
            ' WriteAreaFile writes, is ignored.
            If str.Length < 5 Then
                If WarnList IsNot Nothing Then WarnList.Add("Error: Line 2: Format Error")
                Return Nothing
            End If

            d.DataNum = CInt(str(0))
            d.Ratio = CInt(str(1)) / FULLSCALE_COUNT '1600はFS
            d.ScalingA = CSng(str(2))
            d.ScalingB = CSng(str(3))
            d.Sampling = CInt(str(4))
            '4行目補正係数とコメント
            reader.ReadLine()
            '5行目読み飛ばし
            reader.ReadLine()

            ReDim d.DtList_f(d.DataNum - 1)
            ReDim d.DtList_s(d.DataNum - 1)

            ' coef reverses ReadWvData's scaling, so raw = (value − ScalingB) / (ScalingA ×
            ' Ratio). For example, 1023.5 with B = 0, A = 1 and Ratio 0.5 gives 2047.
            Dim coef As Double = d.ScalingA * d.Ratio
            ' Turns the 1-based column number into a 0-based index for the Split result.
            ColumnNo = ColumnNo - 1

            For i As Integer = 0 To d.DataNum - 1 Step +1
                str = Split(reader.ReadLine, ",")
                ' A short line or an empty field stops the whole read with Nothing, not just that
                ' row.
                If str.GetUpperBound(0) < ColumnNo OrElse ModuleString.IsNullOrEmpty(str(ColumnNo)) Then
                    If WarnList IsNot Nothing Then WarnList.Add("Error: Line " & (i + 1 + 4).ToString & ": Column data is nothing.")
                    Return Nothing
                End If
                d.DtList_f(i) = CSng(str(ColumnNo))

                Dim wk As Double = ((d.DtList_f(i) - d.ScalingB) / coef)
                ' Clamps to the signed 12-bit range that ReadWvData decodes; out-of-range rows
                ' only add a warning and are kept at the limit.
                If wk > 2047 Then
                    wk = 2047
                    If WarnList IsNot Nothing Then WarnList.Add("Warning: Line " & (i + 1 + 4).ToString & ": Data over")
                ElseIf wk < -2048 Then
                    wk = -2048
                    If WarnList IsNot Nothing Then WarnList.Add("Warning: Line " & (i + 1 + 4).ToString & ": Data under")
                End If
                ' CShort rounds to the nearest integer, so 2046.5 becomes 2046 (rounding to even).
                d.DtList_s(i) = CShort(wk)
            Next
        Catch e As Exception
            ' Any conversion error (CInt, CSng, CShort) is reported with the reader's LineCount
            ' and gives Nothing.
            If WarnList IsNot Nothing Then WarnList.Add("Error: Line " & reader.LineCount.ToString & ": " & e.Message)
            Return Nothing
        Finally
            reader.Close()
            reader.Dispose()
        End Try
        Return d
    End Function

    ''' <summary>
    ''' エリアファイルより波形判定用ファイル(Lo/Hi)を作成
    ''' </summary>
    ''' <param name="FileName">読み込むエリアファイル</param>
    ''' <returns>成功時は読み込んだファイル名と作成したLo/Hiファイル名の配列。失敗時はNothing</returns>
    Public Shared Function MakeAreaFile(ByVal FileName As String) As String()
        ' The result holds the source name, then the Lo file, then the Hi file; the Lo file is
        ' written before Hi is attempted, so a Hi failure returns Nothing but leaves the Lo file
        ' on disk.
        Dim strArray(2) As String
        If ModuleString.IsNullOrEmpty(FileName) Then Return Nothing
        strArray(0) = FileName
        Dim ret As String = MakeAreaFile(FileName, 2)
        If ModuleString.IsNullOrEmpty(ret) Then Return Nothing
        strArray(1) = ret

        ret = MakeAreaFile(FileName, 3)
        If ModuleString.IsNullOrEmpty(ret) Then Return Nothing
        strArray(2) = ret

        Return strArray
    End Function


    ''' <summary>
    ''' Reads one column, builds the wave file in memory, and writes it next to the source; read and
    ''' write failures return an empty string, and write errors are logged with code 900.
    ''' </summary>
    Private Shared Function MakeAreaFile(ByVal FileName As String, ByVal ColumnNo As Integer) As String
        Dim real_file As String = String.Empty
        Dim ReadData As Class2321ReadData = Class2321WvData.ReadAreaFile(FileName, ColumnNo)

        If ReadData Is Nothing Then Return String.Empty

        real_file = Class2321WvData.GetFileNameForJudge(FileName, ColumnNo)

        ' The size is only an initial capacity; the header is actually 2048 bytes, and
        ' MemoryStream grows as needed.
        Dim Mem As New System.IO.MemoryStream(ReadData.DataNum * 2 + 1024)
        '波形データをオンメモリで作る。読込長×2 + 1024(ヘッダ長分)
        If Class2321WvData.MakeWvDataForJudge(Mem, ReadData, ColumnNo) = False Then Return String.Empty
        'ファイル書き込み
        Try
            My.Computer.FileSystem.WriteAllBytes(real_file, Mem.ToArray, False)
        Catch e As Exception
            ModuleSystem.ClassLog.OutLog("MakeWVFile: " & e.Message, 900)
            Return String.Empty
        End Try
        Return real_file
    End Function
    ''' <summary>
    ''' Every field is written at a fixed width, so the offsets line up with ReadWvData: sampling
    ''' text at &amp;H90, count at &amp;H218, ScalingA at &amp;H514, ScalingB at &amp;H520, ratio at
    ''' &amp;H58C, and samples at &amp;H800.
    ''' </summary>
    Private Shared Function MakeWvDataForJudge(ByRef Mem As System.IO.MemoryStream, ByVal d As Class2321ReadData, ByVal ColumnNo As Integer) As Boolean
        Dim tempString As String
        Dim tempShort As Short

        'ファイルを書き込む ★★★★★★　以降の書式は2321のファイル　－編集しない－　★★★★★★★★
        Dim myWriter As New BinaryWriterBE(Mem)

        AddString2WVFile(myWriter, "HW", 12)
        AddString2WVFile(myWriter, "4", 60)
        AddString2WVFile(myWriter, d.DataNum, 12)
        AddString2WVFile(myWriter, Now.ToString(ModuleString.getDateFormat(True, True, True, True, "-", False)), 12)
        tempString = Now.ToString("000000000")
        If Len(tempString) <= 9 Then
            tempString = Left(tempString, 4)
        Else
            tempString = "9999"
        End If
        AddString2WVFile(myWriter, Now.ToString("HH:mm:ss") & "." & tempString, 24)
        Dim wvSampling1 As String = Nothing
        Dim wvSampling2 As String = Nothing
        ' tempShort is written at offset 132, wvSampling2 at &H90 (where ReadWvData reads the
        ' sampling text), and wvSampling1 at 156, using the values they hold after this call.
        Class2321.GetWVSampling(CByte(d.Sampling), wvSampling1, wvSampling2, tempShort)
        AddString2WVFile(myWriter, CInt(tempShort), 12)
        AddString2WVFile(myWriter, wvSampling2, 12)
        AddString2WVFile(myWriter, wvSampling1, 60)
        ' Numbers are passed as text; 0 becomes "0", which is then zero-padded to 108 bytes.
        AddString2WVFile(myWriter, 0, 12 * 9)
        AddString2WVFile(myWriter, 1, 36)
        tempString = GetAreaCommentString(ColumnNo, 2)
        AddString2WVFile(myWriter, tempString, 60)
        AddString2WVFile(myWriter, (30000000).ToString("00000000"), 104)
        AddString2WVFile(myWriter, "HBA", 12)
        AddString2WVFile(myWriter, 1, 12)
        AddString2WVFile(myWriter, d.DataNum, 12)
        AddString2WVFile(myWriter, "4", 12)
        AddString2WVFile(myWriter, "", 48 + 416)
        AddString2WVFile(myWriter, "HC", 12)
        AddString2WVFile(myWriter, 1, 24)
        AddString2WVFile(myWriter, "12", 12)
        AddString2WVFile(myWriter, "", 12)
        AddString2WVFile(myWriter, "50", 144)

        tempString = GetAreaCommentString(ColumnNo, 1)
        AddString2WVFile(myWriter, tempString, 48)

        Dim scalingOnOff As String = String.Empty
        ' Writes "ON" only when ScalingA is exactly 1 and ScalingB exactly 0.
        scalingOnOff = GetScalingOnOff(d)
        AddString2WVFile(myWriter, scalingOnOff, 12)
        AddString2WVFile(myWriter, "", 12)
        AddString2WVFile(myWriter, d.ScalingA.ToString("0.0000E+00"), 12)
        AddString2WVFile(myWriter, d.ScalingB.ToString("0.0000E+00"), 60)
        AddString2WVFile(myWriter, "10", 12)
        AddString2WVFile(myWriter, "255 0 0", 36)
        AddString2WVFile(myWriter, d.Ratio.ToString("0.0000E+00"), 108)
        AddString2WVFile(myWriter, "A", 8)
        AddString2WVFile(myWriter, "HL", 60)
        AddString2WVFile(myWriter, 1, 12)

        tempString = ""
        For i As Integer = 0 To 3 Step +1
            tempString = tempString & "0"
        Next

        AddString2WVFile(myWriter, tempString, 72)
        AddString2WVFile(myWriter, "", 64 * 3)
        AddString2WVFile(myWriter, "", 176)

        ' データを書き込む
        For Each s As Short In d.DtList_s
            ' BinaryWriterBE writes big-endian words; because ReadAreaFile clamps values to
            ' -2048..2047, they survive ReadWvData's 12-bit mask unchanged.
            myWriter.Write(s)
        Next
        Return True
    End Function

#Region " Private "
    ''' <summary>ファイル書き込み文字列加工</summary>
    Private Shared Sub AddString2WVFile(ByVal Writer As BinaryWriterBE, ByVal strData As String, Optional ByVal fillLen As Short = 0)
        Dim sData As Byte()
        ' Encodes the text, then pads it with zero bytes or cuts it to exactly fillLen bytes; for
        ' example, "HW" with width 12 becomes H, W and ten zero bytes. A fillLen of 0 writes
        ' nothing.
        sData = System.Text.Encoding.GetEncoding("shift_jis").GetBytes(strData)
        If fillLen <> 0 Then
            ReDim Preserve sData(fillLen - 1)
        End If
        Writer.BaseStream.Write(sData, 0, fillLen)
    End Sub
    ''' <summary>読み込んだテキストファイルの原信号から波形判定用ファイル名を返す</summary>
    ''' <param name="FileName">読み込んだテキストファイルのフルパス</param>
    ''' <param name="ColumnNo">ファイルの列番号</param>
    Private Shared Function GetFileNameForJudge(ByVal FileName As String, ByVal ColumnNo As Integer) As String
        ' For example, C:\d\area.txt with column 2 gives C:\d\area_Lo.mem; columns other than 2
        ' and 3 give an empty string.
        If ModuleString.IsNullOrEmpty(FileName) Then Return String.Empty
        If ColumnNo < 2 OrElse ColumnNo > 3 Then Return String.Empty

        Dim ret As String = String.Empty
        If ColumnNo = 2 Then
            ret = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(FileName), System.IO.Path.GetFileNameWithoutExtension(FileName)) & "_Lo.mem"
        ElseIf ColumnNo = 3 Then
            ret = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(FileName), System.IO.Path.GetFileNameWithoutExtension(FileName)) & "_Hi.mem"
        End If
        Return ret
    End Function

    Private Shared Function GetScalingOnOff(ByVal d As Class2321ReadData) As String
        If (d.ScalingA = 1.0F And d.ScalingB = 0.0F) Then
            Return "ON"
        Else
            Return "OFF"
        End If
    End Function

    ''' <summary>
    ''' Mode 1 returns a fixed field name and mode 2 a resource comment for column 2 (Lo) or 3 (Hi);
    ''' any other combination returns an empty string.
    ''' </summary>
    Private Shared Function GetAreaCommentString(ByVal cn As Integer, ByVal mode As Integer) As String
        Dim ret As String = String.Empty
        Select Case mode
            Case 1
                If cn = 2 Then
                    ret = "AreaLoValue"
                ElseIf cn = 3 Then
                    ret = "AreaHiValue"
                End If
            Case 2
                If cn = 2 Then
                    ret = My.Resources.Res_Class2321.Res_AreaLoValComment
                ElseIf cn = 3 Then
                    ret = My.Resources.Res_Class2321.Res_AreaHiValComment
                End If
        End Select
        Return ret
    End Function

#End Region

#End Region

End Class
