' Finds the span of recorded days in a 2354 data folder and builds relative names for data, alarm
' and wave files. Get2354RecordRange sorts the "Y????_??" month folders and takes the first and
' last. For each it reads the year and month from the folder name and the day from its sorted
' "D??_??_??.BIN" files, then turns them into seconds since 2000-01-01 00:00. The name builders
' convert a 2300 time with H2300.ToDate and reuse GetDataFolderName so all paths share one
' month-folder form. Most helpers catch exceptions and return -1 or an empty string instead.
Imports System.IO
Imports Brilavel.SmartSite.Lib
Imports Brilavel2300ALARM

Public Module Module2354Bin
    Public Function Get2354RecordRange(ByVal strPath As String, ByRef start_time As Integer, ByRef stop_time As Integer, ByRef ErrMsg As String) As Boolean

        If Directory.Exists(strPath) = False Then
            ErrMsg = My.Resources.Res_Class2354bin.Res_FolderNotFound
            Return False
        End If
        Try
            Dim yyyymm_list() As String = System.IO.Directory.GetDirectories(strPath, "Y????_??")
            ' With no month folder, the function returns False and leaves ErrMsg unchanged.
            If yyyymm_list.Length < 1 Then Return (False)
            Array.Sort(yyyymm_list)

            ' The flag reaches SearchDay: False picks the earliest day file, True the latest. Both
            ' ends are converted at 00:00:00, so stop_time marks the start of the last recorded
            ' day.
            Dim start_2300time As Integer = Get2300TimeFromYxxFolder(yyyymm_list(0), False)
            Dim stop_2300time As Integer = Get2300TimeFromYxxFolder(yyyymm_list(yyyymm_list.Length - 1), True)
            If start_2300time < 0 OrElse stop_2300time < 0 Then
                ErrMsg = My.Resources.Res_Class2354bin.Res_FolderDif2354Format
                Return False
            End If
            start_time = start_2300time
            stop_time = stop_2300time
            Return True
        Catch ex As Exception
            ErrMsg = ex.Message
        End Try
        Return (False)

    End Function
    Private Function Get2300TimeFromYxxFolder(ByVal strPath As String, Optional ByVal fAtTime0 As Boolean = True) As Integer
        ' GetFileName returns an empty string for a path with no separator, so a bare folder name
        ' yields -1.
        Dim YYYY As String = GetFileName(strPath)

        If YYYY = "" Then Return (-1)
        Dim Year As Integer = 0
        Dim Month As Integer = 0
        Dim Day As Integer = 0

        Year = GetYearFromFolderName(YYYY)
        Month = GetMonthFromFolderName(YYYY)
        Day = SearchDay(strPath, fAtTime0)

        If Year < 1 OrElse Month < 1 OrElse Day < 1 Then Return (-1)

        Return To2300TimeFromYYMMDD(Year, Month, Day, True)
    End Function
    
    Private Function GetYearFromFolderName(ByVal FolderName As String) As Integer

        Try
            ' For "Y2013_01", characters 1–4 give 2013; GetMonthFromFolderName takes characters
            ' 6–7, giving 1.
            Return (CInt(FolderName.Substring(1, 4)))
        Catch ex As Exception

        End Try
        Return (-1)
    End Function
    Private Function GetMonthFromFolderName(ByVal FolderName As String) As Integer

        Try
            Return (CInt(FolderName.Substring(6, 2)))
        Catch ex As Exception

        End Try
        Return (-1)
    End Function
    Private Function SearchDay(ByVal strPath As String, ByVal fStartDate As Boolean) As Integer
        Dim strFiles() As String

        Try
            strFiles = System.IO.Directory.GetFiles(strPath, "D??_??_??.BIN")
            If strFiles.Length < 1 Then Return (-1)
            Array.Sort(strFiles)

            Dim index As Integer
            ' Names start with the day, so sorting orders files by day. For "D02_00_01.BIN",
            ' characters 1–2 give day 2.
            index = CInt(IIf(fStartDate, strFiles.Length - 1, 0))
            Dim ret As Integer = CInt(GetFileName(strFiles(index)).Substring(1, 2))

            Return (ret)
        Catch ex As Exception
            Return (-1)
        End Try
    End Function

    Private Function To2300TimeFromYYMMDD(ByVal Y As Integer, ByVal M As Integer, ByVal D As Integer, _
                                  Optional ByVal fAtTime0 As Boolean = True) As Integer
        Dim HH As Integer = 0
        Dim MM As Integer = 0
        Dim SS As Integer = 0

        If fAtTime0 = False Then
            HH = 23
            MM = 59
            SS = 59
        End If

        ' For example, 2000-01-02 with fAtTime0 True gives 86400; with False it gives 172799
        ' (23:59:59).
        Return (CInt(DateDiff(DateInterval.Second, New Date(2000, 1, 1, 0, 0, 0), New Date(Y, M, D, HH, MM, SS))))
    End Function

    Private Function GetFileName(ByVal strPath As String) As String
        ' Both backslash and slash count as separators, and a path with fewer than two parts
        ' yields an empty string.
        Dim strParts As String() = strPath.Split("\"c, "/"c)
        If strParts.Length < 2 Then Return ("")
        Return (strParts(strParts.Length - 1))
    End Function
    Public Function RemoveExtention(ByVal fname As String) As String
        Dim ret As String = ""

        Try
            Dim s() As String = Split(fname, ".")
            ' Everything before the last dot is kept: "a.b.csv" gives "a.b". A name with no dot
            ' gives an empty string.
            ret = String.Join(".", s, 0, s.Length - 1)
        Catch ex As Exception

        End Try

        Return (ret)
    End Function

    'ComID  = 0~99
    'Month = 1～12
    'Day =1~31
    '"Y2013_01\D02_00_01.BIN"
    Public Function GetDataFileName(ByVal ComID As Integer, _
                                    ByVal ModuleID As Integer, _
                                    ByVal time2300 As Integer, _
                                    ByVal fCsvFile As Boolean _
                                    ) As String
        ' The conversion sits outside the Try, so only failures while building the string are
        ' turned into an empty result.
        Dim Time As Date = H2300.ToDate(time2300)

        Try
            Dim sb As New System.Text.StringBuilder

            sb.Append(GetDataFolderName(time2300) & "\D")
            ' The name is day, ComID and ModuleID, each padded to two digits; "00" pads but never
            ' truncates, so 100 stays three digits.
            sb.Append(Time.Day.ToString("00") & "_")
            sb.Append(ComID.ToString("00") & "_")
            sb.Append(ModuleID.ToString("00"))
            If fCsvFile Then
                sb.Append(".csv")
            Else
                sb.Append(".BIN")
            End If


            Return (sb.ToString)
        Catch ex As Exception
            Return ("")
        End Try
    End Function
    Public Function GetDataFolderName(ByVal time2300 As Integer) As String
        Dim Time As Date = H2300.ToDate(time2300)

        Try
            Dim sb As New System.Text.StringBuilder

            sb.Append("Y" & ModuleString.getCEDateString(Time, True, True, False, False, "_"))

            Return (sb.ToString)
        Catch ex As Exception
            Return ("")
        End Try

    End Function

    Public Function GetAlarmFileName(ByVal ComID As Integer, _
                                     ByVal ModuleID As Integer, _
                                     ByVal time2300 As Integer, _
                                     ByVal fCsvFile As Boolean _
                                    ) As String

        Dim Time As Date = H2300.ToDate(time2300)
        Try
            Dim sb As New System.Text.StringBuilder

            If Not fCsvFile Then

                ' Binary alarm files sit under a top-level Alarm folder with a lowercase ".bin".
                ' CSV alarm files go in an Alarm subfolder inside the month folder.
                sb.Append("Alarm\" & GetDataFolderName(time2300) & "\A")
            Else
                sb.Append(GetDataFolderName(time2300) & "\Alarm\A")
            End If

            sb.Append(Time.Day.ToString("00") & "_")
            sb.Append(ComID.ToString("00") & "_")
            sb.Append(ModuleID.ToString("00"))

            If Not fCsvFile Then
                sb.Append(".bin")
            Else
                sb.Append(".csv")
            End If

            Return (sb.ToString)
        Catch ex As Exception
            Return ("")
        End Try


    End Function
    Public Function GetWaveFileName(ByVal ModuleID As Integer, ByVal AlarmNo As Integer, ByVal AlarmTime As Date) As String
        Dim AT As Date = AlarmTime
        Try
            Dim sb As New System.Text.StringBuilder

            ' The month folder is derived from the alarm time itself. The alarm number is written
            ' as eight uppercase hex digits, followed by the day, hour, minute and second as
            ' DDHHMMSS.
            sb.Append("Wave\" & GetDataFolderName(H2300.To2300Time(AlarmTime)) & "\W" & ModuleID.ToString("00") & "_" & AlarmNo.ToString("X8"))
            sb.Append("_" & AT.Day.ToString("00") & AT.Hour.ToString("00") & AT.Minute.ToString("00") & AT.Second.ToString("00"))
            sb.Append(".bin")
            Return (sb.ToString)
        Catch ex As Exception
            Return ("")
        End Try

    End Function

End Module
