' Collects string helpers: validators for file names, folder names, comments, mail and IP
' addresses, numeric ranges and hex text, plus Shift_JIS Base64 and MD5 helpers and date-format
' builders. Most validators return a Boolean and, when their fMsg flag is set, report the reason
' through ModuleSystem.AppMsgBox using text from the Res_ModuleString resources. The language
' setting and the date order are read from files in the application's startup folder on first use
' and then cached in module fields for the rest of the process, so later changes to those files
' are not seen. getDateFormat and ToDateValue both read the same cached date order, so formatting
' and parsing follow one order. StreamReaderEx, at the end, is a StreamReader that counts its
' ReadLine calls.
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports System.Net.Mail


Public Module ModuleString

    ' ######################################################################################
    ' # 文字列関連
    ' ######################################################################################
    '
    ' --------------------------------------------------------------------------------------
    ' 文字コード(UTF-8)を取得する
    ' --------------------------------------------------------------------------------------
    Public Function GetEncodingThisApp() As Encoding
        Return Encoding.UTF8
    End Function

    ' --------------------------------------------------------------------------------------
    ' 文字列が空かNothingのときTrueを返す
    ' --------------------------------------------------------------------------------------
    Public Function IsNullOrEmpty(ByRef s As String) As Boolean
        ' True only for Nothing or ""; a string of spaces counts as not empty.
        Return (s Is Nothing) OrElse (s = String.Empty)
    End Function

    ' --------------------------------------------------------------------------------------
    ' ファイル名に使用してよい文字列かどうか調べる
    ' --------------------------------------------------------------------------------------
    Public Function CheckFileNameString(ByVal FileName As String, Optional ByVal fMsg As Boolean = True, Optional ByRef MsgStr As String = Nothing) As Boolean
        Dim InvalidChar() As Char    'パス文字列に使えない文字
        Dim temp As Integer
        Dim s As String
        Dim code As Integer

        ' Uses the platform's set of characters invalid in file names, which is stricter than the
        ' path set used by CheckFolderString and also contains path separators such as '\' and
        ' '/'.
        InvalidChar = System.IO.Path.GetInvalidFileNameChars()

        'Fileが指定されていない
        FileName = Trim(FileName)
        ' Trimming happens first, so a name made only of spaces is reported as missing; the
        ' trimmed copy is local and the caller's string is unchanged.
        If FileName = "" Then
            ' MsgStr receives the reason even when fMsg is False, so a caller can show it in its
            ' own way.
            MsgStr = My.Resources.Res_ModuleString.Res_Message1
            GoTo CheckErr
        End If

        '最初の文字が.
        If FileName.Chars(0) = "." Then
            ' A name starting with a period is refused, e.g. ".txt".
            MsgStr = My.Resources.Res_ModuleString.Res_Attention1
            GoTo CheckErr
        End If

        ' Each character is checked against the invalid set and against codes 0 to 31; the first
        ' hit stops the scan and goes to the error exit.
        For temp = 0 To FileName.Length - 1
            Dim Caution As Boolean = False
            'FileName内に使用できない文字が含まれているか
            For j = 0 To InvalidChar.GetUpperBound(0)
                If FileName(temp) = InvalidChar(j) Then
                    Caution = True
                    Exit For
                End If
            Next
            'FileName内にコントロールコードが含まれているか
            code = Asc(FileName(temp))
            If Caution = True OrElse (0 <= code AndAlso code < 32) Then     '&H1F
                s = ""
                ' The message lists the printable invalid characters separated by spaces; codes
                ' below 32 are left out because they cannot be displayed.
                For j = 0 To InvalidChar.GetUpperBound(0)
                    If Asc(InvalidChar(j)) >= 32 Then                     '&H20
                        s &= InvalidChar(j) & " "
                    End If
                Next
                MsgStr = My.Resources.Res_ModuleString.Res_Attention2 & vbCrLf & s
                GoTo CheckErr
            End If
        Next
        '正常終了
        Return True

