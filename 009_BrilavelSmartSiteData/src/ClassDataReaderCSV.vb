' Loads a measurement CSV file completely into memory, recognises the 3169 format by a marker in
' its first line, checks its fixed header rows, and turns every data column into one member whose
' values are kept in memory. CreateMember must run first: it fills MemberList, DateList, FirstDate
' and LastDate, which ReadData, GetAllMember and the date properties then read. Data rows are
' parsed in place in the byte buffer. ClassBufRead turns each field into a zero-terminated run,
' and the native AtoF and AtoI functions parse from each field's first byte. All columns share one
' DateList whose unused tail is Date.MaxValue, so ReadData can cut index ranges out of it with a
' binary search.
Imports System.IO

Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Data.ModuleLib

Public Class ClassDataReaderCSV
    Inherits ClassDataReader

    ''' <summary>
    ''' Stays empty when the constructor gets a null or empty name; CreateMember then finds no file
    ''' and returns 0.
    ''' </summary>
    Private FileName As String = String.Empty

    ''' <summary>
    ''' One loaded column: Data(k) holds the value measured at DateList(k), so both arrays are sized
    ''' alike and share indexes.
    ''' </summary>
    Private Class ClassCsvMember
        Public RecMember As ClassRecMember
        Public Data() As Single         '以前はDouble
    End Class

    ''' <summary>
    ''' Cursor over the file bytes. Buf is the caller's array itself, not a copy, so zero bytes
    ''' written here are seen by GetDate and AtoF through the caller's array.
    ''' </summary>
    Private Class ClassBufRead
        Private Buf() As Byte
        Private Size As Integer
        Private Pos As Integer

        Public Sub New(ByVal aBuf() As Byte)
            Buf = aBuf
            Size = Buf.GetLength(0)
            ' A final byte of 26 is left outside Size, so it is never read as data or as part of a
            ' line.
            If Buf(Size - 1) = 26 Then
                Size -= 1
            End If
        End Sub

        ''' <summary>
        ''' Advances past n line feeds and leaves Pos just after the n-th one. It returns False if
        ''' the buffer ends first, for example n = 14 on a file of 10 lines.
        ''' </summary>
        Public Function ThroughLine(ByVal n As Integer) As Boolean    'ヘッダー部を読み飛ばす
            Dim k As Integer = 0
            Dim res As Boolean = False
            Do While Pos < Size
                If Buf(Pos) = 10 Then
                    k += 1
                End If
                Pos += 1
                If k = n Then
                    res = True
                    Exit Do
                End If
            Loop
            Return res
        End Function

        ''' <summary>
        ''' Drops carriage returns and decodes the bytes up to the line feed with the app encoding.
        ''' It returns Nothing when the buffer ends before a line feed, so bytes after the last line
        ''' feed are never returned.
        ''' </summary>
        Public Function ReadLine() As String
            Dim m As New List(Of Byte)
            Dim res As String
            Do While Pos < Size
                Dim c As Byte = Buf(Pos)
                Pos += 1
                Select Case c
                    Case 13
                        '無視
                    Case 10
                        res = ModuleString.GetEncodingThisApp.GetString(m.ToArray)
                        GoTo Exit_
                    Case Else
                        m.Add(c)
                End Select
            Loop
            res = Nothing
Exit_:
            Return res
        End Function

        ''' <summary>
        ''' Stores each field's start offset in PosArray and overwrites commas and the closing line
        ''' feed with 0, so every field is zero-terminated in place. It returns the field count; for
        ''' example "a,b" plus a line feed at Pos 0 gives PosArray(0)=0, PosArray(1)=2 and returns
        ''' 2. Fields beyond PosArray.Length are counted but not stored. It returns -1 when the
        ''' buffer ends without a line feed, so such a last row is never returned.
        ''' </summary>
        Public Function SplitLine(ByVal PosArray() As Integer) As Integer
            PosArray(0) = Pos
            Dim cn As Integer = 1
            Do While Pos < Size
                Dim c As Byte = Buf(Pos)
                Select Case c
                    Case COMMA
                        Buf(Pos) = 0
                        Pos += 1
                        If cn < PosArray.Length Then
                            PosArray(cn) = Pos
                        End If
                        cn += 1
                    Case 10
                        Buf(Pos) = 0
                        Pos += 1
                        Return cn
                    ' Carriage returns are only stepped over, not zeroed, so one before the line
                    ' feed stays as the last byte of the final field.
                    Case 13
                        '無視
                        Pos += 1
                    Case 0
                        '無視
                        Pos += 1
                    Case Else
                        Pos += 1
                End Select
            Loop
            Return -1
        End Function
    End Class


    ''' <summary>
    ''' Passing a Buf element ByRef hands the native code that byte's address; the callers rely on
    ''' it reading the field up to the zero byte written by SplitLine or GetDate.
    ''' </summary>
    Public Declare Function AtoF Lib "HiViewer.dll" (ByRef Buf As Byte) As Single
    Public Declare Function AtoI Lib "HiViewer.dll" (ByRef Buf As Byte) As Integer

    Shared SLASH As Byte = 47
    Shared COMMA As Byte = 44
    ''' <summary>
    ''' Set by CreateMember. DateList is shared by every member, and FirstDate/LastDate bound the
    ''' rows actually stored.
    ''' </summary>
    Private MemberList As List(Of ClassCsvMember)
    Private DateList() As Date
    Private FirstDate As Date
    Private LastDate As Date
    Shared COLON As Byte = 58

    Friend Sub New(ByVal aFileName As String)
        If ModuleString.IsNullOrEmpty(aFileName) = False Then
            FileName = aFileName
        End If
    End Sub

    ''' <summary>
    ''' Linear search by CompareTo; returns Nothing when rm matches no loaded column.
    ''' </summary>
    Private Function SearchCsvMember(ByVal rm As ClassRecMember) As ClassCsvMember
        For Each m As ClassCsvMember In MemberList
            If m.RecMember.CompareTo(rm) = 0 Then
                Return m
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the number of loaded columns. Any failure leaves an empty list, and a missing file
    ''' returns 0 before the list is rebuilt.
    ''' </summary>
    Public Overrides Function CreateMember() As Integer
        MemberList = Nothing
        If File.Exists(FileName) = False Then
            Return 0
        End If

        ' The progress form is shown topmost, and DoEvents lets it paint before the blocking file
        ' read.
        Dim Speed As New ClassSpeedTest("CreateMember " & FileName)
        Dim Frm As New FormDoing
        Dim Buf() As Byte
        Frm.TopMost = True
        Frm.DispText(CommonResource.My.Resources.Res_ClassDataReader2300.Res_Reading)
        Frm.Show()
        Application.DoEvents()

        '不要なメモリー領域を全部解放する
        System.GC.Collect()
        ' Writes the managed heap size in kilobytes to the console.
        Console.WriteLine((System.GC.GetTotalMemory(False) / 1024).ToString)

        ' On any read error the message is shown and control jumps to cleanup with MemberList
        ' still Nothing, so 0 is returned.
        Try                 'ファイルをメモリーに全部読み込む
            Buf = My.Computer.FileSystem.ReadAllBytes(FileName)
        Catch ex As Exception
            If TypeOf ex Is OutOfMemoryException Then
                MsgBox(CommonResource.My.Resources.Res_ClassDataReader2300.Res_NotEnoughMemory, MsgBoxStyle.Critical)
            Else
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End If
            GoTo Exit_
        End Try

        ' Only the 3169 type is parsed; any other first line shows the not-supported message and
        ' yields no members.
        Dim FileEnumCsvType As EnumCsvType = CheckCsvType(Buf)
        Select Case FileEnumCsvType
            Case EnumCsvType.Csv3169        'CMA3169ならば
                MemberList = CreateMember3169(Me, Buf, Frm, DateList, FirstDate, LastDate)
            Case Else
                MsgBox(CommonResource.My.Resources.Res_ClassDataReader2300.Res_CSVnotSupport, MsgBoxStyle.Exclamation)
        End Select
' Reached on both the success path and the error path, so the form is always disposed.
Exit_:
        Speed.Close(False, False)
        Frm.Dispose()
        Application.DoEvents()

        ' The buffer can be dropped here because AtoF results were already stored in each member's
        ' Data array.
        Buf = Nothing
        '不要なメモリー領域を全部解放する
        System.GC.Collect()

        ' Callers such as GetAllMember and ClearData iterate MemberList, so it is left as an empty
        ' list rather than Nothing.
        If MemberList Is Nothing Then
            MemberList = New List(Of ClassCsvMember)
        End If

        Return MemberList.Count
    End Function

    Private Enum EnumCsvType As Integer
        Unknown = 0
        Csv3169 = 1
    End Enum

    ''' <summary>
    ''' The marker may appear anywhere in the first line. An empty file gives ReadLine Nothing,
    ''' InStr returns 0, and the type stays Unknown.
    ''' </summary>
    Private Function CheckCsvType(ByVal Buf() As Byte) As EnumCsvType
        Dim res As EnumCsvType = EnumCsvType.Unknown
        Dim sr As New StreamReader(New MemoryStream(Buf))

        '先頭行を読む
        Dim s As String = sr.ReadLine
        If InStr(s, "BRILAVEL 3169") Then
            res = EnumCsvType.Csv3169
        End If

        sr.Close()
        sr.Dispose()
        Return res
    End Function

    ''' <summary>
    ''' Validates header lines by position, counts the data lines, builds one member per column from
    ''' index 4, and fills them through ReadCsvAndChooseMember. DateList, FirstDate and LastDate
    ''' come back ByRef. Any failure returns an empty list and shows ErrMsg.
    ''' </summary>
    Private Shared Function CreateMember3169(ByVal Reader As ClassDataReaderCSV, _
                            ByVal Buf() As Byte, ByVal Frm As FormDoing, _
                            ByRef DateList() As Date, ByRef FirstDate As Date, ByRef LastDate As Date) As List(Of ClassCsvMember)
        Dim MemberList As List(Of ClassCsvMember) = Nothing
        Dim ErrMsg As String = Nothing

        ' The StreamReader only walks the header and counts lines; the values are parsed later
        ' from the raw Buf.
        Dim sr As New StreamReader(New MemoryStream(Buf))

        Dim UnitNo As Integer
        Dim fCircuitN As Boolean
        Dim t() As String
        Dim Interval As Integer        '[Sec.]
        Dim FieldCount As Integer
        Dim m As ClassCsvMember
        Dim RecCount As Integer
        Dim i As Integer

        Try

        sr.ReadLine()                                       ' 1行目はFORM 

        t = Split(sr.ReadLine, ",")                         ' 2行目はSERIAL 
        If t.Length < 2 OrElse InStr(t(0), "SERIAL") = 0 Then
            ErrMsg = "Field [SERIAL] Error!"
            GoTo Exit_
        End If
        ' Converts the text implicitly to Integer; non-numeric text throws, which the Catch below
        ' turns into a message.
        UnitNo = t(1)

        t = Split(sr.ReadLine, ",")                         ' 3行目はCIRCUIT
        If t.Length < 2 OrElse InStr(t(0), "CIRCUIT") = 0 Then
            ErrMsg = "Field [CIRCUIT] Error!"
            GoTo Exit_
        End If
        ' Any CIRCUIT value other than "1" sets fCircuitN, which makes GetDispComment label
        ' circuit 1 explicitly.
        fCircuitN = (t(1) <> "1")

        sr.ReadLine()                                       ' 4～7行目は未定義 
        sr.ReadLine()
        sr.ReadLine()
        sr.ReadLine()

        t = Split(sr.ReadLine, ",")                         ' 8行目はINTERVAL
        If t.Length < 2 OrElse InStr(t(0), "INTERVAL") = 0 Then
            ErrMsg = "Field [INTERVAL] Error!"
            GoTo Exit_
        End If
        ' GetIntervalSec returns 0 for millisecond or unrecognised intervals, and both are
        ' rejected here.
        Interval = GetIntervalSec(t(1))
        If Interval = 0 Then
            ErrMsg = "Interval too small!"
            GoTo Exit_
        End If

        sr.ReadLine()                                       ' 9～13行目は未定義
        sr.ReadLine()
        sr.ReadLine()
        sr.ReadLine()
        sr.ReadLine()

        t = Split(sr.ReadLine, ",")                         ' 14/15行目はSTART 
        If t.Length < 3 Then
            ErrMsg = "Field [START] Error1!"
            GoTo Exit_
        End If
        If String.Compare(t(0), "DATE", True) <> 0 Then
            t = Split(sr.ReadLine, ",")
            FieldCount = 15     '14/15行にSTARTが有った場合
        Else
            FieldCount = 14     '14行目にSTARTが有った場合
        End If
        ' At least 5 fields are required, so there is at least one value column after the four
        ' fixed leading columns.
        If t.Length < 5 OrElse String.Compare(t(0), "DATE", True) <> 0 Then
            ErrMsg = "Field [MEMBER] Error!"
            GoTo Exit_
        End If

        Frm.DispText(CommonResource.My.Resources.Res_ClassDataReader2300.Res_CheckLine)
        'データ部の行数を数える
        RecCount = 0
        While sr.EndOfStream = False
            sr.ReadLine()
            RecCount += 1
        End While

        If RecCount = 0 Then            'データ部が無い場合
            ErrMsg = "MeasData is nothing!"
            GoTo Exit_
        End If

        Frm.DispText(CommonResource.My.Resources.Res_ClassDataReader2300.Res_InitMember)
        MemberList = New List(Of ClassCsvMember)

        ' Columns 0 to 3 are fixed, with date and time first. Each later column becomes a member
        ' whose last constructor argument is n - 3, so column 4 gets 1 and column 5 gets 2.
        For n As Integer = 4 To t.GetUpperBound(0)
            Dim Unit As String = GetUnit(t(n))
            m = New ClassCsvMember
            m.RecMember = New ClassRecMember(Reader, Nothing, UnitNo, 1, n - 3)
            ' The unit is taken from the bracketed part of the column name and the attribute from
            ' its keywords, and the interval is passed in seconds.
            m.RecMember.SetMemberInfo(Interval, String.Empty, t(n), Unit, -1, GetExpValue(Unit), GetAttribute(t(n)), 3169, 0, Nothing)
            MemberList.Add(m)
        Next

        If MemberList.Count = 0 Then
            MemberList = Nothing
            ErrMsg = "DataColumn is nothing!"
            GoTo Exit_
        End If

        ' Parses the raw buffer. Columns rejected by IsDisplayMember come back as Nothing entries,
        ' keeping their list positions.
        If ReadCsvAndChooseMember(Buf, Frm, FieldCount, RecCount, MemberList, DateList) = False Then
            ErrMsg = "Data Read Error!"
            MemberList = Nothing
            GoTo Exit_
        End If

        ' After RemoveAt the loop restarts at the same i, because a For loop fixes its upper bound
        ' at entry. With [A, Nothing, Nothing, B], i = 1 is retried until B moves into it.
        i = 0
