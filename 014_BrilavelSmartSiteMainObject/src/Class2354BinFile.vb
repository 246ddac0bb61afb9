' Loads a binary measurement file into memory, parses its 96-byte header, and exports the records
' that follow as Shift-JIS CSV text with one timestamped row per record. The constructor calls
' ReadBINFileInfo, which fills BinInfo and works out RecordCount and MeasEndTime2300. The export
' methods then read from buf and BinInfo, so the constructor must have reported success first.
' SaveCsvFile either starts a new CSV with a header from GetCsvHeaderString or merges with an
' existing CSV, whose first and last row times come from the ReadStartStopTimeFromCsvFile helpers.
' It then picks a record writer by ClassID. Dispose empties buf and MMSetting.
Imports Brilavel.SmartSite.Lib
Imports System.IO
Imports System.Text

Friend Class Class2354BinFile

    'BINデータの先頭に格納される情報のバイト数
    Friend Const BIN_HEADER_BYTE As Long = &H60
    ''' <summary>
    ''' Channel index i is looked up as bit i Mod 8 of flag byte i \ 8 by the CSV writers.
    ''' </summary>
    Private Const BIN_ENABLED_INFO_NUM As Integer = 64
    Private Const BIN_DUMMY_BYTE As Integer = 12


    ''' <summary>
    ''' Overlays a Single and a UInteger on the same four bytes, so a word read as a float can be
    ''' tested bit by bit and flag words can be read as integers.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Explicit)> _
    Structure stMeasUnion
        <Runtime.InteropServices.FieldOffset(0)> Public fData As Single
        <Runtime.InteropServices.FieldOffset(0)> Public iData As UInteger
    End Structure

    ''' <summary>
    ''' Holds the header fields in file order. Init must run before filling it: it allocates both
    ''' arrays and sets MeasEndTime2300 and RecordCount to -1 as not-yet-known markers.
    ''' </summary>
    Private Structure stBinInfo
        Public Version As Short                             '版数
        Public MeasStartTime2300 As Integer                 '測定開始時間（2300時刻）
        Public MemberCount As Short                         '1レコードあたりの測定データ実体の数
        Public MeasIntervalSec As Short                     '測定間隔時間(秒)
        Public ComID As Short                               'ComID
        Public ModuleID As Short                            'モジュールID
        Public ModuleType As Short                          'モジュールタイプ
        Public ClassID As Short                             'ClassID
        Public ClassSize As Short                           'Class Size
        Public EnabledInfo() As Byte                        '64個のフラグ
        Public dummy() As Byte                              'ダミー
        Public MeasEndTime2300 As Integer                   '測定終了時間（2300時刻）
        Public RecordCount As Integer                       'レコード数
        Public Sub Init()
            Me.Version = 0
            Me.MeasStartTime2300 = 0
            Me.MeasEndTime2300 = -1
            Me.MemberCount = 0
            Me.MeasIntervalSec = 0
            Me.ComID = 0
            Me.ModuleID = 0
            Me.RecordCount = -1
            ReDim Me.EnabledInfo(BIN_ENABLED_INFO_NUM - 1)
            ReDim Me.dummy(BIN_DUMMY_BYTE - 1)
        End Sub
    End Structure

    ''' <summary>
    ''' Result of ReadBINFileInfo; anything but SUCCESS makes the constructor report failure.
    ''' </summary>
    Private Enum READ_INFO_ERROR As Integer
        SUCCESS
        ERR_FILE_FORMAT         '想定していないファイル形式
        ERR_DATA_NONE           'データ個数０
        ERR_ANY                 '更に読込を続行では問題となる不明エラー
    End Enum

    ''' <summary>
    ''' One record's time stamp plus its raw four-byte values, each readable as float or bits.
    ''' </summary>
    Friend Structure stMeasOneBlock
        Public Time2300 As Integer
        Public Data() As stMeasUnion
    End Structure
    Private SystemManager As ClassSystemManager
    Private FileName As String

    ''' <summary>
    ''' Per-column settings from the caller; its length sets how many attribute, unit and comment
    ''' columns GetCsvHeaderString writes.
    ''' </summary>
    Public MMSetting() As Class2354bin.stMMSetting
    Public Comment As String
    Private BinInfo As stBinInfo
    ''' <summary>
    ''' The whole bin file, read by ReadBINFileInfo. SaveCsvFile wraps it in a new MemoryStream, so
    ''' it must stay filled until export is done.
    ''' </summary>
    Private buf() As Byte = New Byte() {}
    Private index As Integer

    ''' <summary>
    ''' Windows RtlMoveMemory, declared to copy Length raw bytes starting at a Byte into a Single;
    ''' the next overload does the same into a UInteger.
    ''' </summary>
    Private Overloads Declare Sub CopyMemory Lib "Kernel32" Alias "RtlMoveMemory" (ByRef Dest As Single, ByRef Source As Byte, ByVal Length As Integer)

    Private Overloads Declare Sub CopyMemory Lib "Kernel32" Alias "RtlMoveMemory" (ByRef Dest As UInteger, ByRef Source As Byte, ByVal Length As Integer)

    ''' <summary>
    ''' Reports the outcome through fSuccess rather than by throwing. A missing file or any header
    ''' error leaves fSuccess False with MMSetting and Comment unset; on success each element of ms
    ''' is assigned into a new MMSetting array.
    ''' </summary>
    Public Sub New(ByVal a_BinFile As String, ByVal a_Comment As String, ByVal ms() As Class2354bin.stMMSetting, ByRef fSuccess As Boolean, ByVal a_SystemManager As ClassSystemManager)
        If System.IO.File.Exists(a_BinFile) = False Then
            Me.FileName = ""
            fSuccess = False
            Exit Sub
        End If
        Me.SystemManager = a_SystemManager

        Me.index = 0

        Me.FileName = a_BinFile
        ' Reads the file into buf and decides RecordCount, which SaveCsvFile later checks.
        Dim err As READ_INFO_ERROR = Me.ReadBINFileInfo
        If err <> READ_INFO_ERROR.SUCCESS Then
            fSuccess = False
            Exit Sub
        End If

        'Mコマンドのセッティングデータをメンバにコピー
        ReDim Me.MMSetting(ms.Length - 1)
        For i As Integer = 0 To ms.Length - 1
            Me.MMSetting(i) = ms(i)
        Next

        Me.Comment = a_Comment
        fSuccess = True
    End Sub

    '非共有領域(2300emu)側 に置いていたメモリを解放する
    Public Sub Dispose()
        ' ReDim to -1 leaves zero-length arrays rather than Nothing, so later Length or UBound
        ' loops simply run zero times.
        ReDim Me.buf(-1)
        ReDim Me.MMSetting(-1)
    End Sub

    'Binファイルのヘッダーを読み込む
    Private Function ReadBINFileInfo() As READ_INFO_ERROR

        ' Starts as ERR_ANY, so a throw while reading the header leaves the result as failure.
        Dim ErrorNo As READ_INFO_ERROR = READ_INFO_ERROR.ERR_ANY

        'Binのファイルの内容をBufに読み込みます
        Try
            Me.buf = System.IO.File.ReadAllBytes(Me.FileName)
        Catch exp As Exception
            Return READ_INFO_ERROR.ERR_ANY
        End Try

        ' A file shorter than the header cannot hold one, so it is rejected before parsing.
        If Me.buf.Length < BIN_HEADER_BYTE Then
            Return READ_INFO_ERROR.ERR_FILE_FORMAT
        End If

        'Class_Infoに抜き出します
        Try
            Using ms As New System.IO.MemoryStream(Me.buf)
                Using br As New Brilavel.SmartSite.Lib.BinaryReaderBE(ms)
                    Try
                        With Me.BinInfo
                            .Init()
                            .Version = br.ReadInt16
                            .MeasStartTime2300 = br.ReadInt32
                            .MemberCount = br.ReadInt16
                            .MeasIntervalSec = br.ReadInt16
                            .ComID = br.ReadInt16
                            .ModuleID = br.ReadInt16
                            .ModuleType = br.ReadInt16
                            .ClassID = br.ReadInt16
                            .ClassSize = br.ReadInt16
                            ' EnabledInfo was sized to 64 by Init, matching this loop.
                            For i As Integer = 0 To 63
                                .EnabledInfo(i) = br.ReadByte
                            Next
                            .dummy = br.ReadBytes(BIN_DUMMY_BYTE)

                        End With
                        ErrorNo = READ_INFO_ERROR.SUCCESS

                        'ClassIDが2343の場合は、測定終了時間をサーチする
                        If Me.BinInfo.ClassID = 115 Then
                            ' ClassID 115 data is a chain of variable-length blocks, so the count
                            ' and end time come from walking them rather than from the file size;
                            ' a failed walk turns success into ERR_ANY.
                            If Me.SearchStopTime2343(br, Me.BinInfo.MeasEndTime2300, Me.BinInfo.RecordCount) = False Then
                                ErrorNo = READ_INFO_ERROR.ERR_ANY
                            End If
                        End If
                    Catch ex As Exception
                        ' Parsing exceptions are swallowed here, so ErrorNo keeps its last value:
                        ' ERR_ANY if the header read failed part way.
                        br.Close()
                        ms.Close()
                    End Try
                End Using
            End Using
        Catch exp As Exception
        End Try
        If ErrorNo <> READ_INFO_ERROR.SUCCESS Then
            Return ErrorNo
        End If

        If Me.BinInfo.ClassID <> 115 Then
            Try
                ' Fixed-size records: a 1096-byte file with ClassSize 100 gives (1096 - 96) \ 100
                ' = 10 records, and leftover bytes are ignored. A ClassSize of zero throws and
                ' lands in the catch below.
                Me.BinInfo.RecordCount = CInt((Me.buf.Length - BIN_HEADER_BYTE) \ Me.BinInfo.ClassSize)
                If Me.BinInfo.RecordCount <= 0 Then
                    'ClassID=2343 以外で１レコードもない場合
                    Me.BinInfo.MeasEndTime2300 = -1
                    Me.BinInfo.RecordCount = 0
                Else
                    ' Time of the last record, one interval per record after the first: start
                    ' 3600, interval 60 and 10 records give 3600 + 9 * 60 = 4140.
                    Me.BinInfo.MeasEndTime2300 = Me.BinInfo.MeasStartTime2300 + (Me.BinInfo.RecordCount - 1) * Me.BinInfo.MeasIntervalSec
                End If
            Catch exp As Exception
                ' On failure both values go back to their -1 markers and the constructor fails.
                Me.BinInfo.MeasEndTime2300 = -1
                Me.BinInfo.RecordCount = -1
                ErrorNo = READ_INFO_ERROR.ERR_ANY
            End Try
        End If

        Return ErrorNo
    End Function

    '測定開始時刻
    Public ReadOnly Property MeasDate() As System.DateTime
        Get
            Return H2300.ToDate(Me.BinInfo.MeasStartTime2300)
        End Get
    End Property

    'ComID
    Public ReadOnly Property ComID() As Integer
        Get
            Return Me.BinInfo.ComID
        End Get
    End Property

    'ModuleID
    Public ReadOnly Property ModuleID() As Integer
        Get
            Return Me.BinInfo.ModuleID
        End Get
    End Property

    '1レコードあたりの測定データ実体の数
    Public ReadOnly Property MemberCount() As Integer
        Get
            Return Me.BinInfo.MemberCount
        End Get
    End Property

    '測定インターバル(秒)
    Public ReadOnly Property MeasInterval() As Integer
        Get
            Return Me.BinInfo.MeasIntervalSec
        End Get
    End Property

    'Binの版数
    Public ReadOnly Property Version() As Integer
        Get
            Return Me.BinInfo.Version
        End Get
    End Property

    ''' <summary>
    ''' Builds the CSV path beside the bin file by dropping the last extension. The remaining parts
    ''' are joined without periods, so a.b.bin becomes ab.csv. If that file exists the user is asked
    ''' first; a No answer shows a stop message and returns False.
    ''' </summary>
    Private Function CheckFileSaveAllow(ByRef strFileNAme As String, ByRef strErr As String) As Boolean
        'ファイル名を取得
        Dim strName As String = System.IO.Path.GetFileName(Me.FileName)

        'ピリオドで分割
        Dim splitNames As String() = Split(strName, ".")
        ' A name without a period cannot be split into base and extension.
        If splitNames.Length < 2 Then
            strErr = "" '名前の解析に失敗
            Return False
        End If

        'ピリオドで分割した文字列を「.csv」以外を結合
        strName = ""
        For i As Integer = 0 To splitNames.Length - 2
            strName &= splitNames(i)
        Next i

        'csvをつける
        strName &= ".csv"

        'ファイルパス
        Dim filePath As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Me.FileName), strName)

        'ファイルが存在していたらMessageを表示
        If System.IO.File.Exists(filePath) Then
            strName = String.Format(My.Resources.Res_Class2354bin.Res_FileAlreadyExist, filePath)

            If MsgBox(strName, CType(MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, MsgBoxStyle)) <> MsgBoxResult.Yes Then
                MsgBox(My.Resources.Res_Class2354bin.Res_FileOutStop, MsgBoxStyle.OkOnly)

                strErr = ""
                Return False
            End If
        End If

        strFileNAme = filePath

        Return True
    End Function

    'Binデータの内容を書き込みたいファイル名（csvファイル名）で保存する
    Public Function SaveCsvFile(ByVal csv_file As String, ByVal iTime As Integer, ByRef strErr As String) As Boolean

        '2300から出力するCsvファイルのヘッダー部分を出力する
        Dim sb As StringBuilder
        Try
            sb = New StringBuilder()
        Catch ex As Exception
            strErr = ex.Message
            Return False
        End Try

        Dim CsvBuf() As Byte = New Byte() {}
        Dim StartTime As Integer = 0
        Dim StopTime As Integer = 0
        ' Passed to WriteAllText as its append flag. True appends to csv_file, or creates it;
        ' False replaces its contents with the merged text built below.
        Dim fOverWrite As Boolean = True

        ' A new CSV gets a freshly built header. An existing one is read whole into CsvBuf, and
        ' the times of its first and last rows, shifted by iTime, become StartTime and StopTime.
        If System.IO.File.Exists(csv_file) = False Then
            If Me.GetCsvHeaderString(sb) = False Then
                Return False
            End If
        Else
            If Me.ReadStartStopTimeFromCsvFile(csv_file, iTime, StartTime, StopTime, CsvBuf) = False Then
                Return False
            End If
        End If

        'レコードがあれば、CSV出力を行う
        If BinInfo.RecordCount >= 1 Then
            Dim ms As MemoryStream
            Dim br As BinaryReaderBE
            Try
                ms = New MemoryStream(Me.buf)
            Catch ex As Exception
                strErr = ex.Message
                Return False
            End Try
            Try
                br = New BinaryReaderBE(ms)
            Catch ex As Exception
                strErr = ex.Message
                ms.Close()
                ms.Dispose()
                Return False
            End Try
            Dim Success As Boolean = True

            Try
                fOverWrite = True
                ' Merge rules against an existing CSV whose first time was found. With the same
                ' start and a bin end not past StopTime, nothing is added and empty text is
                ' appended. An earlier bin start rebuilds the file as old header, then bin rows,
                ' then old data rows. Any other case appends all bin rows after the existing
                ' content.
                If CsvBuf.Length > 0 AndAlso StartTime >= 0 Then
                    If Me.BinInfo.MeasStartTime2300 = StartTime Then
                        If Me.BinInfo.MeasEndTime2300 <= StopTime Then
                            Exit Try
                        End If
                    ElseIf Me.BinInfo.MeasStartTime2300 < StartTime Then
                        fOverWrite = False
                        If Me.SaveDataFromCsvFile(CsvBuf, sb, True, False) = False Then
                            Success = False
                            Exit Try
                        End If
                    End If
                End If
                ' Dispatches on the header ClassID to the writer for that record layout; the
                ' default branch handles fixed-size float records.
                Select Case Me.BinInfo.ClassID
                    Case 115
                        Me.SaveCsvFile2343(br, sb, strErr)
                    Case 119
                        Me.SaveCsvFileIO(br, sb, strErr)
                    Case 121, 122, 123
                        Me.SaveCsvFile2321(br, sb, strErr)
                    Case Else
                        Me.SaveCsvFile23xx(br, sb, strErr)
                End Select
                ' Puts the existing CSV's data rows after the new ones, starting at its first line
                ' that begins with a digit.
                If fOverWrite = False Then
                    If Me.SaveDataFromCsvFile(CsvBuf, sb, False, True) = False Then
                        Success = False
                    End If
                End If
            Catch ex As Exception
                strErr = ex.Message
                Success = False
            Finally
                br.Close()
                ms.Dispose()
                ms.Close()
                ReDim CsvBuf(-1)
            End Try
            If Success = False Then
                '失敗時
                Return False
            End If
        End If

        Try
            ' Written as Shift-JIS, the same encoding SaveDataFromCsvFile uses to decode existing
            ' CSVs.
            My.Computer.FileSystem.WriteAllText(csv_file, sb.ToString(), fOverWrite, System.Text.Encoding.GetEncoding("shift-jis"))
        Catch ex As Exception
            strErr = ex.Message
        End Try

        ' Success is judged only by strErr staying empty, so an error message from a writer or
        ' from the write fails the call.
        Return CBool(IIf(strErr = "", True, False))
    End Function

    ''' <summary>
    ''' Replays an existing CSV held in buf. Lines before the first one starting with a digit are
    ''' the header and are copied when fSaveHeader is set. That line and all after it are the data,
    ''' copied when fSaveData is set. Each copied line ends with CRLF.
    ''' </summary>
    Private Function SaveDataFromCsvFile(ByRef buf() As Byte, ByVal sb As StringBuilder, ByVal fSaveHeader As Boolean, ByVal fSaveData As Boolean) As Boolean
        Dim ms As MemoryStream
        Dim sr As StreamReader
        Try
            ms = New MemoryStream(buf)
        Catch ex As Exception
            Dim text As String = ex.Message
            Return False
        End Try
        Try
            sr = New StreamReader(ms, Encoding.GetEncoding("shift_jis"))
        Catch ex As Exception
            Dim text As String = ex.Message
            ms.Close()
            ms.Dispose()
            Return False
        End Try

        Dim Success As Boolean = True
        Dim line As String = ""
        Dim ar() As Char = New Char() {}

        Try
            Do
                line = sr.ReadLine()
                If line Is Nothing Then
                    ' Reaching the end before any data line means there is nothing further to
                    ' copy.
                    Exit Try
                End If
                ' Blank lines count as header lines, since they have no first character to test.
                If line = "" Then
                    If fSaveHeader = True Then
                        sb.Append(line & vbCrLf)
                    End If
                Else
                    ar = line.ToCharArray()
                    ' A line beginning with a digit, such as a HH:mm:ss time, marks where data
                    ' starts.
                    If Char.IsNumber(ar(0)) = True Then
                        '数値（データの開始と認識）
                        Exit Do
                    End If
                    If fSaveHeader = True Then
                        sb.Append(line & vbCrLf)
                    End If
                End If
            Loop

            If fSaveData = False Then
                Exit Try  'データは不要
            End If

            sb.Append(line & vbCrLf)

            Do
                line = sr.ReadLine()
                If line Is Nothing Then
                    Exit Do
                End If
                sb.Append(line & vbCrLf)
            Loop
        Catch ex As Exception
            Dim text As String = ex.Message
            Success = False
        Finally
            sr.Close()
            sr.Dispose()
            ms.Close()
            ms.Dispose()
        End Try

        Return Success
    End Function

    ''' <summary>
    ''' Writes the header of a new CSV: a format line, start date, interval, module type name and
    ''' comment, and a blank line. Then come three rows (attribute, unit, comment), each with one
    ''' column per MMSetting entry, so the data rows line up under them with their time first.
    ''' </summary>
    Private Function GetCsvHeaderString(ByRef sb As StringBuilder) As Boolean
        Try
            sb.Append("BRILAVEL 2300s File Format Version,4" & vbCrLf)
            sb.Append(My.Resources.Res_Class2354bin.Res_RecDate & H2300.ToDate(Me.BinInfo.MeasStartTime2300).ToString(ModuleString.getDateFormat(True, True, True, False, "-", False)) & vbCrLf)
            sb.Append(My.Resources.Res_Class2354bin.Res_IntervalSec & Me.BinInfo.MeasIntervalSec.ToString() & vbCrLf)
            sb.Append(My.Resources.Res_Class2354bin.Res_Mkind & SysDefine.GetDefaultModuleName(Me.BinInfo.ModuleType) & vbCrLf)
            sb.Append(My.Resources.Res_Class2354bin.Res_ModuleComment & Me.Comment & vbCrLf)
            sb.Append(vbCrLf)
            sb.Append(My.Resources.Res_Class2354bin.Res_attribute)
            For i As Integer = 0 To UBound(Me.MMSetting)
                sb.Append("," & Me.MMSetting(i).Attribute)
            Next
            sb.Append(vbCrLf & My.Resources.Res_Common.Res_Unit)
            For i As Integer = 0 To UBound(Me.MMSetting)
                sb.Append("," & Me.MMSetting(i).UnitWithoutExp)
            Next
            sb.Append(vbCrLf & My.Resources.Res_Class2354bin.Res_Time)
            For i As Integer = 0 To UBound(Me.MMSetting)
                sb.Append("," & Me.MMSetting(i).Comment)
            Next
            sb.Append(vbCrLf)
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Writes one row per fixed-size record of four-byte floats. ClassID 118 records begin with
    ''' four extra bytes that are skipped, so ClassSize 36 gives (36 - 4) \ 4 = 8 channels. Disabled
    ''' channels are passed over by seeking four bytes, which keeps later channels aligned.
    ''' </summary>
    Private Function SaveCsvFile23xx(ByVal br As BinaryReaderBE, ByVal sb As StringBuilder, ByRef strErr As String) As Boolean
        Dim enabled_num As Integer = 0
        Dim size As Short = Me.BinInfo.ClassSize
        Dim SkipBytes As Long = 0
        If Me.BinInfo.ClassID = 118 Then
            SkipBytes = 4
        End If
        enabled_num = (size - SkipBytes) \ 4

        ' No room for even one value means the layout cannot be read.
        If enabled_num < 1 Then
            Return False
        End If
        ' Zero members means nothing to write, which counts as success.
        If Me.BinInfo.MemberCount < 1 Then
            Return True
        End If

        Dim data As Single

        Dim t2300 As Integer = Me.BinInfo.MeasStartTime2300
        Dim Index1 As Integer
        Dim pos As Integer
        Dim flag As Boolean
        Try
            br.BaseStream.Seek(BIN_HEADER_BYTE, IO.SeekOrigin.Begin)
            ' Continues while a whole record still fits; a trailing partial record is not read.
            While br.BaseStream.Position <= br.BaseStream.Length - Me.BinInfo.ClassSize
                ' Remembers where the row began so it can be cut off if every enabled value is
                ' NaN.
                pos = sb.Length
                sb.Append(H2300.ToDate(t2300).ToString("HH:mm:ss"))
                flag = True
                If SkipBytes <> 0 Then
                    br.BaseStream.Seek(SkipBytes, IO.SeekOrigin.Current)
                End If
                For i As Integer = 0 To enabled_num - 1
                    Index1 = i \ 8
                    If (Me.BinInfo.EnabledInfo(Index1) And (1 << (i Mod 8))) <> 0 Then
                        data = br.ReadSingle
                        ' NaN marks an invalid reading and becomes an empty cell.
                        If Single.IsNaN(data) = True Then
                            sb.Append(",")
                        Else
                            flag = False
                            sb.Append("," & data.ToString)
                        End If
                    Else
                        br.BaseStream.Seek(4, IO.SeekOrigin.Current)
                    End If
                Next i

                If flag = False Then
                    sb.Append(vbCrLf)
                Else
                    sb.Length = pos   '全ての測定項目が無効値（空欄）の場合は,この行は出力しない
                End If

                ' Time advances for every record, dropped rows included, so later rows keep their
                ' true times.
                t2300 += Me.BinInfo.MeasIntervalSec
            End While

        Catch ex As Exception
            strErr = ex.Message
            Return False
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Each record starts with two UInt32 flag words followed by float channels, so ClassSize 48
    ''' gives 48 \ 4 - 2 = 10 channels. After the floats, nine more enable bits pick flag bits: the
    ''' first four come from bits 0 to 3 of the first word, the next five from bits 0 to 4 of the
    ''' second, each written as 1 or 0.
    ''' </summary>
    Private Function SaveCsvFile2321(ByVal br As BinaryReaderBE, ByVal sb As StringBuilder, ByRef strErr As String) As Boolean
        Dim enabled_num As Integer = 0
        enabled_num = Me.BinInfo.ClassSize \ 4 - 2
        If enabled_num < 1 Then
            Return False
        End If
        If Me.BinInfo.MemberCount < 1 Then
            Return True
        End If

        Dim data As Single

        Dim t2300 As Integer = Me.BinInfo.MeasStartTime2300
        Dim Index1 As Integer
        Dim Index2 As Integer
        Dim pos As Integer
        Dim flag As Boolean
        Try
            br.BaseStream.Seek(BIN_HEADER_BYTE, IO.SeekOrigin.Begin)
            While br.BaseStream.Position <= br.BaseStream.Length - Me.BinInfo.ClassSize
                pos = sb.Length
                sb.Append(H2300.ToDate(t2300).ToString("HH:mm:ss"))
                Dim flag_on_off(0 To 1) As stMeasUnion
                For i As Integer = 0 To 1
                    ' The flag words are read first because they open the record.
                    flag_on_off(i).iData = br.ReadUInt32
                Next
                flag = True
                For i As Integer = 0 To enabled_num - 1
                    Index1 = i \ 8
                    If (Me.BinInfo.EnabledInfo(Index1) And (1 << (i Mod 8))) <> 0 Then
                        data = br.ReadSingle
                        If Single.IsNaN(data) = True Then
                            sb.Append(",")
                        Else
                            flag = False
                            sb.Append("," & data.ToString)
                        End If
                    Else
                        br.BaseStream.Seek(4, IO.SeekOrigin.Current)
                    End If
                Next
                For i As Integer = enabled_num To enabled_num + 8
                    Index1 = i \ 8
                    If (Me.BinInfo.EnabledInfo(Index1) And (1 << (i Mod 8))) <> 0 Then
                        Index2 = i - enabled_num
                        If Index2 < 4 Then
                            ' With 10 channels, entry 12 gives Index2 2 and tests bit 2 of the
                            ' first word; entry 15 gives Index2 5 and tests bit 1 of the second.
                            If (flag_on_off(0).iData And (1UI << Index2)) <> 0 Then
                                sb.Append(",1")
                            Else
                                sb.Append(",0")
                            End If
                        Else
                            If (flag_on_off(1).iData And (1UI << (Index2 - 4))) <> 0 Then
                                sb.Append(",1")

                            Else
                                sb.Append(",0")
                            End If
                        End If
                    End If
                Next
                ' Only the float values decide whether the row is kept; flag columns alone never
                ' keep it.
                If flag = False Then
                    sb.Append(vbCrLf)
                Else
                    sb.Length = pos   '全ての測定項目が無効値（空欄）の場合は,この行は出力しない
                End If

                t2300 += Me.BinInfo.MeasIntervalSec
            End While

        Catch ex As Exception
            strErr = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Each record is one four-byte word of packed digital states, viewed through stMeasUnion. Up
    ''' to eight channels are enabled by bits 0 to 7 of EnabledInfo(0), and channel k's state is bit
    ''' k * 4 + 1 of the word.
    ''' </summary>
    Private Function SaveCsvFileIO(ByVal br As BinaryReaderBE, ByVal sb As StringBuilder, ByRef strErr As String) As Boolean
        Dim enabled_num As Integer = 0
        Dim io_meas As stMeasUnion
        For i As Integer = 0 To 7
            If (Me.BinInfo.EnabledInfo(0) And (1 << i)) <> 0 Then
                enabled_num += 1
            End If
        Next i

        ' With no enabled channel there is nothing to write, reported as failure.
        If enabled_num < 1 Then
            Return False
        End If
        If Me.BinInfo.MemberCount < 1 Then
            Return True
        End If

        Dim t2300 As Integer = Me.BinInfo.MeasStartTime2300
        Dim mask As Integer
        Try
            br.BaseStream.Seek(BIN_HEADER_BYTE, IO.SeekOrigin.Begin)
            While br.BaseStream.Position <= br.BaseStream.Length - Me.BinInfo.ClassSize
                io_meas.fData = br.ReadSingle
                ' A word with every bit set produces no row, but the time still advances.
                If io_meas.iData <> &HFFFFFFFFUI Then
                    sb.Append(H2300.ToDate(t2300).ToString("HH:mm:ss"))

                    For ch_index As Integer = 0 To 7
                        If (Me.BinInfo.EnabledInfo(0) And (1 << ch_index)) <> 0 Then
                            ' For channel 2 the mask is 1 << 9 = 512.
                            mask = 1 << (ch_index * 4 + 1)
                            If (io_meas.iData And mask) <> 0 Then
                                sb.Append(",1")
                            Else
                                sb.Append(",0")
                            End If
                        End If
                    Next ch_index
                    sb.Append(vbCrLf)
                End If
                t2300 += Me.BinInfo.MeasIntervalSec
            End While

        Catch ex As Exception
            strErr = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Walks ClassID 115 data as blocks, each an Int16 length followed by that many bytes, counting
    ''' one record per block, empty ones included. The stop time is the start plus (count - 1)
    ''' intervals: three blocks from start 100 at interval 10 give 120. A truncated block or a lone
    ''' trailing byte throws and returns False.
    ''' </summary>
    Private Function SearchStopTime2343(ByVal br As BinaryReaderBE, ByRef StopTime As Integer, ByRef RecordCount As Integer) As Boolean
        Dim fSuccess As Boolean = True
        Dim t2300 As Integer = Me.BinInfo.MeasStartTime2300
        RecordCount = 0
        Try
            br.BaseStream.Seek(BIN_HEADER_BYTE, IO.SeekOrigin.Begin)
            ' At least one byte must remain to begin another block header.
            While br.BaseStream.Position <= br.BaseStream.Length - 1
                Dim BlockSize As Short = br.ReadInt16
                If BlockSize >= 1 Then
                    br.ReadBytes(CInt(BlockSize))
                End If
                t2300 += Me.BinInfo.MeasIntervalSec
                RecordCount += 1
            End While
            ' With no blocks this gives the start time minus one interval.
            StopTime = t2300 - Me.BinInfo.MeasIntervalSec
        Catch ex As Exception
            fSuccess = False
        End Try

        Return fSuccess
    End Function

    ''' <summary>
    ''' Decodes each non-empty block through the communication module's ConvMeasAssmbly and keeps
    ''' only the members picked by the measurement module's ChoiceRecMeasMember. Each row gets
    ''' exactly MemberCount value columns, padded with empty cells when fewer were picked. A missing
    ''' module, an empty decode or an empty pick ends output with True and keeps rows already
    ''' written.
    ''' </summary>
    Private Function SaveCsvFile2343(ByVal br As BinaryReaderBE, ByVal sb As StringBuilder, ByRef strErr As String) As Boolean
        Dim t2300 As Integer = Me.BinInfo.MeasStartTime2300
        Dim mod2343 As ClassMeasModule
        mod2343 = SystemManager.GetMeasModule(Me.BinInfo.ComID, Me.BinInfo.ModuleID)
        If mod2343 Is Nothing Then
            Return True
        End If

        ' One assembly object is reused for every block, with its time, module and class set again
        ' before each decode.
        Dim meas2343 As New H2300.ClassMeasAssmbly
        Dim rec_meas() As Single

        Try
            br.BaseStream.Seek(BIN_HEADER_BYTE, IO.SeekOrigin.Begin)
            While br.BaseStream.Position <= br.BaseStream.Length - 1
                Dim BlockSize As Short = br.ReadInt16
                ' Blocks of size zero or less give no row but still advance the time, matching the
                ' count from SearchStopTime2343.
                If BlockSize >= 1 Then
                    Dim com2343 As ClassComModule = SystemManager.GetComModule(Me.BinInfo.ComID)
                    meas2343.Time2300 = t2300
                    meas2343.ModuleID = Me.BinInfo.ModuleID
                    meas2343.ClassID = 115
                    Dim bin_meas() As Byte
                    bin_meas = br.ReadBytes(BlockSize)
                    CType(com2343, Class235x).ConvMeasAssmbly(meas2343, bin_meas, 0, BlockSize)

                    If meas2343.Meas.Length < 1 Then
                        Return True
                    End If

                    rec_meas = CType(mod2343, Class2300MeasModule).ChoiceRecMeasMember(meas2343)
                    If rec_meas.Length < 1 Then
                        Return True
                    End If
                    sb.Append(H2300.ToDate(t2300).ToString("HH:mm:ss"))
                    For i As Integer = 0 To Me.BinInfo.MemberCount - 1
                        If i < rec_meas.Length Then
                            sb.Append("," & rec_meas(i).ToString)
                        Else
                            sb.Append(",")
                        End If
                    Next
                    sb.Append(vbCrLf)
                End If
                t2300 += Me.BinInfo.MeasIntervalSec
            End While
        Catch ex As Exception
            strErr = ex.Message
            Return False
        End Try

        Return True
    End Function


    'メモリに保持されている場合
    Private Function ConvMeasAssembly2343(ByVal br As BinaryReaderBE, ByVal t2300 As Integer, ByRef fSuccess As Boolean, ByRef strErr As String) As H2300.ClassMeasAssmbly
        Try

            ' Reads one block from the current position: an Int16 size, an Int32, then (size - 4)
            ' \ 4 floats, so a 20-byte block holds four values. A size below 1 returns Nothing
            ' with fSuccess True; a read error returns Nothing with fSuccess False and the message
            ' in strErr.
            Dim blockSize As Short = br.ReadInt16
            If blockSize < 1 Then
                fSuccess = True
                Return Nothing
            End If

            Dim MemNum As Integer = (blockSize - 4) \ 4

            Dim RecordNum As Integer = br.ReadInt32
            Dim meas2343 As New H2300.ClassMeasAssmbly

            With meas2343
                .ModuleID = Me.BinInfo.ModuleID
                .ClassID = 115
                .Time2300 = t2300
                .Meas = New Single(MemNum - 1) {}
                For i As Integer = 0 To MemNum - 1
                    .Meas(i) = br.ReadSingle
                Next i
            End With

            Return meas2343
        Catch ex As Exception
            strErr = ex.Message
            fSuccess = False
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Reads an existing CSV into buf, handed back for merging, and finds the times of its first
    ''' and last data rows. Each time stays -1 when no row is found, and a found time is shifted by
    ''' iTime. A read failure or an unparsable time returns False.
    ''' </summary>
    Private Function ReadStartStopTimeFromCsvFile(ByVal csv_file As String, ByVal iTime As Integer, ByRef StartTime As Integer, ByRef StopTime As Integer, ByRef buf() As Byte) As Boolean
        Try
            buf = System.IO.File.ReadAllBytes(csv_file)
        Catch ex As Exception
            Return False
        End Try


        Dim lineNum As Integer = 0
        StartTime = -1
        StopTime = -1

        If Me.ReadStartStopTimeFromCsvFile_Sub(buf, StartTime, lineNum, True) = False Then
            Return False
        End If

        If Me.ReadStartStopTimeFromCsvFile_Sub(buf, StopTime, lineNum, False) = False Then
            Return False
        End If

        If StartTime >= 0 Then
            StartTime += iTime
        End If

        If StopTime >= 0 Then
            StopTime += iTime
        End If
        Return True
    End Function


    ''' <summary>
    ''' Finds a data row by scanning for LF bytes, forward from the start for the first row and
    ''' backward from the end for the last. The line after an LF counts as data when its first byte
    ''' is an ASCII digit. Its text up to the next comma is parsed, so "12:34:56," gives 12 * 3600 +
    ''' 34 * 60 + 56 = 45296. A line at the very start of the buffer has no LF before it and is
    ''' never examined.
    ''' </summary>
    Private Function ReadStartStopTimeFromCsvFile_Sub(ByRef buf() As Byte, ByRef t As Integer, ByRef line_num As Integer, ByVal fStartTime As Boolean) As Boolean
        Dim fSearchFromTop As Boolean
        Dim StartPos As Integer
        If fStartTime = True Then
            fSearchFromTop = True
            StartPos = 0
        Else
            fSearchFromTop = False
            StartPos = -1
        End If

        Dim line As String = ""
        Dim EndPos As Integer = buf.Length - 1
        Dim i As Integer

        line_num = 0
        Dim Step_ As Integer = CInt(IIf(fStartTime = True, 1, -1))
        t = -1
        Do
            StartPos = Me.SearchByte(buf, 10, fSearchFromTop, StartPos)
            ' No further LF, or one at index 0, ends the search with t still -1.
            If StartPos <= 0 Then
                Return True
            Else
                line_num += 1
                ' An LF in the last byte has no line after it: the forward search stops there,
                ' while the backward search moves on to the previous LF.
                If StartPos < EndPos Then
                    If buf(StartPos + 1) >= &H30 And buf(StartPos + 1) <= &H39 Then
                        ' With no comma after the time the length comes out negative, GetString
                        ' throws and the call returns False.
                        i = Me.SearchByte(buf, 44, True, StartPos)
                        Dim sjisEnc As Encoding = Encoding.GetEncoding("shift_jis")
                        Try
                            line = sjisEnc.GetString(buf, StartPos + 1, i - StartPos - 1)
                            t = Me.To2300Time(line)
                            Return True
                        Catch ex As Exception
                            Return False
                        End Try
                    End If
                Else
                    If fStartTime = True Then
                        Return True
                    End If
                End If
            End If
            ' Steps past the LF just found so the next search does not hit it again.
            StartPos += Step_
        Loop
    End Function

    ''' <summary>
    ''' Parses H:M:S into seconds of the day. Anything other than three parts gives -1, and
    ''' non-numeric parts throw from CInt.
    ''' </summary>
    Private Function To2300Time(ByVal strTime As String) As Integer
        Dim dat() As String = Split(strTime, ":")
        If dat.Length <> 3 Then
            Return -1
        Else
            Return (CInt(dat(0)) * 60 * 60) + (CInt(dat(1)) * 60 + CInt(dat(2)))
        End If
    End Function


    ''' <summary>
    ''' Returns the index of the first c found walking forward or backward from StartPos, or -1. A
    ''' StartPos of -1 means the first or the last byte, depending on direction.
    ''' </summary>
    Private Function SearchByte(ByVal buf() As Byte, ByVal c As Byte, ByVal fSearchFromTop As Boolean, Optional ByVal StartPos As Integer = -1) As Integer
        Dim Start_ As Integer
        Dim Step_ As Integer
        Dim End_ As Integer

        If fSearchFromTop = True Then
            If StartPos = -1 Then StartPos = 0
            Start_ = StartPos
            Step_ = 1
            End_ = buf.Length - 1
        Else
            If StartPos = -1 Then StartPos = buf.Length - 1
            Start_ = StartPos
            Step_ = -1
            End_ = 0
        End If

        Dim i As Integer
        For i = Start_ To End_ Step Step_
            If buf(i) = c Then
                Return i
            End If
        Next
        Return -1
    End Function

End Class