' Every failure path arrives here with MsgStr already set; the message box appears only when fMsg
' is True, and the result is False in every case.
CheckErr:
        If fMsg Then
            ModuleSystem.AppMsgBox(MsgStr, vbExclamation)
        End If
        Return False

    End Function

    ' --------------------------------------------------------------------------------------
    ' メールアドレスを表す文字列かどうかを検査する
    ' --------------------------------------------------------------------------------------
    Public Function CheckMailAddressString(ByVal AdrStr As String) As Boolean
        Dim r As Integer
        ' Nothing and "" are refused before the character scan.
        If IsNullOrEmpty(AdrStr) Then
            Return False
        End If
        ' "@"の個数を数える
        r = 0
        ' Each character must have an Asc code above that of a space and no higher than that of
        ' 'z'. This refuses spaces, control characters, '{', '|', '}', '~' and any character whose
        ' code lies outside that range, before the '@' signs are counted.
        For i As Integer = 0 To AdrStr.Length - 1
            Dim c As Char = AdrStr.Chars(i)
            Dim code As Integer = Asc(c)
            If code <= Asc(" "C) OrElse Asc("z"C) < code Then
                Return False
            ElseIf c = "@"C Then
                r += 1
            End If
        Next
        ' Exactly one '@' is required, e.g. "a@b@c" gives r = 2 and is refused.
        If r <> 1 Then
            Return False
        End If
        ' 文法的なエラーチェックはSystem.Net.Mail.MailAddressに任せる
        Try
            ' The MailAddress constructor throws on bad syntax; the object is discarded, and only
            ' whether an exception was raised matters.
            Dim Add As New MailAddress(AdrStr)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ' --------------------------------------------------------------------------------------
    ' IPアドレスを表す文字列かどうかを検査する
    ' --------------------------------------------------------------------------------------
    Public Function CheckIpAddressString(ByVal IpAdr As String) As Boolean
        Dim i As Integer
        Dim a As Integer
        Dim psv() As String
        psv = Split(IpAdr, ".")
        If psv.GetLength(0) <> 4 Then
            Return False
        End If
        For i = 0 To psv.GetUpperBound(0)
            ' Integer.TryParse with its default style allows surrounding white space and a leading
            ' sign, so parts such as " 1" or "+1" pass here; CheckIpAddress below accepts digits
            ' only.
            If Not Integer.TryParse(psv(i), a) Then
                Return False
            End If
            ' Each part must lie from 0 to 255, e.g. "256" fails.
            If a < 0 OrElse a > 255 Then
                Return False
            End If
        Next
        Return True
    End Function

    ' --------------------------------------------------------------------------------------
    ' 文字列の長さ(バイト数)を返す
    ' --------------------------------------------------------------------------------------
    Public Function StrLenB(ByVal s As String) As Integer
        Dim i As Integer
        Dim a As Integer
        Dim len As Integer

        ' Nothing and "" both give 0.
        If IsNullOrEmpty(s) Then Return 0
        len = 0
        ' A character whose Asc value lies from 0 to 255 counts as one byte and any other as two.
        ' For example, "ab" gives 2, and each character outside that range adds 2 instead of 1.
        For i = 0 To s.Length - 1
            a = Asc(s(i))
            If (0 <= a) And (a <= 255) Then
                len = len + 1
            Else
                len = len + 2
            End If
        Next
        Return len
    End Function


    ''' <summary>
    ''' The text is encoded as Shift_JIS bytes before Base64, so FromBase64 must use the same
    ''' encoding for a round trip; characters that Shift_JIS cannot represent do not come back
    ''' unchanged.
    ''' </summary>
    Function ToBase64(ByVal org As String) As String
        Return System.Convert.ToBase64String(System.Text.Encoding.GetEncoding("shift_jis").GetBytes(org))
    End Function

    Function FromBase64(ByVal org As String) As String
        Dim b() As Byte
        ' Convert.FromBase64String throws FormatException for text that is not valid Base64, and
        ' the exception is not caught here.
        b = System.Convert.FromBase64String(org)
        Return System.Text.Encoding.GetEncoding("shift_jis").GetString(b)
    End Function

    ''' <summary>
    ''' The hash is taken over the Shift_JIS bytes of the input, so it matches another MD5 hex
    ''' string only if the same bytes were hashed; the 16-byte digest becomes 32 lowercase hex
    ''' characters.
    ''' </summary>
    Public Function getMd5Hash(ByVal input As String) As String
        ' Convert the input string to a byte array and compute the hash.
        Dim data As Byte() = MD5.Create().ComputeHash(System.Text.Encoding.GetEncoding("shift_jis").GetBytes(input))

        ' Create a new Stringbuilder to collect the bytes
        ' and create a string.
        Dim sBuilder As New StringBuilder()

        ' Loop through each byte of the hashed data 
        ' and format each one as a hexadecimal string.
        Dim i As Integer
        For i = 0 To data.Length - 1
            sBuilder.Append(data(i).ToString("x2"))
        Next i

        ' Return the hexadecimal string.
        Return sBuilder.ToString()

    End Function


    '================================================================================
    '十六進文字列を返す
    ' i     : 入力値(Long)
    ' keta  : 返却する文字列長
    '改定履歴　2008年03月18日(火)
    '================================================================================
    Function HexN(ByVal i As Integer, ByVal keta As Integer) As String
        Dim s As String

        ' keta is clamped to 1..8, the most hex digits an Integer can need.
        If keta < 1 Then
            keta = 1
        ElseIf keta > 8 Then
            keta = 8
        End If

        ' Hex of a negative Integer gives its 8-digit two's-complement form, e.g. -1 gives
        ' "FFFFFFFF".
        s = Hex(i)
        If s.Length < keta Then
            ' Seven zeros plus at least one digit always cover a keta of up to 8. For example,
            ' HexN(255, 4) builds "0000000FF" and keeps its right 4 characters, giving "00FF".
            HexN = Right("0000000" & Hex(i), keta)
        Else
            ' A value wider than keta is returned whole, not cut: HexN(4096, 2) gives "1000".
            HexN = s
        End If
    End Function

    '================================================================================
    'テキストボックスをフォーカスを当て全選択する
    'Text  : テキストボックス
    '改定履歴　2008年03月18日(火)
    '================================================================================
    Sub FocusTextBox(ByVal Text As TextBox)
        ' The whole text is selected before focusing, so the user's next keystroke replaces it.
        Text.SelectionStart = 0
        Text.SelectionLength = Len(Text.Text)
        Text.Focus()
    End Sub

    '--------------------------------------------------------------------------------
    '制御文字(0x00-0x1f)を除いた文字列を返す
    '--------------------------------------------------------------------------------
    Public Function RemoveEscapeChar(ByVal s As String) As String
        Dim i As Integer
        Dim a As String
        RemoveEscapeChar = ""
        ' Mid is 1-based, hence the loop runs from 1 To Len(s); Len(Nothing) is 0, so Nothing
        ' gives "".
        For i = 1 To Len(s)
            a = Mid(s, i, 1)
            ' Codes 0 to &H1F are dropped and everything from &H20 upward is kept, e.g. "a" &
            ' vbTab & "b" gives "ab".
            If AscW(a) < &H0 Or AscW(a) >= &H20 Then
                RemoveEscapeChar &= a
            End If
        Next
    End Function

    ' --------------------------------------------------------------------------------------
    ' コメント欄に使用できない文字が含まれていないかチェックする
    '
    ' @arg  s    検査対象文字列
    ' @arg  fMsg Trueの場合メッセージボックスで警告する
    ' --------------------------------------------------------------------------------------
    Public Function CheckCommentString(ByVal s As String, Optional ByVal fMsg As Boolean = True) As Boolean
        ' These are the characters not allowed in a comment: comma, double quote, single quote and
        ' period.
        Dim psvErrCode() As String = {",", """", "'", "."}
        Dim i As Integer
        Dim msg As String

        For i = 0 To UBound(psvErrCode)
            ' InStr returns a 1-based position, and any nonzero position converts to True. InStr
            ' on Nothing returns 0, so Nothing passes.
            If InStr(s, psvErrCode(i)) Then GoTo CheckErr
        Next
        Return True

CheckErr:
        If fMsg Then
            ' The message lists all four forbidden characters, not only the one that was found.
            msg = My.Resources.Res_ModuleString.Res_CommentStringError & vbCrLf & vbCrLf
            For i = 0 To UBound(psvErrCode)
                msg = msg & psvErrCode(i) & ("   ")
            Next
            ModuleSystem.AppMsgBox(msg, vbExclamation)
        End If
        Return False

    End Function

    Public Function CheckCommentString(ByVal c As System.Windows.Forms.Control, Optional ByVal fMsg As Boolean = True) As Boolean

        ' The control's text is rewritten without control characters before the check, so this
        ' overload changes what the user sees even when the check passes.
        c.Text = ModuleString.RemoveEscapeChar(c.Text)
        If Not ModuleString.CheckCommentString(c.Text, fMsg) Then
            If fMsg Then
                ' A TextBox also has its whole text selected; any other control only receives
                ' focus.
                If TypeOf c Is TextBox Then
                    FocusTextBox(DirectCast(c, TextBox))
                Else
                    c.Focus()
                End If
            End If
            Return False
        Else
            Return True
        End If
    End Function

    ' --------------------------------------------------------------------------------------
    '   文字列が範囲内(AbsMin~AbsMax)のの数値を表しているか
    '                     AbsMin   <=   |str|   <=   AbsMax  (0も可)
    '
    '   OUT ErrMsg : エラーメッセージに使用する文字列
    ' --------------------------------------------------------------------------------------
    Function IsValid(ByVal str As String, ByVal AbsMin As Single, ByVal AbsMax As Single, ByRef ErrMsg As String) As Boolean
        Dim v As Single

        ' Starts as False, so every path that reaches the label returns False.
        IsValid = False
        ErrMsg = ""
        ' IsNumeric screens the text, and a CSng failure still jumps to the error message.
        If str <> "" AndAlso IsNumeric(str) Then
            Try
                v = CSng(str)
            Catch ex As Exception
                GoTo Error_Renamed
            End Try
            ' Only magnitudes are compared, so the signs of the input and of the limits are
            ' ignored.
            AbsMin = System.Math.Abs(AbsMin)
            AbsMax = System.Math.Abs(AbsMax)
            v = System.Math.Abs(v)
            ' Accepts zero, or AbsMin <= |v| <= AbsMax. For example, with AbsMin 0.5 and AbsMax
            ' 10, "-3" and "0" pass, while "0.2" and "12" fail.
            If Not (v > AbsMax) AndAlso (v = 0 OrElse v >= AbsMin) Then
                Return True
            End If
        End If
' Reached by falling through for non-numeric or out-of-range text, and by the GoTo when CSng
' fails; ErrMsg is filled in each of these cases.
Error_Renamed:
        ErrMsg = My.Resources.Res_ModuleString.Res_IsValidError1 & vbCrLf & String.Format(My.Resources.Res_ModuleString.Res_IsValidError2, AbsMin.ToString, AbsMax.ToString)

        '        -AbsMax   <   Str   <  -AbsMin
        '        AbsMin     <   Str   <    AbsMax
    End Function

    ' :MOD START: 2008.11.17
    ' --------------------------------------------------------------------------------------
    '   文字列が範囲内(AbsMin~AbsMax)のの数値を表しているか
    '                     AbsMin   <=   |str|   <=   AbsMax  (0も可)
    '
    '   OUT ErrMsg : エラーメッセージに使用する文字列
    ' --------------------------------------------------------------------------------------
    Function IsValid2(ByVal str As String, ByVal AbsMin As Single, ByVal AbsMax As Single, ByRef ErrMsg As String) As Boolean
        Dim v As Single

        ' Runs the same test as IsValid; only the error text differs.
        IsValid2 = False
        ErrMsg = ""
        If str <> "" AndAlso IsNumeric(str) Then
            Try
                v = CSng(str)
            Catch ex As Exception
                GoTo Error_Renamed
            End Try
            AbsMin = System.Math.Abs(AbsMin)
            AbsMax = System.Math.Abs(AbsMax)
            v = System.Math.Abs(v)
            If Not (v > AbsMax) AndAlso (v = 0 OrElse v >= AbsMin) Then
                Return True
            End If
        End If
Error_Renamed:
        ' Reports the range as -AbsMax to +AbsMax through Res_IsValidError3, leaving AbsMin out of
        ' the message.
        ErrMsg = My.Resources.Res_ModuleString.Res_IsValidError1 & vbCrLf & String.Format(My.Resources.Res_ModuleString.Res_IsValidError3, "-" & AbsMax.ToString, "+" & AbsMax.ToString)

        '        -AbsMax   <   Str   <  -AbsMin
        '        AbsMin     <   Str   <    AbsMax
    End Function
    ' :MOD E.N.D.: 2008.11.17

    ' --------------------------------------------------------------------------------------
    '   フォルダ名に使って良い文字列かどうか調べる
    ' --------------------------------------------------------------------------------------
    Public Function CheckFolderString(ByVal FolderName As String, Optional ByVal fMsg As Boolean = True) As Boolean

        Dim InvalidChar() As Char    'パス文字列に使えない文字
        Dim temp As Integer
        Dim s As String
        Dim code As Integer

        ' Uses the platform's invalid path set, which does not contain '\', so a relative path
        ' with subfolders can pass.
        InvalidChar = System.IO.Path.GetInvalidPathChars()


        'フォルダパスが指定されていない
        If FolderName Is Nothing Then
            ' Nothing is refused without a message, even when fMsg is True.
            Return False
        End If

        '長さ30文字越えている
        If Len(FolderName) > 30 Then
            ' The 30-character limit is checked before trimming, so surrounding spaces count
            ' toward it.
            If fMsg Then ModuleSystem.AppMsgBox(My.Resources.Res_ModuleString.Res_FolderStringError1, vbExclamation)
            Return False
        End If

        'Fileが指定されていない
        FolderName = Trim(FolderName)
        If FolderName = "" Then
            ' A name made only of spaces is reported as missing.
            If fMsg Then ModuleSystem.AppMsgBox(My.Resources.Res_ModuleString.Res_FolderStringError2, vbExclamation)
            Return False
        End If

        '最初の文字が.
        If FolderName.Chars(0) = "." Then
            ' A leading period is refused, e.g. ".cache".
            If fMsg Then ModuleSystem.AppMsgBox(My.Resources.Res_ModuleString.Res_FolderStringError3, vbExclamation)
            Return False
        End If

        ' Uses the same per-character scan as CheckFileNameString: an invalid path character or a
        ' code below 32 fails the whole name.
        For temp = 0 To FolderName.Length - 1
            Dim Caution As Boolean = False
            'FileName内に使用できない文字が含まれているか
            For j = 0 To InvalidChar.GetUpperBound(0)
                If FolderName(temp) = InvalidChar(j) Then
                    Caution = True
                    Exit For
                End If
            Next

            'FileName内にコントロールコードが含まれているか
            code = Asc(FolderName(temp))
            If Caution = True OrElse (0 <= code AndAlso code < 32) Then     '&H1F
                If fMsg Then
                    s = ""
                    For j = 0 To InvalidChar.GetUpperBound(0)
                        ' Unlike CheckFileNameString, every invalid character is listed here,
                        ' control codes included.
                        s &= InvalidChar(j) & " "
                    Next
                    ModuleSystem.AppMsgBox(My.Resources.Res_ModuleString.Res_FolderStringError4 & vbCrLf & s, vbExclamation)
                End If
                Return False
            End If
        Next

        '正常終了
        Return True

    End Function

    '================================================================================
    '文字列が16進表現の場合、Trueを返す
    'str  : 入力文字列

    '改定履歴　2008年03月18日(火)
    '================================================================================
    Function CheckHex(ByVal str As String) As Boolean
        ' Or evaluates both sides, and str = "" is already True for Nothing under VB string
        ' comparison, so both Nothing and "" return False.
        If str = "" Or str Is Nothing Then
            Return False
        End If
        For Each c As Char In str
            ' Uri.IsHexDigit accepts only 0-9, a-f and A-F, so prefixes fail: "1F" passes, but
            ' "0x1F" and "&H1F" do not.
            If Not Uri.IsHexDigit(c) Then
                Return False
            End If
        Next
        Return True
    End Function

    '================================================================================
    '文字列を数値に変換できる場合、Trueを返しす
    '改定履歴　2010年01月19日(木)
    '================================================================================
    Public Function CheckNumeric(ByVal str As String) As Boolean
        Try
            ' And evaluates both sides, so Nothing makes IndexOf throw and the Catch returns
            ' False. Text containing a period is refused: "12" gives True and "1.5" gives False.
            CheckNumeric = IsNumeric(str) And str.IndexOf(".") < 0
            ' CInt runs only for its exception: text outside the Integer range, such as
            ' "99999999999", throws and returns False. The converted value itself is not used.
            Dim n As Integer = CInt(str)
        Catch ex As Exception
            Return False
        End Try
    End Function

    '================================================================================
    'ファイル名が等しければ、Trueを返す
    'a,b : 比較するファイル名

    '改定履歴　2008年03月18日(火)
    '================================================================================
    Public Function CompFileName(ByVal a As String, ByVal b As String) As Boolean
        ' Both names are upper-cased before comparing, so "A.TXT" equals "a.txt"; a Nothing
        ' argument throws.
        Return a.ToUpper = b.ToUpper
    End Function


    ' --------------------------------------------------------------------------------------
    '   IPアドレス文字列を確認する
    '   機能： IPアドレスに指定された文字列状態を確認する
    '   戻り値：True:  正
    '           False: 不正
    '   引数 ：AllowAllSpace --> Trueの時は項目の値がすべて空白可能
    ' --------------------------------------------------------------------------------------
    Public Function CheckIpAddress(ByVal IpAdr As String, ByVal AllowAllSpace As Boolean) As Boolean

        Dim i As Integer
        Dim psv() As String

        psv = Split(IpAdr, ".")
        If psv.GetLength(0) <> 4 Then
            Return False
        End If
        ' With AllowAllSpace set, "..." (all four parts empty) is accepted. The loop stops at the
        ' first non-empty part, so i passes the last index only when no such part exists.
        If AllowAllSpace Then
            For i = 0 To psv.GetUpperBound(0)
                If psv(i) <> "" Then Exit For
            Next
            If i = psv.GetUpperBound(0) + 1 Then
                Return True
            End If
        End If
        For i = 0 To psv.GetUpperBound(0)
            Dim s As String = psv(i)
            ' Each part must consist only of ASCII digits. Trimming leading zeros and limiting the
            ' length to 3 refuses long digit strings such as "99999999999" before CInt could
            ' overflow, while "010" trims to "10" and passes. OrElse keeps CInt from running on
            ' non-digit text.
            If Not IsDigit(s) OrElse s.TrimStart("0"c).Length > 3 OrElse CInt(s) > 255 Then
                Return False
            End If
        Next
        Return True

    End Function

    ' --------------------------------------------------------------------------------------
    ' 文字cが半角0~9ならTrue, それ以外はFalse
    ' --------------------------------------------------------------------------------------
    Public Function IsDigit(ByVal c As Char) As Boolean
        Dim code As Integer
        ' (0~9)=(&H30~&H39)
        code = Asc(c)
        ' Only ASCII '0' to '9' (&H30 to &H39) pass; full-width digits and signs do not.
        Return (&H30 <= code And code <= &H39)
    End Function

    ' --------------------------------------------------------------------------------------
    ' 文字列sがすべて半角0~9ならTrue, それ以外はFalse
    '
    ' Pre : s = "" ならFalseが返る
    '  Ex : IsDigit("123") = True
    '       IsDigit("0123") = True
    '       IsDigit("-123") = False
    '       IsDigit("a123") = False
    ' --------------------------------------------------------------------------------------
    Public Function IsDigit(ByVal s As String) As Boolean
        ' (0~9)=(&H30~&H39)
        If s = "" Then Return False

        ' The loop is reached only for non-empty text, because the test above is also True for
        ' Nothing; each character goes through the Char overload.
        For i As Integer = 0 To s.Length - 1
            If Not IsDigit(s.Chars(i)) Then
                Return False
            End If
        Next
        Return True
    End Function

    ' --------------------------------------------------------------------------------------
    ' 言語(日本語あるいは英語)を取得する
    ' --------------------------------------------------------------------------------------
    ' 言語判定ファイルがある時は、英語と判定する
    Private bCheckLanguage As Boolean = False
    Private bCheckChineseLanguate As Boolean = False
    Private bIsEnglish As Boolean = False
    Private bIsChinese As Boolean = False
    ''' <summary>
    ''' Checks for a LanguageIsEnglish file in the startup folder only once. The result is cached in
    ''' bIsEnglish, and bCheckLanguage records that the check has been done.
    ''' </summary>
    Public Function IsLanguageEnglish() As Boolean
        If bCheckLanguage Then
            Return bIsEnglish
        Else
            bCheckLanguage = True
            bIsEnglish = System.IO.File.Exists(System.IO.Path.Combine(Windows.Forms.Application.StartupPath, "LanguageIsEnglish"))
            Return bIsEnglish
        End If
    End Function
    ''' <summary>
    ''' Performs the same one-time check for a LanguageIsChinese file and caches the result in its
    ''' own pair of fields.
    ''' </summary>
    Public Function IsLanguageChinese() As Boolean
        If bCheckChineseLanguate Then
            Return bIsChinese
        Else
            bCheckChineseLanguate = True
            bIsChinese = System.IO.File.Exists(System.IO.Path.Combine(Windows.Forms.Application.StartupPath, "LanguageIsChinese"))
            Return bIsChinese
        End If
    End Function
    Public Function IsLanguageJapanese() As Boolean
        ' Japanese is the default when neither file exists. If both files exist, English and
        ' Chinese both report True and Japanese reports False.
        Return Not IsLanguageEnglish() AndAlso Not IsLanguageChinese()
    End Function

    ''// 年月日表記(表示の順番)設定ファイル

    Private bCheck As Boolean = False
    ''// 年月日表記(表示の順番)
    Private Enum DateString
        ''' <summary>
        ''' These values are what Date.txt must hold on its first line: 0 for year-month-day, 1 for
        ''' month-day-year and 2 for day-month-year.
        ''' </summary>
        yyyyMMdd = 0
        MMddyyyy = 1
        ddMMyyyy = 2
    End Enum
    ''' <summary>
    ''' Year-first stays in effect when Date.txt is absent and the language is not English, or when
    ''' the file cannot be read.
    ''' </summary>
    Private _DateFormat As DateString = DateString.yyyyMMdd
    Private ReadOnly Property DateFormat() As DateString
        Get
            ''  初期化が終わっていない場合
            If bCheck = False Then
                ' The flag is set before reading, so a failed read is not retried, and the default
                ' stays for the rest of the process.
                bCheck = True

                Dim tmpFile As String = System.IO.Path.Combine(Windows.Forms.Application.StartupPath, "Date.txt")

                ''  ファイルがない場合
                If Not System.IO.File.Exists(tmpFile) Then
                    ''  英語の場合
                    If IsLanguageEnglish() Then
                        ' Without Date.txt, English switches to month-first, while Chinese and
                        ' Japanese keep year-first.
                        _DateFormat = DateString.MMddyyyy
                    End If
                Else
                    ''  ファイルがある場合
                    Dim tmpReader As System.IO.StreamReader = Nothing

                    Try
                        tmpReader = New System.IO.StreamReader(tmpFile)
                        ' CInt of the first line is stored straight into the enum, so any integer
                        ' is accepted. A non-numeric line throws, and the exception is swallowed,
                        ' leaving year-first in place.
                        _DateFormat = CInt(tmpReader.ReadLine())
                    Catch ex As Exception
                    Finally
                        ' The reader is closed whether or not parsing succeeded.
                        If tmpReader IsNot Nothing Then
                            tmpReader.Close()
                            tmpReader.Dispose()
                        End If
                    End Try
                End If
            End If

            '' OK
            Return _DateFormat
        End Get
    End Property
    '======================================================================================================
    ''' <summary>
    ''' CE とかwindows フォーマット
    ''' </summary>
    ''' <param name="target_d">目的のフォーマット</param>
    ''' <param name="y">年も表示するか</param>
    ''' <param name="m">月も表示するか</param>
    ''' <param name="d">日も表示するか</param>
    ''' <param name="y_figure2">年の下2ケタのみ表示するか</param>
    ''' <param name="indString">区切りたい文字列があれば指定</param>
    ''' <returns>フォーマットされた表示</returns>
    ''' <remarks></remarks>
    '======================================================================================================
    Public Function getCEDateString(ByVal target_d As Date, ByVal y As Boolean, ByVal m As Boolean, ByVal d As Boolean, Optional ByVal y_figure2 As Boolean = False, Optional ByVal indString As String = "") As String
        ' Builds the date text directly from the value rather than from a format string. Each part
        ' is zero-padded: the year to 4 digits, or to 2 digits with y_figure2 by taking Year Mod
        ' 100.
        Dim str As String = ""
        If y = True Then
            If y_figure2 = False Then
                str = target_d.Year.ToString("0000")
            Else
                str = (target_d.Year Mod 100).ToString("00")
            End If
        End If
        If m = True Then
            ' The separator goes before the month only when the year was written.
            If y = True Then
                str &= indString
            End If
            str &= target_d.Month.ToString("00")
        End If
        If d = True Then
            ' The separator before the day depends only on the month, so a year and a day without
            ' a month are joined with no separator.
            If m = True Then
                str &= indString
            End If
            str &= target_d.Day.ToString("00")
        End If

        Return str
    End Function

    Public Function getDateFormat_Monitoring(ByVal y As Boolean, ByVal m As Boolean, ByVal d As Boolean, Optional ByVal y_figure2 As Boolean = False, Optional ByVal indString As String = "", Optional ByVal japaneseDate As Boolean = False) As String
        ' Returns the fixed year-month-day pattern whatever the arguments and the configured
        ' order.
        Return "yyyy-MM-dd"
    End Function

    ' --------------------------------------------------------------------------------------
    ' 画面表示用の日付書式指定文字列を取得する
    '
    ' @arg   y        : Trueのとき、年を表示する
    ' @arg   m        : Trueのとき、月を表示する
    ' @arg   d        : Trueのとき、日を表示する
    ' @arg   y_figure2: Trueのとき、年の下2ケタで表示する
    ' @arg   indString: 年月日の区切りに挿入する文字列
    ' --------------------------------------------------------------------------------------
    Public Function getDateFormat(ByVal y As Boolean, ByVal m As Boolean, ByVal d As Boolean, Optional ByVal y_figure2 As Boolean = False, Optional ByVal indString As String = "", Optional ByVal japaneseDate As Boolean = False) As String
        Dim strFormat As String = ""

        ''// 体裁
        If japaneseDate = True And indString = "" Then indString = "/"
        ' Reading DateFormat loads Date.txt on first use. A japaneseDate request with no separator
        ' has already defaulted the separator to "/", and that separator still applies if the
        ' Japanese layout is turned off below.
        If DateFormat = DateString.yyyyMMdd Then
            ' Japanese unit suffixes are used only in year-first order under the Japanese setting;
            ' English or Chinese fall back to separators, e.g. "yyyy/MM/dd".
            If Not IsLanguageJapanese() Then japaneseDate = False
            strFormat = getDateString_yyyyMMdd(y, m, d, y_figure2, indString, japaneseDate)
        ElseIf DateFormat = DateString.MMddyyyy Then
            strFormat = getDateString_MMddyyyy(y, m, d, y_figure2, indString)
        Else
            strFormat = getDateString_ddMMyyyy(y, m, d, y_figure2, indString)
        End If

        Return strFormat
    End Function

    '--------------------------------------------------------------
    ''// 体裁 : 年 → 月 → 日
    Private Function getDateString_yyyyMMdd(ByVal y As Boolean, ByVal m As Boolean, ByVal d As Boolean, ByVal y_figure2 As Boolean, ByVal indString As String, ByVal japaneseDate As Boolean) As String
        Dim strFormat As String = ""

        ''  年
        If y Then
            If y_figure2 Then
                strFormat = "yy"
            Else
                strFormat = "yyyy"
            End If
            If japaneseDate Then strFormat &= My.Resources.Res_ModuleString.Res_Year
        End If

        ''  月
        If m Then
            ' The Japanese layout skips separators and appends Res_Year, Res_Month and Res_Day
            ' after each part instead; the month separator is added only when a year comes before
            ' it.
            If Not japaneseDate And y Then strFormat &= indString
            strFormat &= "MM"
            If japaneseDate Then strFormat &= My.Resources.Res_ModuleString.Res_Month
        End If

        ''  日
        If d Then
            ' The day separator depends only on the month, so y and d without m give "yyyydd".
            If Not japaneseDate And m Then strFormat &= indString
            strFormat &= "dd"
            If japaneseDate Then strFormat &= My.Resources.Res_ModuleString.Res_Day
        End If

        Return strFormat
    End Function

    '--------------------------------------------------------------
    ''// 体裁 : 月 → 日 → 年
    Private Function getDateString_MMddyyyy(ByVal y As Boolean, ByVal m As Boolean, ByVal d As Boolean, ByVal y_figure2 As Boolean, ByVal indString As String) As String
        Dim strFormat As String = ""

        ''  月
        If m Then
            strFormat = "MM"
        End If

        ''  日
        If d Then
            ' A day without a month gets no leading separator.
            If m Then strFormat &= indString
            strFormat &= "dd"
        End If

        ''  年
        If y Then
            ' The year comes last, so it takes a separator whenever something precedes it; e.g.
            ' all three parts with "/" give "MM/dd/yyyy".
            If m OrElse d Then strFormat &= indString
            If y_figure2 Then
                strFormat &= "yy"
            Else
                strFormat &= "yyyy"
            End If
        End If

        Return strFormat
    End Function

    '--------------------------------------------------------------
    ''// 体裁 : 日 → 月 → 年
    Private Function getDateString_ddMMyyyy(ByVal y As Boolean, ByVal m As Boolean, ByVal d As Boolean, ByVal y_figure2 As Boolean, ByVal indString As String) As String
        Dim strFormat As String = ""

        ''  日
        If d Then
            strFormat = "dd"
        End If

        ''  月
        If m Then
            If d Then strFormat &= indString
            strFormat &= "MM"
        End If

        ''  年
        If y Then
            ' All three parts with "." give "dd.MM.yyyy", and a month and year alone give
            ' "MM.yyyy".
            If m OrElse d Then strFormat &= indString
            If y_figure2 Then
                strFormat &= "yy"
            Else
                strFormat &= "yyyy"
            End If
        End If

        Return strFormat
    End Function

    'DateTime.MinValue=エラー
    Public Function ToDateValue(ByVal CultureDateString As String) As Date
        Try
            Dim c As System.Globalization.CultureInfo
            ' The parsing culture follows the configured date order. en-US reads month first,
            ' en-GB day first and ja-JP year first.
            Select Case DateFormat
                Case DateString.MMddyyyy
                    c = New System.Globalization.CultureInfo("en-US")
                Case DateString.ddMMyyyy
                    c = New System.Globalization.CultureInfo("en-GB")
                Case Else
                    c = New System.Globalization.CultureInfo("ja-JP")
            End Select
            Return System.DateTime.Parse(CultureDateString, c)
        Catch ex As Exception
            Return DateTime.MinValue
        End Try
    End Function

End Module


''' <summary>
''' A StreamReader that opens the file for reading while allowing other processes to keep reading
''' and writing it (FileShare.ReadWrite), and that counts ReadLine calls in LineCount.
''' </summary>
Public Class StreamReaderEx
    Inherits StreamReader

    Private _LineCount As Integer
    Public ReadOnly Property LineCount() As Integer
        Get
            Return _LineCount
        End Get
    End Property
    Public Sub New(ByVal FileName As String, ByVal En As Encoding)
        MyBase.New(New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), En)
    End Sub

    Public Overrides Function ReadLine() As String
        ' The count rises before reading, so after the final line has been read LineCount equals
        ' that line's 1-based number; the call that returns Nothing at the end of the file adds
        ' one more. Read and ReadToEnd do not change the count.
        _LineCount += 1
        Return MyBase.ReadLine()
    End Function
End Class
