' Reads a measurement module's binary alarm and wave files and a Shift-JIS CSV alarm list, and
' turns them into alarm objects and ClassAlarmDataItem rows. ReadBinFile loads a whole file into
' the field buf, and GetAlarmList, SaveWaveFile and ReadWaveMemoryStream then parse that buffer.
' Each of these calls reloads buf, so it only ever holds the last file read. GetAlarmList walks
' fixed 20-byte records and filters them by time and by enable flags. The two wave methods hand a
' byte window of buf to the module, cast to Class2321.
Option Explicit On
Imports Brilavel.Warp.Data
Imports Brilavel.Warp.Lib
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Data
Imports Brilavel.Warp.Collection.Generic
Imports Brilavel.SmartSite.Lib.Collection.Generic
Imports Brilavel.Warp.Lib.DataAccess
Imports Brilavel.Warp.Lib.Storage

Friend Class Class2354AlarmFile

#Region "宣言部"

#Region "デフォルト値"
    Dim SystemManager As ClassSystemManager
#End Region

#Region "テーブル"
#End Region

#Region "レコード"
#End Region

#Region "ワーク"
#End Region

#End Region

#Region "イニシャライズ部"
    Sub New(ByVal a_SystemManager As ClassSystemManager)
        SystemManager = a_SystemManager
    End Sub

    ''' <summary>
    ''' Releases the buffered file contents by replacing them with an empty array.
    ''' </summary>
    Public Sub Dispose()
        buf = New Byte() {}
    End Sub
#End Region

#Region "本体内部使用、アクセス関数、Form専用"
#End Region

#Region "プロパティ部"
#End Region

    ''' <summary>
    ''' Holds the bytes of the last file read by ReadBinFile, shared by every parsing method of this
    ''' instance.
    ''' </summary>
    Dim buf() As Byte = {}
    Private Function ReadBinFile(FileName As String) As Boolean
        ' Cleared first, so a missing or unreadable file leaves buf empty instead of holding the
        ' previous file's bytes.
        buf = New Byte() {}
        If Not System.IO.File.Exists(FileName) Then
            Return False
        End If

        Try
            buf = System.IO.File.ReadAllBytes(FileName)
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    Public Function GetAlarmList(ByVal FileName As String, ByVal MeasModule As Class2300MeasModule, ByVal iTime As Integer,
                                 ByVal AlarmList As List(Of Class2300Alarm), ByVal ForWave As Boolean) As Boolean

        If ReadBinFile(FileName) = False Then
            Return False
        End If

        ' Records begin after a 16-byte header and are 20 bytes each. For example, a 56-byte file
        ' yields records at offsets 16 and 36; at offset 56, 76 exceeds 56, so the loop stops. A
        ' trailing partial record is ignored.
        Dim p As Integer = 16
        Dim One(19) As Byte
        Dim bAlarmOK As Boolean

        Do While buf.Length >= (p + 20)
            For i As Integer = 0 To 19
                One(i) = buf(i + p)
            Next
            p += 20
            ' The alarm code sits at record offset 0 and the alarm time at offset 4.
            Dim uiAlarmCodeX As Integer = H2300.ToInteger(One, 0, True)
            Dim ulTimeX As Integer = H2300.ToInteger(One, 4, True)

            If ulTimeX >= iTime Then
                Dim TmpAlarmList As New List(Of Class2300Alarm)
                ' Results go into a temporary list, so they reach AlarmList only when the matching
                ' enable bit is set in the returned flags.
                Dim AlarmDataResult As Class235x.GetAlarmResult = Class235x.GetAlarmData(MeasModule, uiAlarmCodeX, TmpAlarmList, H2300.ToDate(iTime), One)

                ' 警報処理
                bAlarmOK = False
                ' ForWave chooses which flag bit admits the record: EnaWaveList for the wave list,
                ' EnaAlarmList otherwise.
                If ForWave Then
                    If (AlarmDataResult And Class235x.GetAlarmResult.EnaWaveList) <> 0 Then
                        bAlarmOK = True
                    End If
                Else
                    If (AlarmDataResult And Class235x.GetAlarmResult.EnaAlarmList) <> 0 Then
                        bAlarmOK = True
                    End If
                End If

                If bAlarmOK Then
                    For i As Integer = 0 To TmpAlarmList.Count - 1
                        AlarmList.Add(TmpAlarmList(i))
                    Next
                End If
            End If
        Loop

        Return True
    End Function

    Public Function SaveAlarmFile(ByVal BaseHrpFolder As String, ByVal MeasModule As Class2300MeasModule, ByVal AlarmList As List(Of Class2300Alarm)) As Boolean
        ' The module does all the saving; its result is returned unchanged.
        Return MeasModule.SaveAlarmData(AlarmList, BaseHrpFolder)
    End Function

    Public Function SaveWaveFile(ByVal FileName As String, ByVal BaseHrpFolder As String, ByVal MeasModule As Class2300MeasModule) As Boolean

        If ReadBinFile(FileName) = False Then
            Return False
        End If

        Dim MemoryStream1 As System.IO.MemoryStream = Nothing

        Dim p As Integer = buf.Length
        ' The window starts at byte 18 and runs to the end of the file, with length buf.Length -
        ' 18. A 100-byte file gives bytes 18 to 99. A file under 18 bytes gives a negative length,
        ' which the MemoryStream constructor rejects with an exception.
        MemoryStream1 = New System.IO.MemoryStream(buf, 18, buf.Length - 2 - 16)


        If MemoryStream1 Is Nothing Then
            Return False
        End If

        ' The cast needs MeasModule to be a Class2321. A zero result from MakeWVFile counts as
        ' failure.
        If CType(MeasModule, Class2321).MakeWVFile(MemoryStream1, BaseHrpFolder) = 0 Then
            Return False
        End If

        Return True
    End Function

    Public Function ReadWaveMemoryStream(ByVal FileName As String, ByVal MeasModule As Class2300MeasModule, ByVal a As Class2300Alarm,
                                         ByVal BaseHrpFolder As String) As Boolean

        If ReadBinFile(FileName) = False Then
            Return False
        End If

        Dim MemoryStream1 As System.IO.MemoryStream = Nothing

        Dim p As Integer = buf.Length
        MemoryStream1 = New System.IO.MemoryStream(buf, 18, buf.Length - 2 - 16)

        If MemoryStream1 Is Nothing Then
            Return False
        End If

        If CType(MeasModule, Class2321).ReadWaveMemoryStream(MemoryStream1, a, BaseHrpFolder) = False Then
            Return False
        End If

        ' Rebuilds AlarmDate from whole-second parts, dropping any fraction, so 12:34:56.789
        ' becomes 12:34:56.
        With a.AlarmDate
            a.AlarmDate = New DateTime(.Year, .Month, .Day, .Hour, .Minute, .Second)
        End With

        Return True
    End Function

    ''' <summary>
    ''' Expects a header line whose second field is format version 1, then one alarm per line. Any
    ''' parse error stops reading silently, and the rows already added stay in AlarmDataList.
    ''' </summary>
    Public Sub ReadAlarmItemList(ByVal FileName As String, ByVal d As DateTime, ByVal AlarmDataList As List(Of ClassAlarmDataItem))
        ' csvファイルが存在するとき
        If System.IO.File.Exists(FileName) Then
            Dim sr As System.IO.StreamReader = Nothing
            Try
                ' ファイル/ストリームの読み込み
                sr = New System.IO.StreamReader(FileName, System.Text.Encoding.GetEncoding("shift_jis"))
            Catch ex As Exception
                ' csvファイルオープンに失敗したとき
                ClassLog.OutLog(FileName & " could not be read.", 900)
                Return
            End Try

            Try
                ' ヘッダーの読み込み
                Dim item0 As String() = ReadLine(sr)
                ' フォーマットバージョンの読み込み
                Dim version As Integer = CInt(item0(1))
                ' フォーマットバージョンによる処理
                If version <> 1 Then
                    ' 対応していないフォーマットバージョンのとき
                    ClassLog.OutLog(FileName & " format is not supported.", 900)
                    Return
                End If
                Do
                    ' ファイル終端まで読み込みを行う
                    If sr.EndOfStream Then Exit Do
                    ' レコードの読み込み
                    Dim rec As New List(Of String)(ReadLine(sr))

                    ' Only the time of day comes from column 0; the date part is taken from d.
                    Dim d2 As DateTime = CDate(rec(0))
                    Dim item As New ClassAlarmDataItem
                    With item
                        .AlarmDate = New DateTime(d.Year, d.Month, d.Day, d2.Hour, d2.Minute, d2.Second)
                        .ChNo = CInt(rec(1))
                        ' An empty column 4 is kept as an empty string, meaning the alarm has no
                        ' wave file.
                        .WaveFile = CStr(If(rec(4).ToString <> String.Empty, rec(4), String.Empty))
                        .AlarmKind = CInt(rec(10))
                    End With

                    ' リストに追加
                    AlarmDataList.Add(item)
                Loop
            Catch ex As Exception
                ' 処理を中止する
                Return
            Finally
                ' csvファイルクローズ
                sr.Close()
                ' リソースの解放
                sr.Dispose()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing at end of stream. Fields are split on every comma with no quote handling, so
    ''' a quoted field containing a comma becomes two fields.
    ''' </summary>
    Private Shared Function ReadLine(ByVal sr As System.IO.StreamReader) As String()
        If sr.EndOfStream Then Return Nothing
        Dim line As String = sr.ReadLine()

        Return Split(line, ",")
    End Function

    ''' <summary>
    ''' A base unit unload alarm gets channel 0 and no wave file. Any other alarm numbers its
    ''' channel from member index plus one, so index 0 becomes channel 1.
    ''' </summary>
    Public Function MakeAlarmDataItem(ByVal a As Class2300Alarm) As ClassAlarmDataItem
        Dim item As New ClassAlarmDataItem
        If a.AlarmType = Module2300Alarm.Enum2300Alarm.TARGET_BASE_UNLOAD Then
            ' ユニットダウンの場合
            With item
                .AlarmDate = a.AlarmDate
                .ChNo = 0
                .WaveFile = String.Empty
                .AlarmKind = CInt(a.AlarmType)
            End With
        Else
            ' ユニットダウン以外の場合
            With item
                .AlarmDate = a.AlarmDate
                .ChNo = a.AlarmMember.MeasMemberIndex + 1
                .WaveFile = a.WaveFile
                .AlarmKind = CInt(a.AlarmType)
            End With
        End If

        Return item
    End Function

End Class

''' <summary>
''' One alarm row, either read from the CSV list or built from a Class2300Alarm by
''' MakeAlarmDataItem.
''' </summary>
Public Class ClassAlarmDataItem
    ' 発生時刻
    Public Property AlarmDate() As DateTime
    ' 信号番号
    Public Property ChNo() As Integer
    ' 波形ファイル
    Public Property WaveFile() As String
    ' 発生種別
    Public Property AlarmKind() As Integer

End Class
