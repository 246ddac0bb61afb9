' Reads and writes the comma-separated record project (.hrp) file that lists the units of a record
' folder. It keeps one ClassModuleInfo per ComID/ModuleID pair in InfoList. The constructor loads
' an existing file through ReadHrpFile and marks the loaded entries IsAlreadyExist. Add, AddInfo
' and SetStartDate then merge the current units into that list, and WriteFile or
' WriteHrpFileForDividedRecFolder writes it out. The file holds a header line whose third cell
' counts the measurement rows, then those rows, a blank line, and rows for units without
' measurement records. GetDividedRecFolderName maps a ComID to a subfolder name from a CSV beside
' the executable and caches the mapping in a shared list.
Imports System.IO
Imports Brilavel.SmartSite.Lib

''' <summary>
''' HiDataViewer用(RecFolderDispSetting.xml)
''' 記録フォルダ上の全ユニットの
''' 記録時設定をまとめたデータ（複数ユニットで共通系）
''' </summary>
''' <remarks></remarks>
Public Class ClassHrpFile
    ''' <summary>
    ''' One unit row of the hrp file. IsMeasRecord decides which of the two row groups the unit is
    ''' written to, and IsAlreadyExist controls whether SetStartDate may replace StartDate.
    ''' </summary>
    Public Class ClassModuleInfo
        Public ComID As Integer '処理中のユニットのコンポーネントID 
        Public ModuleID As Integer '制御ユニットのユニットID(9681) 制御ユニットを繋げられたユニットのユニットID(9774)
        Public ModuleType As Integer '処理中のユニットのユニット型式
        Public RecMemberCount As Integer 'レコードメンバー数
        Public Comment As String    '処理中のユニットのコメント
        Public StartDate As Date '記録開始時日時(yyyy-MM-dd)
        Public IsMeasRecord As Boolean '測定記録を持つユニットの場合 True
        Public IsAlreadyExist As Boolean '測定中に記録を開始せず
        '既存の測定中データにレコード記録を追加する場合 True

        Public Function Clone() As ClassModuleInfo
            ' Every field is a value type or a string, so the copy can be changed without touching
            ' the original entry.
            Return New ClassModuleInfo With {
                .ComID = ComID,
                .ModuleID = ModuleID,
                .ModuleType = ModuleType,
                .RecMemberCount = RecMemberCount,
                .Comment = Comment,
                .StartDate = StartDate,
                .IsMeasRecord = IsMeasRecord,
                .IsAlreadyExist = IsAlreadyExist}
        End Function
    End Class
    ''' <summary>
    ''' Cell positions of a unit row. ReadHrpFile indexes the split cells with these, so the order
    ''' must match the column order that WriteHrpFile passes to WriteLine.
    ''' </summary>
    Private Enum Hrp_Ver2
        comID               '処理中のユニットのコンポーネントID 
        ModuleID               '制御ユニットのユニットID(9681) 制御ユニットを繋げられたユニットのユニットID(9774)
        ModuleType             '処理中のユニットのユニット型式
        RecMemberCount               'レコードメンバー数
        Comment      '処理中のユニットのコメント
        StartDate           '記録開始時日時(yyyy-MM-dd)
    End Enum

    Private HrpFile As String
    ''' <summary>
    ''' Holds one entry per ComID/ModuleID pair. Add and AddInfo check SearchInfo before adding, so
    ''' SearchInfo's first match is the only match.
    ''' </summary>
    Private InfoList As New List(Of ClassModuleInfo)

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="a_HrpFile">読み込むhrpファイル</param>
    ''' <param name="fSuccess">正常に読み込んだ場合 True</param>
    ''' <remarks>読み込みに失敗した場合 リスト　なし</remarks>
    Public Sub New(a_HrpFile As String, ByRef fSuccess As Boolean)
        HrpFile = a_HrpFile
        ' A missing file counts as success with an empty list, so a new record folder starts from
        ' scratch.
        fSuccess = True
        If File.Exists(HrpFile) Then
            fSuccess = ReadHrpFile()
            If fSuccess Then
                For Each minfo In InfoList
                    ' Marking loaded entries as existing keeps SetStartDate from overwriting their
                    ' recorded start dates, except with an earlier date under fForce.
                    minfo.IsAlreadyExist = True
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' 既存ファイルを読み込む
    ''' </summary>
    ''' <returns>読み込みに失敗した場合 False</returns>
    ''' <remarks>読み込みに失敗した場合 リスト　なし</remarks>
    Private Function ReadHrpFile() As Boolean
        Dim filenum As Integer = FreeFile()
        ' Any failure while reading jumps to ErrorHandler: a short row, a non-numeric cell or
        ' reading past the end. Partial results are then discarded.
        On Error GoTo ErrorHandler
        FileOpen(filenum, HrpFile, OpenMode.Input)

        'read header 
        Dim strbuf As String = LineInput(filenum)
        Dim CellBufa As String() = Split(strbuf, ",")

        ' The header must have exactly three cells, as in "BRILAVEL Record Project File,2,3". The
        ' third cell is the number of measurement rows that follow.
        If CellBufa.GetUpperBound(0) <> 2 Then
            GoTo ErrorHandler
        End If

        'read record module info
        For i As Integer = 1 To CInt(CellBufa(2)) 'Member Count of Record Module
            strbuf = LineInput(filenum)
            ' The comment cell is quoted and may contain commas, so a plain Split would shift
            ' every later column.
            CellBufa = SplitHrpLine(strbuf)
            Dim minfo As New ClassModuleInfo
            With minfo
                .ComID = CInt(CellBufa(Hrp_Ver2.comID))
                .ModuleID = CInt(CellBufa(Hrp_Ver2.ModuleID))
                .ModuleType = CInt(CellBufa(Hrp_Ver2.ModuleType))
                .RecMemberCount = CInt(CellBufa(Hrp_Ver2.RecMemberCount))
                .Comment = CellBufa(Hrp_Ver2.Comment).Trim(""""c)
                ' WriteLine writes the date as #yyyy-MM-dd#, possibly with a time after a space.
                ' The first space-separated part has its # signs trimmed and is split on "-" into
                ' year, month and day. Any other shape leaves StartDate at its default value.
                Dim d As String() = Split(Split(CellBufa(Hrp_Ver2.StartDate))(0).Trim("#"c), "-")

                If d.Length = 3 Then
                    .StartDate = New Date(CInt(d(0)), CInt(d(1)), CInt(d(2)))
                End If

                .IsMeasRecord = True
            End With
            InfoList.Add(minfo)
        Next

        'read display module info
        If Not EOF(filenum) Then
            LineInput(filenum) '一行目は読み込み済み
            Do While Not EOF(filenum)
                strbuf = LineInput(filenum)
                CellBufa = SplitHrpLine(strbuf)
                Dim minfo As New ClassModuleInfo
                With minfo
                    .ComID = CInt(CellBufa(Hrp_Ver2.comID))
                    .ModuleID = CInt(CellBufa(Hrp_Ver2.ModuleID))
                    .ModuleType = CInt(CellBufa(Hrp_Ver2.ModuleType))
                    .RecMemberCount = CInt(CellBufa(Hrp_Ver2.RecMemberCount))
                    .Comment = CellBufa(Hrp_Ver2.Comment).Trim(""""c)
                    Dim d As String() = Split(Split(CellBufa(Hrp_Ver2.StartDate))(0).Trim("#"c), "-")

                    If d.Length = 3 Then
                        .StartDate = New Date(CInt(d(0)), CInt(d(1)), CInt(d(2)))
                    End If

                    .IsMeasRecord = False
                End With
                InfoList.Add(minfo)
            Loop
        End If
        FileClose(filenum)
        Return True

ErrorHandler:
        ' The list is emptied so a failed read never leaves a half-filled InfoList behind a False
        ' result.
        Err.Clear()

        FileClose(filenum)
        InfoList.Clear()
        Return False
    End Function

    ''' <summary>
    ''' Splits a unit row on commas that are outside double quotes; quotes are kept in the cells.
    ''' </summary>
    Friend Shared Function SplitHrpLine(line As String) As String()
        ' Example: 3,12,"a,b",5 gives four cells, 3, 12, "a,b" with its quotes, and 5. An empty
        ' line gives one empty cell.
        Dim cells As New List(Of String)
        Dim sb As New System.Text.StringBuilder
        Dim inQuote As Boolean = False
        For Each c As Char In line
            If c = """"c Then
                inQuote = Not inQuote
            End If
            If c = ","c AndAlso Not inQuote Then
                cells.Add(sb.ToString())
                sb.Clear()
            Else
                sb.Append(c)
            End If
        Next
        cells.Add(sb.ToString())
        Return cells.ToArray()
    End Function

    ''' <summary>
    ''' 記録フォルダ直下に書き込まれる設定系hrpファイルを作成する
    ''' </summary>
    ''' <param name="FileName">フルパス（ファイル名指定）</param>
    ''' <remarks></remarks>
    Public Overloads Shared Function WriteHrpFile(HrpInfo As List(Of ClassModuleInfo), FileName As String) As Boolean
        Dim filenum As Integer = FreeFile()
        Dim fSuccess As Boolean = True
        ' An empty list returns False before the file is opened, so an existing file is left
        ' untouched.
        If HrpInfo.Count = 0 Then
            Return False
        Else
            Try
                FileOpen(filenum, FileName, OpenMode.Output)
                '測定記録を持つモジュール
                Dim nMeasModule As Integer = 0
                For Each var In HrpInfo
                    If var.IsMeasRecord Then
                        nMeasModule += 1
                    End If
                Next

                ' The header count includes only measurement units, which is what ReadHrpFile uses
                ' to know where the first row group ends.
                Dim strline As String = "BRILAVEL Record Project File,2," & nMeasModule.ToString
                PrintLine(filenum, strline)

                '測定記録を持つモジュール情報リスト（制御ユニットはすべて）
                For Each var In HrpInfo
                    Dim minfo As ClassModuleInfo = var
                    If minfo.IsMeasRecord Then
                        With minfo
                            ' With Module9768Option.IsOptionRalviNoEnabled set, the member-count
                            ' column is written as 1. The RecMemberCount held in memory is
                            ' unchanged.
                            If Module9768Option.IsOptionRalviNoEnabled = True Then
                                WriteLine(filenum, .ComID, .ModuleID, .ModuleType, 1, .Comment, .StartDate)
                            Else
                                WriteLine(filenum, .ComID, .ModuleID, .ModuleType, .RecMemberCount, .Comment, .StartDate)
                            End If
                        End With
                    End If
                Next

                '測定記録をもたないモジュール情報リスト（着脱モジュールはいれない)
                '空行
                PrintLine(filenum, "")

                ' Units without measurement records are always written with their real
                ' RecMemberCount, after the blank separator.
                For Each var In HrpInfo

                    Dim minfo As ClassModuleInfo = var
                    If minfo.IsMeasRecord = False Then
                        With minfo
                            WriteLine(filenum, .ComID, .ModuleID, .ModuleType, .RecMemberCount, .Comment, .StartDate)
                        End With
                    End If
                Next
            Catch ex As Exception
                fSuccess = False
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Finally
                Try
                    FileClose(filenum)
                Catch ex As Exception
                    fSuccess = False
                End Try
            End Try
        End If
        Return fSuccess
    End Function

    ''' <summary>
    ''' 既存のファイル書き換え
    ''' </summary>
    ''' <remarks></remarks>
    Public Function WriteFile() As Boolean
        Return WriteHrpFile(InfoList, HrpFile)
    End Function

    Public ReadOnly Property Count As Integer
        Get
            Return InfoList.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns the first entry matching both ComID and ModuleID, or Nothing when none matches.
    ''' </summary>
    Private Function SearchInfo(ByVal ComID As Integer, ByVal ModuleID As Integer) As ClassModuleInfo
        For Each v In InfoList
            If (v.ComID = ComID And v.ModuleID = ModuleID) Then
                Return v
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' 記録フォルダ直下に書き込むhrpファイルに登録するモジュール情報を読み込む
    ''' </summary>
    ''' <returns>リストに最新の情報が登録されていれば True それ以外 False</returns>
    ''' <remarks>MasterInfoFileにRecModuleInfoがある場合それを呼び出す　ない場合 new　で作成する</remarks>
    Public Function Add(ComID As Integer, ModuleID As Integer, ModuleType As Integer, RecMemberCount As Integer, ModuleComment As String, Optional ByVal IsMeasRecordModule As Boolean = True) As Boolean
        ' An existing entry with the same RecMemberCount keeps its start date and returns True.
        ' IsMeasRecord can only be raised to True there, never lowered. A changed count resets the
        ' entry as newly started and returns False. Example: a loaded entry with 4 members, added
        ' again with 5, gets today's date and IsAlreadyExist False, so a later SetStartDate may
        ' replace that date.
        Dim minfo As ClassModuleInfo = SearchInfo(ComID, ModuleID)
        Dim fIsSameS As Boolean
        If minfo IsNot Nothing Then
            fIsSameS = minfo.RecMemberCount = RecMemberCount
            With minfo
                .ModuleType = ModuleType
                .RecMemberCount = RecMemberCount
                .Comment = ModuleComment
            End With

            If fIsSameS Then
                If IsMeasRecordModule = True Then
                    minfo.IsMeasRecord = True
                End If
            Else
                With minfo
                    .IsAlreadyExist = False
                    .IsMeasRecord = IsMeasRecordModule
                    ' Only the date part of Now is kept, matching the date-only text written to
                    ' the file.
                    .StartDate = New Date(Now.Year, Now.Month, Now.Day)
                End With
            End If
            Return fIsSameS
        Else
            ' A new unit is added with today's date and returns True, the same as an unchanged
            ' existing entry.
            minfo = New ClassModuleInfo
            'Info　セット
            With minfo
                .ComID = ComID
                .ModuleID = ModuleID
                .ModuleType = ModuleType
                .RecMemberCount = RecMemberCount
                .Comment = ModuleComment
                .IsMeasRecord = IsMeasRecordModule
                .StartDate = New Date(Now.Year, Now.Month, Now.Day)
            End With
            InfoList.Add(minfo)
            Return True
        End If

    End Function

    ''' <summary>
    ''' Nothing returns False. A duplicate key is ignored but still returns True. The given instance
    ''' is stored itself, not a clone.
    ''' </summary>
    Public Function AddInfo(minfo As ClassModuleInfo) As Boolean
        If minfo Is Nothing Then
            Return False
        Else
            If SearchInfo(minfo.ComID, minfo.ModuleID) Is Nothing Then
                InfoList.Add(minfo)
            End If
            Return True
        End If

    End Function
    ''' <summary>
    ''' 記録フォルダ直下に書き込むhrpファイルに登録するモジュール記録開始時刻を設定する
    ''' </summary>
    ''' <param name="fForce">真の場合　今回のトランスファで新規作成された記録フォルダの場合</param>
    ''' <remarks></remarks>
    Public Sub SetStartDate(ComID As Integer, ModuleID As Integer, StartDate As Date, Optional ByVal fForce As Boolean = False)
        ' An unknown ComID/ModuleID pair is ignored. Without fForce, only entries not loaded from
        ' the file take the date. With fForce, a loaded entry also takes the date if it is earlier
        ' than the stored one, so the earliest start is kept.
        Dim minfo As ClassModuleInfo = SearchInfo(ComID, ModuleID)
        If minfo IsNot Nothing Then
            If fForce Then
                If Not minfo.IsAlreadyExist OrElse StartDate < minfo.StartDate Then
                    minfo.StartDate = StartDate
                End If
            Else
                If Not minfo.IsAlreadyExist Then
                    minfo.StartDate = StartDate
                End If
            End If
        End If
    End Sub

    Public Function GetModuleInfoList() As ClassModuleInfo()
        ' The array is new, but its elements are the same objects held in InfoList, so changing
        ' them changes the list.
        Return InfoList.ToArray
    End Function

    ''' <summary>
    ''' 既存の記録フォルダに追記を行う場合
    ''' 記録なしのユニットによって表示単位が分かれるよう
    ''' RecFolder名を変更 Hrpファイルを作成する
    ''' </summary>
    ''' <param name="HrpInfoOrg"></param>
    ''' <param name="FileName"></param>
    ''' <returns></returns>
    Public Overloads Shared Function WriteHrpFileForDividedRecFolder(HrpInfoOrg As List(Of ClassModuleInfo), FileName As String) As Boolean
        ' Writes one hrp file per ComID into a folder named after FileName minus its last four
        ' characters. For example, ...\Rec.hrp gives files under ...\Rec\. Each file gets the
        ' header, the measurement rows and the blank line, but no rows for units without
        ' measurement records.
        Dim fSuccess As Boolean = True
        If HrpInfoOrg.Count = 0 Then
            Return False
        End If

        ' Works on a copy so the caller's list is not emptied as groups are removed.
        Dim RestInfo As New List(Of ClassModuleInfo)(HrpInfoOrg)
        'comidで
        While True
            If RestInfo.Count = 0 Then
                Exit While
            End If

            Dim NowInfo As New List(Of ClassModuleInfo)
            Dim NowComID As Integer = -1
            'Comid に最初に出てくるcomid を採用（記録フォルダ名にはならない)
            For Each minfo In RestInfo
                ' The first remaining entry fixes the ComID of this group. Later entries join it
                ' only when their ComID matches, so groups are written in order of first
                ' appearance.
                If NowComID = -1 Then
                    NowInfo.Add(minfo)
                    NowComID = minfo.ComID
                Else
                    If minfo.ComID = NowComID Then
                        NowInfo.Add(minfo)
                    End If
                End If

            Next
            '記録物ユニット数が０でもHrpファイル作成する

            'ファイル作成処理
            Dim filenum As Integer = FreeFile()
            ' A failure in one group shows a message and sets the result to False. The loop still
            ' goes on to the remaining groups.
            Try
                Dim FName As String = Left(FileName, FileName.Length - 4) & "\" & GetDividedRecFolderName(NowComID) & ".hrp"
                FileOpen(filenum, FName, OpenMode.Output)
                '測定記録を持つモジュール
                Dim nMeasModule As Integer = 0
                For Each var In NowInfo
                    If var.IsMeasRecord = True AndAlso var.IsMeasRecord = True Then
                        nMeasModule += 1
                    End If
                Next

                Dim strline As String = "BRILAVEL Record Project File,2," & nMeasModule.ToString
                PrintLine(filenum, strline)

                '測定記録を持つモジュール情報リスト（制御ユニットはすべて）
                For Each var In NowInfo
                    Dim minfo As ClassModuleInfo = var
                    If minfo.IsMeasRecord Then
                        With minfo
                            If Module9768Option.IsOptionRalviNoEnabled Then
                                WriteLine(filenum, .ComID, .ModuleID, .ModuleType, 1, .Comment, .StartDate)
                            Else
                                WriteLine(filenum, .ComID, .ModuleID, .ModuleType, .RecMemberCount, .Comment, .StartDate)
                            End If
                        End With
                    End If
                Next

                '空行
                PrintLine(filenum, "")

            Catch ex As Exception
                fSuccess = False
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Finally
                Try
                    FileClose(filenum)
                Catch ex As Exception
                    fSuccess = False
                End Try
            End Try
            For Each var In NowInfo
                ' Removes the entries of this group so the next pass starts at the next ComID. The
                ' loop ends once every entry has been grouped.
                RestInfo.Remove(var)
            Next
        End While
        Return fSuccess
    End Function

    Public Overloads Function WriteHrpFileForDividedRecFolder() As Boolean
        Return WriteHrpFileForDividedRecFolder(InfoList, HrpFile)
    End Function

    Private Class ClassDividedRecFolder
        Public Property ComID As Integer
        Public Property Name As String
    End Class
    ''' <summary>
    ''' Loaded on the first call and kept for the life of the process, so later edits to the CSV are
    ''' not seen. A missing or unreadable file leaves an empty list cached.
    ''' </summary>
    Private Shared x_RecFolder As List(Of ClassDividedRecFolder)
    Public Shared Function GetDividedRecFolderName(ComID As Integer) As String
        If x_RecFolder Is Nothing Then
            x_RecFolder = New List(Of ClassDividedRecFolder)
            Dim FilePath As String = IO.Path.Combine(Application.StartupPath, "RecFolderName.csv")
            If IO.File.Exists(FilePath) Then
                Dim sr As StreamReader = Nothing
                Try
                    sr = New StreamReader(FilePath, System.Text.Encoding.GetEncoding("shift_jis"))

                Catch ex As Exception
                    sr = Nothing

                End Try

                If sr IsNot Nothing Then
                    ' A bad line, such as one with a single cell or a non-numeric ComID, ends
                    ' reading. Rows read before it are kept.
                    Try
                        While sr.EndOfStream = False
                            'CSVファイルの一行を読み込む
                            Dim line As String = sr.ReadLine()
                            'まだ読み込める時は、読み込んだ文字列を処理する
                            Dim aCells As String() = Split(line, ",")
                            Dim func As New ClassDividedRecFolder
                            With func
                                ' Each line is ComID,Name in Shift_JIS.
                                .ComID = CInt(aCells(0))
                                .Name = aCells(1)
                            End With

                            x_RecFolder.Add(func)
                        End While
                    Catch ex As Exception
                    Finally
                        '閉じる
                        sr.Close()
                        sr.Dispose()
                    End Try
                End If
            End If
        End If
        ' The first row for this ComID whose name passes CheckFileNameString wins. If no row
        ' qualifies, the ComID itself is used with two digits, so 7 becomes "07".
        For Each var2 In x_RecFolder
            If var2.ComID = ComID Then
                Dim nowdirname As String = var2.Name
                'フォルダ名として問題ない
                If CheckFileNameString(nowdirname, False, Nothing) Then
                    Return var2.Name
                End If
            End If
        Next
        Return ComID.ToString("00")
    End Function

End Class