re:     For i = i To MemberList.Count - 1   'Nothing を排除する
            If MemberList(i) Is Nothing Then
                MemberList.RemoveAt(i)
                GoTo re
            End If
        Next

        If MemberList.Count = 0 Then
            MemberList = Nothing
            ErrMsg = "DataColumn is nothing2!"
            GoTo Exit_
        End If

        ' FirstDate is slot 0, and LastDate is the last slot that is not the Date.MaxValue padding
        ' written for unused slots.
        FirstDate = DateList(0)
        For i = DateList.GetUpperBound(0) To 0 Step -1
            If DateList(i) <> Date.MaxValue Then
                LastDate = DateList(i)
                Exit For
            End If
        Next

        ' Every kept member gets the same start date and its translated display label.
        For Each n As ClassCsvMember In MemberList
            n.RecMember.SetRecStartDate(FirstDate)
            n.RecMember.SetComment(GetDispComment(n.RecMember, fCircuitN)) 'DropBoxの日本語を変換する
        Next

        Catch ex As Exception
            MemberList = Nothing
            ErrMsg = ex.Message
        End Try

' GoTo jumps from inside the Try land here, so the reader is closed on every path.
Exit_:
        sr.Close()
        sr.Dispose()
        If MemberList Is Nothing Then
            MemberList = New List(Of ClassCsvMember)
            If ModuleString.IsNullOrEmpty(ErrMsg) = False Then
                MsgBox(ErrMsg, MsgBoxStyle.Exclamation)
            End If
        End If
        Return MemberList
    End Function

    ''' <summary>
    ''' s is ByRef, so the unit text is also removed from the caller's string. Examples: "10sec"
    ''' gives 10, "1min" gives 60, "500ms" gives 0, and text with none of these units gives 0.
    ''' </summary>
    Private Shared Function GetIntervalSec(ByRef s As String) As Integer
        Dim res As Integer
        If InStr(s, "ms") Then          'ミリセックの場合はゼロ
            res = 0
        ElseIf InStr(s, "sec") Then
            s = Replace(s, "sec", "")
            res = CInt(s)
        ElseIf InStr(s, "min") Then
            s = Replace(s, "min", "")
            res = CInt(s) * 60
        End If
        Return res
    End Function

    ''' <summary>
    ''' "P_1[W]" has [ at 4 and ] at 6, so Mid(s, 5, 1) gives "W". A missing or misordered bracket
    ''' gives "".
    ''' </summary>
    Private Shared Function GetUnit(ByRef MemberName As String) As String
        Dim i As Integer = InStr(MemberName, "[")
        Dim j As Integer = InStr(MemberName, "]")
        If i = 0 OrElse j = 0 OrElse i >= j Then
            Return ""
        Else
            Return Mid(MemberName, i + 1, j - i - 1)
        End If
    End Function

    ''' <summary>
    ''' Returns 3 for the power and energy units listed and 0 for every other unit, the empty unit
    ''' included.
    ''' </summary>
    Private Shared Function GetExpValue(ByRef Unit As String) As Integer
        Select Case Unit
            Case "Wh", "W", "var", "varh", "VA"
                Return 3
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' The first keyword found wins, so "WP+_INTVL" gives Integ. A name with none of the keywords,
    ''' such as "WP+_INTEG", gives Inst.
    ''' </summary>
    Private Shared Function GetAttribute(ByRef MemberName As String) As RecMemberAttribute
        If InStr(MemberName, "INTVL") Then
            Return RecMemberAttribute.Integ
        ElseIf InStr(MemberName, "MAX") Then
            Return RecMemberAttribute.Max
        ElseIf InStr(MemberName, "MIN") Then
            Return RecMemberAttribute.Min
        ElseIf InStr(MemberName, "AVE") Then
            Return RecMemberAttribute.Ave
        Else
            Return RecMemberAttribute.Inst
        End If
    End Function

    ''' <summary>
    ''' Buf must hold the same bytes the header was counted from, because HeaderCount raw lines are
    ''' skipped. The buffer is modified: separators become 0.
    ''' </summary>
    Private Shared Function ReadCsvAndChooseMember(ByVal Buf() As Byte, ByVal Frm As FormDoing, ByVal HeaderCount As Integer, _
                                ByVal DataCount As Integer, ByVal MemberList As List(Of ClassCsvMember), _
                                ByRef DateList() As Date) As Boolean
        Dim Read As New ClassBufRead(Buf)

        If Read.ThroughLine(HeaderCount) = False Then         'HeadrLineを読み飛ばす
            Return False
        End If

        '秒インターバルじゃないメンバーを排除する
        For i As Integer = 0 To MemberList.Count - 1
            If IsDisplayMember(MemberList(i).RecMember.Comment) = False Then     'インターバル時間内にはインテグの静止もありうる
                MemberList(i) = Nothing
            End If
        Next

        ReDim DateList(DataCount - 1)
        For Each q As ClassCsvMember In MemberList
            If q IsNot Nothing Then
                ReDim q.Data(DataCount - 1)
                Dim Interval As Integer = q.RecMember.Interval
            End If
        Next

        Frm.DispText(CommonResource.My.Resources.Res_ClassDataReader2300.Res_DataAnalyze)
        Frm.InitProgressBar(DataCount)

        '・データーの配分方法を考えよう
        '・はじめに日付の配列を作る、この配列数は未定、つまり日付と時間か秒の列は固定だ
        '・同時にその配列の日付と時間の配列を作る。
        '・３１６９のデーターはあらかじめ時系列である
        'はじめはすべてのメンバーに配列を作る
        '先頭行を見て、データータイプを区別する

        Dim MemberLen As Integer = MemberList.Count + 4
        ' Sized to exactly MemberLen, the count that a valid row must match.
        Dim PosArray(MemberLen - 1) As Integer
        Dim Chk As Integer
        Dim Count As Integer = 0

        Do            '※※※　先頭部はヘッダーが有るので日付がとれない

            Chk = Read.SplitLine(PosArray)
            If Chk = -1 Then
                Exit Do
            End If

            ' Only rows with exactly MemberLen fields are stored. Blank, short or over-long rows
            ' are skipped without advancing Count.
            If Chk = MemberLen Then
                DateList(Count) = GetDate(Buf, PosArray(0), PosArray(1))
                ' A row whose date does not parse leaves Count unchanged, so the next good row
                ' overwrites this slot and this row's values are never read.
                If DateList(Count) = Date.MinValue Then
                    Continue Do
                End If

                For i As Integer = 0 To MemberList.Count - 1    'Member.length = data.length + 4
                    If MemberList(i) IsNot Nothing Then
                        ' Field i + 4 holds column i, because the four leading fields come first.
                        MemberList(i).Data(Count) = AtoF(Buf(PosArray(i + 4)))
                    End If
                Next
                Count += 1
                ' Count And 15 is zero every 16th row, which limits how often the progress bar is
                ' refreshed.
                If (Count And 15) = 0 Then
                    Frm.DispProgressBar(Count, DataCount)
                End If
            End If
        Loop

        ' Padding the unused slots with Date.MaxValue keeps DateList ascending for
        ' Array.BinarySearch in ReadData.
        For i As Integer = Count To DateList.GetUpperBound(0)
            DateList(i) = Date.MaxValue
        Next
        Return True
    End Function

    ''' <summary>
    ''' Rejects date or time columns and any name IsHarm matches. When the Module9768Option flag
    ''' checked here is set, it keeps only INTEG or INTVL names and drops any containing WQ.
    ''' </summary>
    Private Shared Function IsDisplayMember(ByRef s As String) As Boolean
        If InStr(s, "DATE") OrElse InStr(s, "TIME") Then        '(JAPAN)There is no date time in this member
            Return False
        ElseIf IsHarm(s) Then
            Return False
        End If

        If Module9768Option.IsAppForLR5000 Then                 '(JAPAN)LR5000から値を瞬時の項目は排除する
            If InStr(s, "INTEG") = 0 AndAlso InStr(s, "INTVL") = 0 Then
                Return False
            End If
            If InStr(s, "WQ") Then
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' True for a name containing "(", "THD" or "TOTAL".
    ''' </summary>
    Private Shared Function IsHarm(ByRef s As String) As Boolean
        If InStr(s, "(") OrElse InStr(s, "THD") OrElse InStr(s, "TOTAL") Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Distance from Pos to the next zero byte, or -1 if Pos is outside Buf or no zero byte
    ''' follows.
    ''' </summary>
    Private Shared Function FieldLength(ByVal Buf() As Byte, ByVal Pos As Integer) As Integer
        Dim k As Integer = Pos
        Do While k >= 0 AndAlso k < Buf.Length
            If Buf(k) = 0 Then
                Return k - Pos
            End If
            k += 1
        Loop
        Return -1
    End Function

    ''' <summary>
    ''' Expects "2011/02/06" and "12:30:00". The separators are zeroed so AtoI reads 2011, 02, 06
    ''' and 12, 30, 00 at offsets 0, 5, 8 and 0, 3, 6. A failed check returns Nothing, which is
    ''' Date.MinValue, and out-of-range parts make New Date throw.
    ''' </summary>
    Private Shared Function GetDate(ByVal Buf() As Byte, ByVal DatePos As Integer, ByVal TimePos As Integer) As Date
        ' These minimum lengths keep the fixed offsets +8 and +6 inside their fields.
        If FieldLength(Buf, DatePos) < 9 OrElse FieldLength(Buf, TimePos) < 7 Then
            Return Nothing
        End If
        If Buf(DatePos + 4) = SLASH AndAlso Buf(DatePos + 7) = SLASH Then   '例　2011/02/06
            Buf(DatePos + 4) = 0
            Buf(DatePos + 7) = 0
            If Buf(TimePos + 2) = COLON AndAlso Buf(TimePos + 5) = COLON Then   '12:30:00
                Buf(TimePos + 2) = 0
                Buf(TimePos + 5) = 0
                Return New Date(AtoI(Buf(DatePos + 0)), AtoI(Buf(DatePos + 5)), AtoI(Buf(DatePos + 8)), _
                                AtoI(Buf(TimePos + 0)), AtoI(Buf(TimePos + 3)), AtoI(Buf(TimePos + 6)))
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Removes "[unit]" and, unless the language is English, rewrites the code names into Japanese
    ''' labels. For example, U1_INST_2[V] becomes the voltage CH1 label followed by the circuit 2
    ''' label.
    ''' </summary>
    Public Shared Function GetDispComment(ByVal rm As ClassRecMember, ByVal fCircuitN As Boolean) As String
        Dim Comment As String = Replace(rm.Comment, "[" & rm.UnitWithoutExp & "]", "")  '一応[]は削除する
        If ModuleString.IsLanguageEnglish() Then
            Return Comment
        End If

        ' Names for three-phase P, Q, S or PF drop the "_1" suffix, so no circuit label is added
        ' to them.
        If InStr(Comment, "P3") OrElse InStr(Comment, "Q3") OrElse InStr(Comment, "S3") OrElse InStr(Comment, "PF3") Then
            Comment = Replace(Comment, "_1", "")
        End If

        If Left(Comment, 2) = "F_" Then
            Comment = Replace(Comment, "F", "周波数")
        End If

        ' P_DEM_MAX is translated whole, before "_MAX" stripping in the other branch could split
        ' it.
        If InStr(Comment, "P_DEM_MAX") Then
            Comment = Replace(Comment, "P_DEM_MAX", "最大デマンド値 有効電力")
        Else
            ' Statistic suffixes are removed from the label; the attribute was already taken from
            ' the full name by GetAttribute.
            Comment = Replace(Comment, "_INST", "")
            Comment = Replace(Comment, "_MAX", "")
            Comment = Replace(Comment, "_MIN", "")
            Comment = Replace(Comment, "_AVE", "")

            ' Harmonic names keep their codes and get no circuit translation.
            If IsHarm(Comment) Then
                Return Comment
            End If

            Comment = Replace(Comment, "U1", "電圧CH1")
            Comment = Replace(Comment, "U2", "電圧CH2")
            Comment = Replace(Comment, "U3", "電圧CH3")
            Comment = Replace(Comment, "Uave", "電圧CH平均")
            Comment = Replace(Comment, "I1", "電流CH1")
            Comment = Replace(Comment, "I2", "電流CH2")
            Comment = Replace(Comment, "I3", "電流CH3")
            Comment = Replace(Comment, "I4", "電流CH4")
            Comment = Replace(Comment, "Iave", "電流CH平均")
            Comment = Replace(Comment, "P1", "有効電力CH1")
            Comment = Replace(Comment, "P2", "有効電力CH2")
            Comment = Replace(Comment, "P3", "有効電力CH3")         '有効電力
            Comment = Replace(Comment, "Q1", "無効電力CH1")
            Comment = Replace(Comment, "Q2", "無効電力CH2")
            Comment = Replace(Comment, "Q3", "無効電力CH3")
            Comment = Replace(Comment, "S1", "皮相電力CH1")
            Comment = Replace(Comment, "S2", "皮相電力CH2")
            Comment = Replace(Comment, "S3", "皮相電力CH3")
            Comment = Replace(Comment, "PF1", "力率CH1")
            Comment = Replace(Comment, "PF2", "力率CH2")
            Comment = Replace(Comment, "PF3", "力率CH3")

            Comment = Replace(Comment, "WP+_INTEG", "有効電力量(消費)")
            Comment = Replace(Comment, "WP-_INTEG", "有効電力量(回生)")
            Comment = Replace(Comment, "WQ+_INTEG", "無効電力量(遅れ)")
            Comment = Replace(Comment, "WQ-_INTEG", "無効電力量(進み)")
            Comment = Replace(Comment, "WP+_INTVL", "時間内 有効電力量(消費)")
            Comment = Replace(Comment, "WP-_INTVL", "時間内 有効電力量(回生)")
            Comment = Replace(Comment, "WQ+_INTVL", "時間内 無効電力量(遅れ)")
            Comment = Replace(Comment, "WQ-_INTVL", "時間内 無効電力量(進み)")

            Comment = Replace(Comment, "P_DEM_MAX", "デマンド値 最大有効電力")
            Comment = Replace(Comment, "P_DEM", "デマンド値 有効電力(消費)")
            Comment = Replace(Comment, "Q_DEM", "デマンド値 無効電力(遅れ)")
            Comment = Replace(Comment, "PF_DEM", "デマンド値 力率")

            ' PF is replaced before P; otherwise "PF" would become the active-power label followed
            ' by F.
            Comment = Replace(Comment, "PF", "力率")
            Comment = Replace(Comment, "P", "有効電力")
            Comment = Replace(Comment, "Q", "無効電力")
            Comment = Replace(Comment, "S", "皮相電力")
        End If
        ' "_1" gets a circuit label only when fCircuitN is set, while "_2" to "_4" always get one.
        Comment = Replace(Comment, "_1", IIf(fCircuitN, " 回路1", ""))
        Comment = Replace(Comment, "_2", " 回路2")
        Comment = Replace(Comment, "_3", " 回路3")
        Comment = Replace(Comment, "_4", " 回路4")
        Return Comment
    End Function

    Protected Overrides Sub ReadMemberInfo_(ByVal MemberList As System.Collections.Generic.List(Of ClassRecMember))

    End Sub

    Public Overrides Sub RefreshDateInfo()
    End Sub

    ''' <summary>
    ''' Builds a new list of each column's member on every call.
    ''' </summary>
    Public Overrides Function GetAllMember() As System.Collections.Generic.List(Of ClassRecMember)
        Dim res As New List(Of ClassRecMember)
        For Each qq As ClassCsvMember In MemberList
            res.Add(qq.RecMember)
        Next
        Return res
    End Function

    Public Overrides Sub ClearData()
        For Each q As ClassCsvMember In MemberList
            q.RecMember.ClearMeasData()
        Next
    End Sub

    Public Overrides Sub ReadData(ByVal Member As ClassRecMember, ByVal ReadDate As Date)
        Dim qList As New List(Of ClassRecMember)
        qList.Add(Member)
        ReadData(qList, ReadDate, ReadDate)
    End Sub

    Public Overrides Sub ReadData(ByVal Member As ClassRecMember, ByVal StartDate As Date, ByVal StopDate As Date)
        Dim qList As New List(Of ClassRecMember)
        qList.Add(Member)
        ReadData(qList, StartDate, StopDate)
    End Sub

    ''' <summary>
    ''' Copies each requested member's values for whole days StartDate..StopDate. Members are
    ''' expected to be ones returned by GetAllMember, since SearchCsvMember returns Nothing for
    ''' others.
    ''' </summary>
    Public Overrides Sub ReadData(ByVal arg_ReadList As List(Of ClassRecMember), _
                                    ByVal StartDate As Date, ByVal StopDate As Date)
        'CSVは完全一致しなくても良い
        Me.LastReadError = False
        If arg_ReadList Is Nothing Then
            Exit Sub
        End If

        Dim ReadList As New List(Of ClassRecMember)
        For Each xMember As ClassRecMember In arg_ReadList
            If xMember Is Nothing = False Then
                ReadList.Add(xMember)
            End If
        Next
        If ReadList.Count = 0 Then
            Exit Sub
        End If

        ' Reversed bounds are swapped, so the order of the two dates does not matter.
        If StartDate > StopDate Then
            Dim tmp As Date = StartDate
            StartDate = StopDate
            StopDate = tmp
        End If

        ' Both bounds become midnight. In The0HourIsToday mode, 2011/02/06 covers 00:00:00 to
        ' 23:59:59. Otherwise it covers 00:00:01 to 2011/02/07 00:00:00, so midnight counts as the
        ' previous day.
        StartDate = New Date(StartDate.Year, StartDate.Month, StartDate.Day)
        StopDate = New Date(StopDate.Year, StopDate.Month, StopDate.Day)
        If Me.ReadMode = IDataReader.idrReadMode.The0HourIsToday Then       '0時00分00秒はその日の１秒手前にし、その一秒後にする
            StopDate = StopDate.AddSeconds(86399)
        Else
            StartDate = StartDate.AddSeconds(1)    '翌日の０時00分00秒は前日に含ませる
            StopDate = StopDate.AddDays(1)
        End If

        ' A range entirely outside the stored rows adds nothing.
        If StartDate > LastDate OrElse StopDate < FirstDate Then
            Exit Sub
        End If

        If StartDate < FirstDate Then
            StartDate = FirstDate
        End If
        If StopDate > LastDate Then
            StopDate = LastDate
        End If

        '配列DateListのスタート、ストップ位置を得る
        Dim Pos1 As Integer = Array.BinarySearch(DateList, StartDate)
        If Pos1 < 0 Then
            Pos1 = Not Pos1
        End If

        Dim Pos2 As Integer = Array.BinarySearch(DateList, StopDate)
        If Pos2 < 0 Then
            Pos2 = (Not Pos2) - 1
        End If

        ' No stored row lies inside the range.
        If Pos2 < Pos1 Then
            Exit Sub
        End If

        For Each rm As ClassRecMember In ReadList   'メモリーセット
            Dim cm As ClassCsvMember = SearchCsvMember(rm)
            rm.MeasData.Add(cm.Data, DateList, Pos1, Pos2)
        Next
    End Sub

    ''' <summary>
    ''' Returns the date part only. With no members it returns Nothing, which is Date.MinValue.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property OldestDate() As Date
        Get
            If MemberList Is Nothing OrElse MemberList.Count = 0 Then
                Return Nothing
            End If
            Return FirstDate.Date
        End Get
    End Property

    Public Overloads Overrides ReadOnly Property NewestDate() As Date
        Get
            If MemberList Is Nothing OrElse MemberList.Count = 0 Then
                Return Nothing
            End If
            Return LastDate.Date
        End Get
    End Property

    ''' <summary>
    ''' All columns share one DateList, so the member list argument does not change the result.
    ''' </summary>
    Public Overrides Function GetSmallestNewDate(ByVal MemberList As System.Collections.Generic.List(Of ClassRecMember)) As Date
        Return NewestDate
    End Function

    Public Overrides Function GetBiggestNewDate(ByVal MemberList As System.Collections.Generic.List(Of ClassRecMember)) As Date
        Return NewestDate
    End Function

    Public Overrides Function GetSmallestOldDate(ByVal MemberList As System.Collections.Generic.List(Of ClassRecMember)) As Date
        Return OldestDate
    End Function

    ''' <summary>
    ''' The path given to the constructor, or empty.
    ''' </summary>
    Public Overrides ReadOnly Property ReadFileFullName() As String
        Get
            Return FileName
        End Get
    End Property
End Class
