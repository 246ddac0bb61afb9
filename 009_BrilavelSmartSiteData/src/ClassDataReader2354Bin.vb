' Loads recorded measurement data and alarms from a device data folder. CreateMember reads
' SET\master.ini to build the module list, appends a demand module described by SET\demand.bin,
' and makes one ClassRecMember per recorded member; nothing else works until it has run. Before
' each module is read, ReadMemberInfo reloads per-module settings from SET\CC_MM.ini and maps each
' enabled measurement slot to a monitor index from SET\CC_MM.bin or, for the variable power class,
' from the power parameter block in SET\CC_MM.set. ReadData walks the days in a range and lets
' Class2354BinFile parse each big-endian daily record header. One of three row readers then fills
' each member's MeasData, and ReadAlarmData merges that day's alarm file into the module's sorted
' AlarmList.
Option Strict On
Option Explicit On 

Imports System.Runtime.InteropServices
Imports Brilavel.SmartSite.Lib

Public Class ClassDataReader2354Bin
    Inherits ClassDataReader
    Implements IMovingAverage

    ''' <summary>
    ''' Root folder given to the constructor; every SET, Alarm, Wave and record path is combined
    ''' under it. It stays empty when the constructor gets Nothing or an empty string.
    ''' </summary>
    Private DataFolder As String = String.Empty

    ''' <summary>
    ''' Filled and sorted by CreateMember; the date properties, ClearData, RefreshDateInfo and
    ''' moving averages all work over this list, so they see nothing before CreateMember.
    ''' </summary>
    Private ModuleList As New List(Of ClassRecModule)

    ''' <summary>
    ''' Shared by daily record files, SET\CC_MM.bin settings files and alarm files.
    ''' </summary>
    Const BIN_EXTENSION As String = ".bin"

    ''' <summary>
    ''' Wiring code 0 selects the first branch in every GetMemberIndex_* and RecMemberCount_*
    ''' function; any other code takes the second branch.
    ''' </summary>
    Private Const WIRING_1P2W As Integer = 0

    ''' <summary>
    ''' Group codes are positions in GetMemberIndexFunc, so they must stay in the same order as that
    ''' delegate array.
    ''' </summary>
    Public Const GROUP_U As Integer = 0
    Public Const GROUP_I As Integer = 1
    Public Const GROUP_P As Integer = 2
    Public Const GROUP_Q As Integer = 3
    Public Const GROUP_PF As Integer = 4
    Public Const GROUP_FREQ As Integer = 5
    Public Const GROUP_Wh As Integer = 6

    ''' <summary>
    ''' Rows in a daily record file start right after this 96-byte header; the row readers seek here
    ''' before their first row.
    ''' </summary>
    Friend Const BIN_HEADER_BYTE As Long = 96

    '============================ BIN各モジュールのHeaderサイズ
    Public Const CLASSID_MODULE_IDENTITY As Byte = 100
    Public Const CLASSID_TIME As Byte = 101
    Public Const CLASSID_RECORD As Byte = 102

    'モジュールパラメータ CLASSID_000_poro（140基本）
    Public Const CLASSID_LOWPOWER_PARAMETER As Byte = 141
    Public Const CLASSID_POWER_PARAMETER As Byte = 142
    Public Const CLASSID_COM_PARAMETER As Byte = 143
    Public Const CLASSID_RSLINK_PARAMETER As Byte = 144
    Public Const CLASSID_RSLINK2_PARAMETER As Byte = 153
    Public Const CLASSID_POWER_XCH_PARAMETER As Byte = 145
    Public Const CLASSID_LAN_PARAMETER As Byte = 146
    Public Const CLASSID_IO_PARAMETER As Byte = 147
    Public Const CLASSID_IN_PARAMETER As Byte = 148
    Public Const CLASSID_OUT_PARAMETER As Byte = 149
    Public Const CLASSID_MAIL_ADDRESS As Byte = 150
    Public Const CLASSID_CONNECTION_MAIL As Byte = 151
    Public Const CLASSID_MAIL_INFO As Byte = 152
    Public Const CLASSID_MODEM_PARAMETER As Byte = 154
    Public Const CLASSID_LAN_ALARM As Byte = 155
    ' 2311add
    Public Const CLASSID_WAVE_PARAMETER As Byte = 156
    Public Const CLASSID_WAVE_CH_PARAMETER As Byte = 157
    ' 2321add
    Public Const CLASSID_WAVE_AREA_PARAMETER As Byte = 164
    Public Const CLASSID_MULTI_PARAMETER As Byte = 158          ' パワパラに2321追加
    Public Const CLASSID_MULTI_CH_PARAMETER As Byte = 159       ' チャンネルパラメータを追加
    ' なし
    Public Const CLASSID_FTP_PARAMETER As Byte = 160
    Public Const CLASSID_MEMORY_MODULE_STATUS As Byte = 161

    'メモリカードサイクリックモード
    Public Const CLASSID_MEAS_ASSEMBLY As Byte = 171 '40  1
    Public Const CLASSID_COMMEAS_ASSEMBLY As Byte = 172 '36  1
    Public Const CLASSID_ALARM_ASSEMBLY As Byte = 173 '30  1
    Public Const CLASSID_COMALARM_ASSEMBLY As Byte = 174 '26  1
    Public Const CLASSID_MEMORY As Byte = 175 '40  1           '2321以降の容量が増えたモジュールではこの数値を使う(CLASSID_PARAMETER = 170)から
    Public Const CLASSID_COMALARMDATA_ASSEMBLY As Byte = 176

    'log mode 
    Public Const CLASSID_RSLINK As Byte = 197
    Public Const CLASSID_VERSIONUP As Byte = 198
    Public Const CLASSID_RS_COMMAND As Byte = 199

    '================================ BINの1行ごとのモジュール測定値データ
    Public Const CLASSID_MEAS_2CH_INST As Byte = 103 '8    1
    Public Const CLASSID_MEAS_2CH_AVE As Byte = 104 '24   1
    Public Const CLASSID_MEAS_2CH_INSTAVE As Byte = 105 '32   1
    Public Const CLASSID_MEAS_2W_INST As Byte = 106 '24   1
    Public Const CLASSID_MEAS_2W_AVE As Byte = 107 '64   1
    Public Const CLASSID_MEAS_2W_INSTAVE As Byte = 108 '84   1
    Public Const CLASSID_MEAS_3W_INST As Byte = 109 '32   1
    Public Const CLASSID_MEAS_3W_AVE As Byte = 110 '88   1
    Public Const CLASSID_MEAS_3W_INSTAVE As Byte = 111 '116  1
    Public Const CLASSID_MEAS_4W_INST As Byte = 112 '40   1
    Public Const CLASSID_MEAS_4W_AVE As Byte = 113 '112  1
    Public Const CLASSID_MEAS_4W_INSTAVE As Byte = 114 '148  1
    ''' <summary>
    ''' A size of 0 marks rows that carry their own Int16 length; Class2354BinFile walks them to
    ''' count records, and ReadData reads no values for this class.
    ''' </summary>
    Public Const CLASSID_VARIABLE_DATA As Byte = 115 '0    1
    Public Const CLASSID_MEAS_POW6CH_INST As Byte = 116 '128  1
    Public Const CLASSID_MEAS_POW3CH_INST As Byte = 117 '84   1
    ''' <summary>
    ''' Rows of this class start with 4 extra bytes that ReadBinData23xx skips, and its
    ''' slot-to-monitor map is built from the power parameters rather than a fixed table.
    ''' </summary>
    Public Const CLASSID_MEAS_POW_VARIABLE As Byte = 118 '504  1
    Public Const CLASSID_MEAS_IO8CH_INST As Byte = 119 '4    1
    Public Const CLASSID_MEAS_DUMMY As Byte = 120 '4    1
    ' 2321
    Public Const CLASSID_MEAS_WAVE_INST As Byte = 121 '72   1
    Public Const CLASSID_MEAS_WAVE_AVE As Byte = 122 '200  1
    Public Const CLASSID_MEAS_WAVE_INSTAVE As Byte = 123 '264  1

    Public Const CLASSID_MEAS_8CH_MONI As Byte = 124
    Public Const CLASSID_MEAS_8CH_INST As Byte = 125
    Public Const CLASSID_MEAS_8CH_AVE As Byte = 126
    Public Const CLASSID_MEAS_8CH_INSTAVE As Byte = 127

    '============================ BINの1行ごとのデータサイズ
    Public Const CLASSSIZE_MEAS_2CH_INST As Integer = 8
    ''' <summary>
    ''' Row sizes in bytes. Divided by 4 they give the number of 4-byte value slots, which must
    ''' equal the length of the matching GetMonitorMemberIndexArray table; for example 2W_AVE is 64
    ''' / 4 = 16 slots and its table has 16 entries.
    ''' </summary>
    Public Const CLASSSIZE_MEAS_2CH_AVE As Integer = 24
    Public Const CLASSSIZE_MEAS_2CH_INSTAVE As Integer = 32
    Public Const CLASSSIZE_MEAS_2W_INST As Integer = 24
    Public Const CLASSSIZE_MEAS_2W_AVE As Integer = 64
    Public Const CLASSSIZE_MEAS_2W_INSTAVE As Integer = 84
    Public Const CLASSSIZE_MEAS_3W_INST As Integer = 32
    Public Const CLASSSIZE_MEAS_3W_AVE As Integer = 88
    Public Const CLASSSIZE_MEAS_3W_INSTAVE As Integer = 116
    Public Const CLASSSIZE_MEAS_4W_INST As Integer = 40
    Public Const CLASSSIZE_MEAS_4W_AVE As Integer = 112
    Public Const CLASSSIZE_MEAS_4W_INSTAVE As Integer = 148
    Public Const CLASSSIZE_VARIABLE_DATA As Integer = 0
    Public Const CLASSSIZE_MEAS_POW6CH_INST As Integer = 128
    Public Const CLASSSIZE_MEAS_POW3CH_INST As Integer = 84
    Public Const CLASSSIZE_MEAS_POW_VARIABLE As Integer = 504
    Public Const CLASSSIZE_MEAS_IO8CH_INST As Integer = 4
    Public Const CLASSSIZE_MEAS_DUMMY As Integer = 4
    '2321
    Public Const CLASSSIZE_MEAS_WAVE_INST As Integer = 72
    Public Const CLASSSIZE_MEAS_WAVE_AVE As Integer = 200
    Public Const CLASSSIZE_MEAS_WAVE_INSTAVE As Integer = 264

    ''' <summary>
    ''' The 8CH_MONI class has no table in GetMonitorMemberIndexArray, so its members keep
    ''' MonitorIndex -1.
    ''' </summary>
    Public Const CLASSSIZE_MEAS_8CH_MONI As Integer = 36
    Public Const CLASSSIZE_MEAS_8CH_INST As Integer = 32
    Public Const CLASSSIZE_MEAS_8CH_AVE As Integer = 96
    Public Const CLASSSIZE_MEAS_8CH_INSTAVE As Integer = 128

    ''' <summary>
    ''' Signature shared by the GetMemberIndex_* functions: given a wiring code, return the slot
    ''' positions of one measurement group.
    ''' </summary>
    Private Delegate Function DelegateGetMemberIndex(Wiring As Integer) As Integer()

    ''' <summary>
    ''' Entry k serves group code k (GROUP_U = 0 … GROUP_Wh = 6); GetMemberIndex indexes straight
    ''' into this array.
    ''' </summary>
    Private Shared GetMemberIndexFunc As DelegateGetMemberIndex() = New DelegateGetMemberIndex() {
        AddressOf GetMemberIndex_U,
        AddressOf GetMemberIndex_I,
        AddressOf GetMemberIndex_P,
        AddressOf GetMemberIndex_Q,
        AddressOf GetMemberIndex_PF,
        AddressOf GetMemberIndex_FREQ,
        AddressOf GetMemberIndex_Wh
        }

    ''' <summary>
    ''' Only stores the folder and sets the read mode. The0HourIsPrevDay makes ReadData also read
    ''' the day after the stop date and makes IsGetData assign each midnight sample to the previous
    ''' day.
    ''' </summary>
    Public Sub New(ByVal aFileName As String)

        If aFileName IsNot Nothing AndAlso aFileName <> String.Empty Then DataFolder = aFileName

        ReadMode = IDataReader.idrReadMode.The0HourIsPrevDay

    End Sub

    ''' <summary>
    ''' Builds ModuleList and the members, and returns the total member count. If CreateModule
    ''' reports a message, the message is shown and 0 is returned without building members.
    ''' </summary>
    Public Overrides Function CreateMember() As Integer

        Dim Count As Integer = 0

        Dim ErrMsg As String = String.Empty
        ModuleList = CreateModule(DataFolder, ErrMsg)
        If ErrMsg IsNot String.Empty Then
            MsgBox(ErrMsg, MsgBoxStyle.Information) '見つかりません
            Return 0
        End If

        ' Sorting uses ClassRecModule's own ordering; it also moves the demand module, which
        ' CreateModule appended last.
        ModuleList.Sort()

        ' Passing GetRecFileName lets the shared helper probe for daily files with the .bin
        ' extension for every module.
        ModuleDataReader2300.SetExistFileDate(DataFolder, ModuleList, AddressOf GetRecFileName)

        For Each Module_ As ClassRecModule In ModuleList
            Count += Module_.RecMemberCount
            Module_.MemberList = New List(Of ClassRecMember)
            ' Member numbers are 1-based; ReadMemberInfo pairs member j with RecMemberSetting(j -
            ' 1).
            For j As Integer = 1 To Module_.RecMemberCount
                Module_.MemberList.Add(New ClassRecMember(Me, Module_, Module_.ComID, Module_.ModuleID, j))
            Next
        Next

        Return Count

    End Function

    '読み込み準備（receventを元にレコードリストの日付（ｙｙｙｙｍｍｄｄ）をセットしておく）

    Private Function GetRecFileName(ByVal RecFolder As String, ByVal RecModule As ClassRecModule, ByVal FileDate As Date) As String
        ' Builds the daily record file name through the shared helper, forcing the .bin extension.
        Dim Ext As String = BIN_EXTENSION
        Return ModuleDataReader2300.GetRecFileName(RecFolder, RecModule, FileDate, Ext)
    End Function

    ''' <summary>
    ''' Parses master.ini into modules. A missing file sets the first resource message and returns
    ''' an empty list. A file that cannot be opened returns an empty list with no message. A failing
    ''' CInt on any line sets the second message plus the exception text and keeps the modules read
    ''' before that line; the demand module is still appended afterwards.
    ''' </summary>
    Private Shared Function CreateModule(ByVal RecFolder As String, ByRef Errmsg As String) As List(Of ClassRecModule)

        Dim ModuleLst As New List(Of ClassRecModule)

        Dim MasterIniFile As String = IO.Path.Combine(RecFolder, "SET\master.ini")
        If Not IO.File.Exists(MasterIniFile) Then
            Errmsg = CommonResource.My.Resources.Res_ClassDataReader2300.Res_Message1
            Return ModuleLst
        End If

        Dim sr As IO.StreamReader
        Try
            ' The ini files are read as Shift_JIS text.
            sr = New IO.StreamReader(MasterIniFile, System.Text.Encoding.GetEncoding("shift_jis"))
        Catch ex As Exception
            Return ModuleLst
        End Try

        Try
            Dim Fields() As String
            Fields = Split(sr.ReadLine, ",")
            ' The first line is a header; with fewer than 5 comma fields, Exit Try jumps to
            ' Finally, so no modules are read.
            If Fields.Length < 5 Then
                Exit Try
            End If

            While sr.EndOfStream = False
                Fields = Split(sr.ReadLine, ",")
                ' Data lines need at least 7 fields even though only fields 0 to 4 are used;
                ' shorter lines are skipped silently.
                If Fields.Length < 7 Then Continue While
                ' Created as the derived type because ReadMemberInfo_ and ReadData DirectCast each
                ' member's Parent to it.
                Dim RecModule As New ClassRecModuleFor2354Bin()
                RecModule.ComID = CInt(Fields(0))
                RecModule.ModuleID = CInt(Fields(1))
                RecModule.ModuleType = CInt(Fields(2))
                RecModule.RecMemberCount = CInt(Fields(3))
                RecModule.Comment = Fields(4)
                ' Modules declaring zero members are dropped, so every listed module has at least
                ' one member.
                If RecModule.RecMemberCount > 0 Then
                    ModuleLst.Add(RecModule)
                End If
            End While
        Catch ex As Exception
            Errmsg = CommonResource.My.Resources.Res_ClassDataReader2300.Res_Message2 _
                & vbCrLf & ex.Message
        Finally
            sr.Close() : sr.Dispose()
        End Try

        ' Runs after parsing, even after a parse error; it adds nothing when the list is empty.
        Create2354DemandModule(RecFolder, ModuleLst)

        Return ModuleLst

    End Function

    ''' <summary>
    ''' Flattens the members of all modules in ModuleList order; it relies on CreateMember having
    ''' set each module's MemberList.
    ''' </summary>
    Public Overrides Function GetAllMember() As List(Of ClassRecMember)

        Dim MemberList As New List(Of ClassRecMember)

        For Each RecModule As ClassRecModule In ModuleList
            MemberList.AddRange(RecModule.MemberList)
        Next

        Return MemberList

    End Function

    ''' <summary>
    ''' Groups the requested members by parent module so each module's settings are loaded once.
    ''' After a module is loaded, all of its members leave Remains; the loop ends only because each
    ''' member appears in its parent's MemberList.
    ''' </summary>
    Protected Overrides Sub ReadMemberInfo_(MemberList As List(Of ClassRecMember))

        Dim Remains As New List(Of ClassRecMember)(MemberList)
        While Remains.Count > 0
            Dim RecModule As ClassRecModuleFor2354Bin = DirectCast(Remains(0).Parent, ClassRecModuleFor2354Bin)
            ReadMemberInfo(DataFolder, RecModule)
            For n As Integer = 0 To RecModule.MemberList.Count - 1
                Remains.Remove(RecModule.MemberList(n))
            Next
        End While

    End Sub

    ''' <summary>
    ''' Normal modules rebuild RecMemberSetting from their ini file on every call. The demand module
    ''' (ModuleID 0) keeps the settings that Create2354DemandModule filled. The interval, comments,
    ''' unit, digits, exponent and attribute are then copied to each member; an exception, such as
    ''' fewer settings than members, stops the copy and leaves the remaining members unchanged.
    ''' </summary>
    Private Sub ReadMemberInfo(Folder As String, RecModule As ClassRecModuleFor2354Bin)

        If RecModule.ModuleID <> 0 Then
            RecModule.RecMemberSetting = New List(Of stMMSetting)
            ' When the ini file is missing or cannot be opened, members keep whatever info they
            ' had from an earlier load.
            If ReadModuleConfigFromIniFile(DataFolder, RecModule) = False Then
                Exit Sub
            End If
        End If

        Try
            For i As Integer = 1 To RecModule.RecMemberCount
                Dim ms As stMMSetting = RecModule.RecMemberSetting(i - 1)
                RecModule.MemberList(i - 1).SetMemberInfo(RecModule.IntervalSec, RecModule.Comment, ms.Comment, ms.UnitWithoutExp, ms.DgtNum, ms.ExpReal, ms.Attribute)
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reads SET\CC_MM.ini; ComID 1 and ModuleID 3 give SET\01_03.ini. The expected layout is a
    ''' section line, a line whose second field is the interval in seconds, a line that is ignored,
    ''' a line whose second field is the module comment, a second section line, and then one line
    ''' per member. Returns True only when every line parses; the monitor index mapping runs even
    ''' after a parse failure.
    ''' </summary>
    Private Function ReadModuleConfigFromIniFile(RecFolder As String, RecModule As ClassRecModuleFor2354Bin) As Boolean
        Dim IniFile As String = IO.Path.Combine(RecFolder, "SET\" & Get2354BaseNameInSET(RecModule.ComID, RecModule.ModuleID)) & ".ini"

        ReadModuleConfigFromIniFile = False

        If IO.File.Exists(IniFile) = False Then Exit Function

        Dim sr As IO.StreamReader
        Try
            sr = New IO.StreamReader(IniFile, System.Text.Encoding.GetEncoding("shift_jis"))
        Catch ex As Exception
            Exit Function
        End Try

        Try
            Dim XXX() As String = Nothing
            sr.ReadLine() '[Module config.]
            With RecModule
                ' The second field is the recording interval in seconds, later passed to each
                ' member.
                XXX = Split(sr.ReadLine, ",") : .IntervalSec = CInt(XXX(1))
                XXX = Split(sr.ReadLine, ",")
                XXX = Split(sr.ReadLine, ",") : .Comment = XXX(1)
                sr.ReadLine() '[Member config.]

                ' Member line fields are attribute, unit, comment, an unused fourth field,
                ' exponent and digit count; a line that is short or missing raises, which leaves
                ' the result False.
                For i As Integer = 0 To .RecMemberCount - 1
                    XXX = Split(sr.ReadLine, ",")
                    Dim ms As New stMMSetting
                    ms.Attribute = XXX(0)
                    ms.UnitWithoutExp = XXX(1)
                    ms.Comment = XXX(2)
                    ms.ExpReal = CInt(XXX(4))
                    ms.DgtNum = CInt(XXX(5))
                    .RecMemberSetting.Add(ms)
                Next
            End With

            ReadModuleConfigFromIniFile = True
        Catch ex As Exception
        Finally
            sr.Close() : sr.Dispose()
        End Try

        SetMonitorMemberIndex(RecFolder, RecModule)

    End Function

    ''' <summary>
    ''' Two-digit zero-padded IDs joined by an underscore, e.g. (1, 3) gives "01_03"; values of 100
    ''' or more give three digits.
    ''' </summary>
    Private Shared Function Get2354BaseNameInSET(cid As Integer, mid As Integer) As String
        Dim BaseName As String
        BaseName = cid.ToString("00") & "_" & mid.ToString("00")
        Return BaseName
    End Function

    ''' <summary>
    ''' Reads SET\CC_MM.bin. It needs 74 bytes: an Int16 class ID at offset 6, an Int16 size, and a
    ''' 64-byte enable bitmask. For each set bit n (byte n \ 8, bit n Mod 8), the next setting in
    ''' order gets the monitor index that the class's table gives for slot n. For example, class
    ''' 2W_INST with bits 0, 2 and 5 set gives settings 0, 1 and 2 the indices 0, 2 and 5.
    ''' </summary>
    Private Sub SetMonitorMemberIndex(RecFolder As String, RecModule As ClassRecModuleFor2354Bin)
        Dim SetFile As String = IO.Path.Combine(RecFolder, "SET\" & Get2354BaseNameInSET(RecModule.ComID, RecModule.ModuleID)) & BIN_EXTENSION
        If IO.File.Exists(SetFile) = False Then Exit Sub

        Dim Buf As Byte() = Nothing
        Try
            Buf = My.Computer.FileSystem.ReadAllBytes(SetFile)
        Catch ex As Exception
            Exit Sub
        End Try

        If Buf.Length < 74 Then
            Exit Sub '対象のBINがbinファイルとして不正
        End If

        'オフセット6から
        Dim stream As New IO.MemoryStream(Buf)
        Dim br As BinaryReaderBE = New BinaryReaderBE(stream)
        br.BaseStream.Position = 6
        Dim clsid As Integer = br.ReadInt16()
        Dim clssize As Integer = br.ReadInt16()

        ' The mask is 64 bytes long, the same size as CLASSSIZE_MEAS_2W_AVE; 6 + 2 + 2 + 64 = 74
        ' matches the length check above.
        Dim MemberData As Byte() = br.ReadBytes(CLASSSIZE_MEAS_2W_AVE)

        ' 1バイト コンテナに入っている測定値の数を表す。
        Dim MonitorMemberIndex As Integer() = Nothing
        If clsid = CLASSID_MEAS_POW_VARIABLE Then
            MonitorMemberIndex = GetMonitorMemberIndexArrayOf2332(RecFolder, RecModule)
        Else
            MonitorMemberIndex = GetMonitorMemberIndexArray(clsid)
        End If
        ' Classes without a table return Nothing, which leaves every MonitorIndex at -1.
        If MonitorMemberIndex IsNot Nothing Then
            Dim i As Integer = 0
            For n As Integer = 0 To MonitorMemberIndex.GetUpperBound(0)
                ' Mod binds tighter than <<, so this tests bit n Mod 8 of byte n \ 8.
                If (MemberData(n \ 8) And (1 << n Mod 8)) <> 0 Then
                    Try
                        ' More enabled bits than settings lands here; the assert reports it and
                        ' the extra bit is skipped.
                        RecModule.RecMemberSetting(i).MonitorIndex = MonitorMemberIndex(n)
                    Catch ex As Exception
                        Trace.Assert(False)
                    End Try
                    i += 1
                End If
            Next
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Returns, for each 4-byte value slot of a row, the monitor index stored in that slot; the
    ''' array length equals row size / 4. Repeated runs mean the same monitor values appear in
    ''' several consecutive blocks of a row; for example 2W_INSTAVE is four runs of 0 to 4 plus a
    ''' final 5, so 21 slots from 84 bytes.
    ''' </summary>
    Private Shared Function GetMonitorMemberIndexArray(ByVal RecClassID As Integer) As Integer()

        Select Case RecClassID
            Case CLASSID_MEAS_2CH_INST
                Return {0, 1}

            Case CLASSID_MEAS_2CH_AVE
                Return {0, 1, 0, 1, 0, 1}

            Case CLASSID_MEAS_2CH_INSTAVE
                Return {0, 1, 0, 1, 0, 1, 0, 1}

            Case CLASSID_MEAS_IO8CH_INST, CLASSID_MEAS_8CH_INST
                Return {0, 1, 2, 3, 4, 5, 6, 7}

            Case CLASSID_MEAS_8CH_AVE
                Return {0, 1, 2, 3, 4, 5, 6, 7, 0, 1, 2, 3, 4, 5, 6, 7, 0, 1, 2, 3, 4, 5, 6, 7}

            Case CLASSID_MEAS_8CH_INSTAVE
                Return {0, 1, 2, 3, 4, 5, 6, 7, 0, 1, 2, 3, 4, 5, 6, 7, 0, 1, 2, 3, 4, 5, 6, 7, 0, 1, 2, 3, 4, 5, 6, 7}

            Case CLASSID_MEAS_2W_INST
                Return {0, 1, 2, 3, 4, 5}

            Case CLASSID_MEAS_2W_AVE
                Return {0, 1, 2, 3, 4, 0, 1, 2, 3, 4, 0, 1, 2, 3, 4, 5}

            Case CLASSID_MEAS_2W_INSTAVE
                Return {0, 1, 2, 3, 4, 0, 1, 2, 3, 4, 0, 1, 2, 3, 4, 0, 1, 2, 3, 4, 5}

            Case CLASSID_MEAS_3W_INST
                Return {0, 1, 2, 3, 4, 5, 6, 7}

            Case CLASSID_MEAS_3W_AVE
                Return {0, 1, 2, 3, 4, 5, 6, 0, 1, 2, 3, 4, 5, 6, 0, 1, 2, 3, 4, 5, 6, 7}

            Case CLASSID_MEAS_3W_INSTAVE
                Return {0, 1, 2, 3, 4, 5, 6, 0, 1, 2, 3, 4, 5, 6, 0, 1, 2, 3, 4, 5, 6, 0, 1, 2, 3, 4, 5, 6, 7}

            Case CLASSID_MEAS_4W_INST
                Return {0, 1, 2, 3, 4, 5, 6, 7, 8, 9}

            Case CLASSID_MEAS_4W_AVE
                Return {0, 1, 2, 3, 4, 5, 6, 7, 8, 0, 1, 2, 3, 4, 5, 6, 7, 8, 0, 1, 2, 3, 4, 5, 6, 7, 8, 9}

            Case CLASSID_MEAS_4W_INSTAVE
                Return {0, 1, 2, 3, 4, 5, 6, 7, 8, 0, 1, 2, 3, 4, 5, 6, 7, 8, 0, 1, 2, 3, 4, 5, 6, 7, 8, 0, 1, 2, 3, 4, 5, 6, 7, 8, 9}

        End Select

        Return Nothing

    End Function

    ''' <summary>
    ''' Dispatches to the group's slot table; an out-of-range group asserts and falls back to group
    ''' 0.
    ''' </summary>
    Public Shared Function GetMemberIndex(Group As Integer, Wiring As Integer) As Integer()
        If Group < 0 Or Group > GetMemberIndexFunc.GetUpperBound(0) Then
            Trace.Assert(False) : Group = 0
        End If
        Return GetMemberIndexFunc(Group).Invoke(Wiring)
    End Function

    ''' <summary>
    ''' Under wiring 1P2W the slot layout is U 0, I 1–6, P 7–12, Q 13–18, PF 19–24, FREQ 25, Wh
    ''' 26–31; under other wiring it is U 0–1, I 2–7, P 8–10, Q 11–13, PF 14–16, FREQ 17, Wh 18–20.
    ''' New Integer(0) {} is a one-element array holding 0.
    ''' </summary>
    Public Shared Function GetMemberIndex_U(Wiring As Integer) As Integer()

        If Wiring = WIRING_1P2W Then
            Return New Integer(0) {}
        Else
            Return {0, 1}
        End If

    End Function

    Public Shared Function GetMemberIndex_I(Wiring As Integer) As Integer()

        If Wiring = WIRING_1P2W Then
            Return {1, 2, 3, 4, 5, 6}
        Else
            Return {2, 3, 4, 5, 6, 7}
        End If

    End Function

    Public Shared Function GetMemberIndex_P(Wiring As Integer) As Integer()

        If Wiring = WIRING_1P2W Then
            Return {7, 8, 9, 10, 11, 12}
        Else
            Return {8, 9, 10}
        End If

    End Function

    Public Shared Function GetMemberIndex_Q(Wiring As Integer) As Integer()

        If Wiring = WIRING_1P2W Then
            Return {13, 14, 15, 16, 17, 18}
        Else
            Return {11, 12, 13}
        End If

    End Function

    Public Shared Function GetMemberIndex_PF(Wiring As Integer) As Integer()

        If Wiring = WIRING_1P2W Then
            Return {19, 20, 21, 22, 23, 24}
        Else
            Return {14, 15, 16}
        End If

    End Function

    Public Shared Function GetMemberIndex_FREQ(Wiring As Integer) As Integer()

        If Wiring = WIRING_1P2W Then
            Return {25}
        Else
            Return {17}
        End If

    End Function

    Public Shared Function GetMemberIndex_Wh(Wiring As Integer) As Integer()

        If Wiring = WIRING_1P2W Then
            Return {26, 27, 28, 29, 30, 31}
        Else
            Return {18, 19, 20}
        End If

    End Function


    ''' <summary>
    ''' Each RecMemberCount_* function gives how many leading entries of that group's slot table are
    ''' recorded: 0 when the group's save flag is off, otherwise a count derived from wiring and
    ''' circuit count. AddList reads that many entries, so a count must not exceed the table length.
    ''' </summary>
    Private Shared Function RecMemberCount_U(PowerXch As ClassPowerXch) As Integer

        If PowerXch.Save.U = False Then Return 0
        Return CInt(IIf(PowerXch.Wiring = WIRING_1P2W, 1, 2))

    End Function

    Private Shared Function RecMemberCount_I(PowerXch As ClassPowerXch) As Integer

        If PowerXch.Save.I = False Then Return 0
        ' Current takes two entries per circuit when the wiring is not 1P2W, e.g. 3 circuits give
        ' 6.
        Return CInt(IIf(PowerXch.Wiring = WIRING_1P2W, PowerXch.Circuit, PowerXch.Circuit * 2))

    End Function

    Private Shared Function RecMemberCount_P(PowerXch As ClassPowerXch) As Integer

        If PowerXch.Save.P = False Then Return 0
        Return PowerXch.Circuit

    End Function

    Private Shared Function RecMemberCount_Q(PowerXch As ClassPowerXch) As Integer

        If PowerXch.Save.Q = False Then Return 0
        Return PowerXch.Circuit

    End Function

    Private Shared Function RecMemberCount_PF(PowerXch As ClassPowerXch) As Integer

        If PowerXch.Save.PF = False Then Return 0
        Return PowerXch.Circuit

    End Function

    Private Shared Function RecMemberCount_FREQ(PowerXch As ClassPowerXch) As Integer

        If PowerXch.Save.Freq = False Then Return 0
        Return 1

    End Function

    Private Shared Function RecMemberCount_Wh(PowerXch As ClassPowerXch) As Integer

        If PowerXch.Save.Wh = False Then Return 0
        Return PowerXch.Circuit

    End Function

    '2332上位8chの測定モニタに設定されたチャンネルのうち、電力3ch/6chパラメータで測定値の出力を遮断された測定チャンネルを除いた測定チャンネルを求める
    Private Shared Function GetMonitorMemberIndexArrayOf2332(RecFolder As String, RecModule As ClassRecModuleFor2354Bin) As Integer()

        Dim PowerXch As ClassPowerXch = MakeClassPowerXch(RecFolder, RecModule)
        If PowerXch Is Nothing Then Return Nothing

        With PowerXch.Save
            Dim EnableSave As Boolean() = {.Ave, .Max, .Min, .Inst}

            Dim Lst As New List(Of Integer)
            Dim Wiring As Integer = PowerXch.Wiring
            For i As Integer = 0 To EnableSave.GetUpperBound(0)
                If EnableSave(i) Then
                    AddList(Lst, GROUP_U, Wiring, RecMemberCount_U(PowerXch))
                    AddList(Lst, GROUP_I, Wiring, RecMemberCount_I(PowerXch))
                    AddList(Lst, GROUP_P, Wiring, RecMemberCount_P(PowerXch))
                    AddList(Lst, GROUP_Q, Wiring, RecMemberCount_Q(PowerXch))
                    AddList(Lst, GROUP_PF, Wiring, RecMemberCount_PF(PowerXch))
                    AddList(Lst, GROUP_FREQ, Wiring, RecMemberCount_FREQ(PowerXch))
                End If
            Next
            AddList(Lst, GROUP_Wh, Wiring, RecMemberCount_Wh(PowerXch))

            Return Lst.ToArray
        End With

    End Function

    ''' <summary>
    ''' Appends the first MemberCount slot positions of the group's table for the given wiring; a
    ''' count of 0 adds nothing.
    ''' </summary>
    Private Shared Sub AddList(IndexList As List(Of Integer), Group As Integer, Wiring As Integer, MemberCount As Integer)
        Dim dataIndex = GetMemberIndex(Group, Wiring)
        For i = 0 To MemberCount - 1
            IndexList.Add(dataIndex(i))
        Next
    End Sub

    ''' <summary>
    ''' Reads SET\CC_MM.set as a chain of blocks. Each block has an Int16 that must be 1, an Int16
    ''' size of at least 5, four bytes whose third is the class ID, and size − 4 payload bytes; size
    ''' 10 means 6 payload bytes. The walk stops at class 145. A bad block header or the end of the
    ''' stream returns Nothing.
    ''' </summary>
    Private Shared Function MakeClassPowerXch(RecFolder As String, RecModule As ClassRecModuleFor2354Bin) As ClassPowerXch

        Dim SetFile As String = IO.Path.Combine(RecFolder, "SET\" & Get2354BaseNameInSET(RecModule.ComID, RecModule.ModuleID)) & ".set"
        If IO.File.Exists(SetFile) = False Then Return Nothing

        Dim Buff As Byte() = Nothing
        Try
            Buff = My.Computer.FileSystem.ReadAllBytes(SetFile)
        Catch ex As Exception
            Return Nothing
        End Try
        Dim ms As New IO.MemoryStream(Buff)
        Dim br As New BinaryReaderBE(ms)

        'CLASSID_POWER_XCH_PARAMETER(=145=&H91)を探す
        Dim Size As Integer
        Do
            If br.ReadInt16() <> 1 Then Return Nothing
            Size = br.ReadInt16() : If Size < 5 Then Return Nothing
            br.ReadByte()
            br.ReadByte()
            Dim id As Byte = br.ReadByte()
            br.ReadByte()
            Buff = br.ReadBytes(Size - 4)
            If id = CLASSID_POWER_XCH_PARAMETER Then Exit Do
            If br.BaseStream.Position >= br.BaseStream.Length Then Return Nothing
        Loop

        Dim PowerXch As New Class2300PowerXch()
        Dim nHandle As IntPtr
        ' The payload is copied raw into unmanaged memory and mapped onto Class2300PowerXch's
        ' sequential layout, so it must hold at least SizeOf bytes. Only byte fields are read
        ' afterwards, so the byte order of the multi-byte fields does not affect the result.
        nHandle = Runtime.InteropServices.Marshal.AllocHGlobal(Runtime.InteropServices.Marshal.SizeOf(PowerXch))
        Runtime.InteropServices.Marshal.Copy(Buff, 0, nHandle, Runtime.InteropServices.Marshal.SizeOf(PowerXch))
        Dim o As Object = PowerXch
        o = Runtime.InteropServices.Marshal.PtrToStructure(nHandle, o.GetType)
        Runtime.InteropServices.Marshal.FreeHGlobal(nHandle)

        PowerXch = CType(o, Class2300PowerXch)

        ' Only wiring, circuit count and eleven save flags are carried over; save_pow, save_integ
        ' and save_wh_m are not used.
        Dim z As New ClassPowerXch
        With PowerXch
            z.Wiring = .Wiring
            z.Circuit = .Circuit
        End With
        With PowerXch.save_item
            z.Save.Inst = ToVbBool(.save_inst)
            z.Save.Max = ToVbBool(.save_max)
            z.Save.Min = ToVbBool(.save_min)
            z.Save.Ave = ToVbBool(.save_ave)
            z.Save.U = .save_u <> 0
            z.Save.I = .save_i <> 0
            z.Save.P = ToVbBool(.save_p)
            z.Save.Q = ToVbBool(.save_q)
            z.Save.PF = ToVbBool(.save_pf)
            z.Save.Freq = ToVbBool(.save_freq)
            z.Save.Wh = ToVbBool(.save_wh_p)
        End With

        Return z

    End Function

    ''' <summary>
    ''' Any nonzero flag byte counts as True.
    ''' </summary>
    Private Shared Function ToVbBool(b As Byte) As Boolean
        Return b <> 0
    End Function

    ''' <summary>
    ''' Uses the first setting whose MonitorIndex equals the alarm's member index. It removes the
    ''' four bracketed suffix tags from the channel comment and builds the unit from the exponent
    ''' prefix plus "W" for demand alarms, or the stored unit otherwise. With no match, the ByRef
    ''' outputs stay as they were.
    ''' </summary>
    Private Sub GetAlarmMemberProperty(ByVal RecModule As ClassRecModuleFor2354Bin, ByVal AlarmType As Module2300Alarm.Enum2300Alarm, ByVal AlarmMemberIndex As Integer,
                                       ByRef ChComment As String, ByRef Unit As String, ByRef DgtNum As Integer)

        For Each ms As stMMSetting In RecModule.RecMemberSetting
            If ms.MonitorIndex = AlarmMemberIndex Then
                ChComment = ms.Comment.Replace("(瞬時)", "")
                ChComment = ChComment.Replace("(平均)", "")
                ChComment = ChComment.Replace("(最大)", "")
                ChComment = ChComment.Replace("(最小)", "")
                If Module2300Alarm.IsAlarmType2354Demand(AlarmType) Then
                    Unit = ModuleValue.ToExpString(ms.ExpReal) & "W"
                Else
                    Unit = ModuleValue.ToExpString(ms.ExpReal) & ms.UnitWithoutExp
                End If
                DgtNum = ms.DgtNum
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Formats with the exponent and digit count of the first setting whose MonitorIndex matches;
    ''' with no match, the value is returned unchanged.
    ''' </summary>
    Private Function FormatMeasValue(Value As Single, RecModule As ClassRecModuleFor2354Bin, AlarmMemberIndex As Integer) As Single
        For Each ms As stMMSetting In RecModule.RecMemberSetting
            If ms.MonitorIndex = AlarmMemberIndex Then
                Return ModuleDataReader2300.FormatMeasValue(Value, ms.ExpReal, ms.DgtNum)
            End If
        Next
        Return Value
    End Function

    ''' <summary>
    ''' Builds a synthetic module from SET\demand.bin: a 4-byte prefix, then four 248-byte records.
    ''' A record counts as a member when its byte at offset 8 is 1, 2 or 100. Its exponent sits at
    ''' offset 49, digits at 50, a 44-byte text at 56 (module comment) and a 44-byte text at 100
    ''' (member comment). The module is added only when at least one record counts and the list
    ''' already holds a module.
    ''' </summary>
    Private Shared Sub Create2354DemandModule(ByVal RecFolder As String, ByVal Lst As List(Of ClassRecModule))

        Dim strFile2354demandSET As String = IO.Path.Combine(RecFolder, "SET\demand.bin")

        If Not IO.File.Exists(strFile2354demandSET) Then Return
        If Lst.Count = 0 Then Return

        Dim ms As IO.MemoryStream = Nothing
        Try
            ms = New IO.MemoryStream(My.Computer.FileSystem.ReadAllBytes(strFile2354demandSET))
        Catch ex As Exception
            Return
        End Try

        Dim br As New BinaryReaderBE(ms)

        Dim RecModuleFor2354Demand As ClassRecModuleFor2354Bin = New ClassRecModuleFor2354Bin()
        RecModuleFor2354Demand.RecMemberSetting = New List(Of stMMSetting)
        'モニター当たりの設定項目を設定する
        Dim MemberCount As Integer = 0
        Dim hHoldNo As Integer
        br.ReadInt32()
        For i As Integer = 0 To 3
            Dim ms2354 As New stMMSetting
            br.ReadBytes(8) 'バイト0〜7
            hHoldNo = br.ReadByte()
            Dim bHold = (hHoldNo = 1) Or (hHoldNo = 2) Or (hHoldNo = 100)
            ' MemberCount and the added settings rise together, so RecMemberCount always equals
            ' RecMemberSetting.Count for this module.
            If bHold Then MemberCount += 1
            br.ReadBytes(39)
            With ms2354
                .ExpReal = br.ReadByte()
                .DgtNum = br.ReadByte()
                br.ReadBytes(6)
                If bHold Then
                    ' Each counted record overwrites the module comment, so the last counted
                    ' record wins; trailing NUL padding is trimmed.
                    RecModuleFor2354Demand.Comment = ModuleString.GetEncodingThisApp.GetString(br.ReadBytes(44))
                    RecModuleFor2354Demand.Comment = RecModuleFor2354Demand.Comment.TrimEnd(Chr(0))
                Else
                    br.ReadBytes(44)
                End If
                .Comment = ModuleString.GetEncodingThisApp.GetString(br.ReadBytes(44))
                .Comment = .Comment.TrimEnd(Chr(0))
                br.ReadBytes(16)
                br.ReadBytes(80)
                br.ReadBytes(7)
                br.ReadBytes(1)
                .Attribute = ModuleLib.ToRecMemberAttributeString(4)
                .UnitWithoutExp = "Wh"
                ' MonitorIndex is the record position 0–3, which is what alarm lookups match
                ' against, so positions stay fixed even when records are skipped.
                .MonitorIndex = i
            End With
            If bHold Then
                RecModuleFor2354Demand.RecMemberSetting.Add(ms2354)
            End If
        Next

        ' Borrows the first module's ComID. ModuleID 0 is what makes ReadMemberInfo keep these
        ' settings instead of looking for an ini file.
        RecModuleFor2354Demand.ComID = Lst(0).ComID
        RecModuleFor2354Demand.ModuleID = 0
        RecModuleFor2354Demand.ModuleType = 16
        ' 30 × 60 gives an interval of 1800 seconds.
        RecModuleFor2354Demand.IntervalSec = 30 * 60
        RecModuleFor2354Demand.RecMemberCount = MemberCount

        If RecModuleFor2354Demand.RecMemberCount > 0 Then
            Lst.Add(RecModuleFor2354Demand)
        End If

        ms.Close()
        ms.Dispose()
    End Sub


    ''' <summary>
    ''' Oldest available date across all modules, taken from the shared helper.
    ''' </summary>
    Public Overrides ReadOnly Property OldestDate As Date

        Get
            Return ModuleDataReader2300.OldestDate(ModuleList)
        End Get

    End Property

    ''' <summary>
    ''' Newest available date across all modules, taken from the shared helper.
    ''' </summary>
    Public Overrides ReadOnly Property NewestDate As Date

        Get
            Return ModuleDataReader2300.NewestDate(ModuleList)
        End Get

    End Property

    Public Overrides Function GetSmallestOldDate(ByVal Member As List(Of ClassRecMember)) As Date

        Return ModuleDataReader2300.GetSmallestOldDate(Member)

    End Function

    ''' <summary>
    ''' The same helper serves both the biggest and the smallest newest date, chosen by its Boolean
    ''' argument.
    ''' </summary>
    Public Overrides Function GetBiggestNewDate(ByVal Member As List(Of ClassRecMember)) As Date

        Return ModuleDataReader2300.GetNewDate(Member, True)

    End Function

    Public Overrides Function GetSmallestNewDate(ByVal Member As List(Of ClassRecMember)) As Date

        Return ModuleDataReader2300.GetNewDate(Member, False)

    End Function

    ''' <summary>
    ''' Forgets which days were read, drops the members' data and sets AlarmList to Nothing, so the
    ''' next ReadData reads every requested day again.
    ''' </summary>
    Public Overrides Sub ClearData()

        For Each Module_ As ClassRecModule In ModuleList
            Module_.ReadDateList.Clear()
            For Each Member As ClassRecMember In Module_.MemberList
                Member.ClearMeasData()
            Next
            Module_.AlarmList = Nothing
        Next

    End Sub

    ''' <summary>
    ''' Truncates to midnight and returns at once if the module's ReadDateList already holds that
    ''' day; the list is kept sorted by ReadData so BinarySearch works.
    ''' </summary>
    Public Overrides Sub ReadData(ByVal Member As ClassRecMember, ByVal ReadDate As Date)

        ReadDate = New Date(ReadDate.Year, ReadDate.Month, ReadDate.Day)

        If CType(Member.Parent, ClassRecModule).ReadDateList.BinarySearch(ReadDate) >= 0 Then Exit Sub

        Dim MemberList As New List(Of ClassRecMember)
        MemberList.Add(Member)
        ReadData(MemberList, ReadDate, ReadDate)

    End Sub

    Public Overrides Sub ReadData(ByVal Member As ClassRecMember, ByVal StartDate As Date, ByVal StopDate As Date)

        Dim MemberList As New List(Of ClassRecMember)
        MemberList.Add(Member)
        ReadData(MemberList, StartDate, StopDate)

    End Sub

    ''' <summary>
    ''' Reads every day from StartDate to StopDate for each requested member's module. A module's
    ''' cached days are skipped, and reading stops early for a module once any member passes
    ''' MaxReadCount. LastReadError is reset at the start and set only by the row readers.
    ''' </summary>
    Public Overrides Sub ReadData(MemberList As List(Of ClassRecMember), StartDate As Date, StopDate As Date)

        LastReadError = False
        If MemberList Is Nothing Then Exit Sub

        For Each Member As ClassRecMember In MemberList
            If Member.MeasData Is Nothing Then Member.CreateMeasData()
        Next

        ' Reversed bounds are swapped, then both are truncated to midnight.
        If StartDate > StopDate Then Dim tmp As Date = StartDate : StartDate = StopDate : StopDate = tmp
        StartDate = New Date(StartDate.Year, StartDate.Month, StartDate.Day)
        StopDate = New Date(StopDate.Year, StopDate.Month, StopDate.Day)
        ' In this mode one extra day is read: StartDate = StopDate = day 5 reads the files for
        ' days 5 and 6, and IsGetData keeps only the midnight sample of day 6.
        If ReadMode = IDataReader.idrReadMode.The0HourIsPrevDay Then StopDate = StopDate.AddDays(1)

        '複数の日付ファイルを読み込む場合、日付の数が帰る
        Dim DaysCount As Integer = CInt((StopDate - StartDate).Ticks \ TimeSpan.TicksPerDay) + 1

        ' Progress total: members × days, e.g. 2 members × 2 days = 4.
        Dim NumOfData As Integer = MemberList.Count * DaysCount

        Dim Errmsg As String = String.Empty

        Dim sw As New ClassSpeedTest("Read File. ")

        Dim _fSuccess As Boolean

        Dim Remains As New List(Of ClassRecMember)(MemberList)
        While Remains.Count > 0
            Dim RecModule As ClassRecModuleFor2354Bin = DirectCast(Remains(0).Parent, ClassRecModuleFor2354Bin)
            ' Settings are reloaded here because each row reader maps values to members by the
            ' enabled-slot order those settings describe.
            ReadMemberInfo(DataFolder, RecModule)
            Dim d As Date = StartDate
            While d <= StopDate
                Dim fReadMax As Boolean = False
                Dim posDate As Integer = RecModule.ReadDateList.BinarySearch(d)
                If posDate < 0 Then
                    ' Not posDate is the insertion point that keeps the list sorted. The extra day
                    ' in this mode is never cached, so it is read again by later calls.
                    If ReadMode <> IDataReader.idrReadMode.The0HourIsPrevDay OrElse d < StopDate Then RecModule.ReadDateList.Insert(Not posDate, d)

                    ' Counts the steps still to go for this module and day. With 2 members in
                    ' different modules and 2 days: the first module gives 4 and 3 (progress 1 and
                    ' 2 of 4), the second gives 2 and 1 (progress 3 and 4).
                    Dim No As Integer = (Remains.Count - 1) * DaysCount + CInt((StopDate - d).Ticks \ TimeSpan.TicksPerDay) + 1
                    RaiseEvent_EventReading(NumOfData - No + 1, NumOfData)

                    Dim RecFile As String = GetRecFileName(DataFolder, RecModule, d)

                    If IO.File.Exists(RecFile) Then

                        Dim stream As IO.MemoryStream = Nothing
                        Dim br As BinaryReaderBE = Nothing
                        Try
                            ' Read failures are logged with code 900; the header parse below opens
                            ' the file separately.
                            stream = New IO.MemoryStream(IO.File.ReadAllBytes(RecFile))
                        Catch ex As Exception
                            Errmsg = ex.Message
                            ModuleSystem.ClassLog.OutLog("2354MemoryStreamError:" & Errmsg, 900)
                        End Try
                        Try
                            br = New BinaryReaderBE(stream)
                        Catch ex As Exception
                            Errmsg = ex.Message
                            If stream IsNot Nothing Then stream.Close() : stream.Dispose()
                            ModuleSystem.ClassLog.OutLog("2354BinaryReaderBEError:" & Errmsg, 900)
                        End Try

                        Dim BinInfo As New Class2354BinFile(RecFile, RecModule.RecMemberSetting.ToArray, _fSuccess)

                        ' Variable-length rows yield no values; I/O, wave and all other fixed
                        ' classes each have their own row reader.
                        Select Case BinInfo.ClsID
                            Case CLASSID_VARIABLE_DATA
                            Case CLASSID_MEAS_IO8CH_INST
                                ReadBinDataIO(br, BinInfo, RecModule, fReadMax, StartDate, StopDate)
                            Case CLASSID_MEAS_WAVE_INST, CLASSID_MEAS_WAVE_AVE, CLASSID_MEAS_WAVE_INSTAVE
                                ReadBinData2321(br, BinInfo, RecModule, fReadMax, StartDate, StopDate)
                            Case Else
                                ReadBinData23xx(br, BinInfo, RecModule, fReadMax, StartDate, StopDate)
                        End Select

                    End If

                    ' Alarms are read for every uncached day, even when no record file exists.
                    ReadAlarmData(RecModule, d)

                    With RecModule
                        ' Ensures GetAlarmList finds a list, possibly empty, for each day that was
                        ' read.
                        If .AlarmList Is Nothing Then .AlarmList = New List(Of ClassAlarmData)
                    End With

                End If

                d = d.AddDays(1)
                ' Reaching MaxReadCount ends this module's day loop; other modules are still read.
                If fReadMax Then Exit While

            End While
            ' Removes all of this module's members at once; this relies on RecMemberCount equaling
            ' MemberList.Count.
            For n As Integer = 0 To RecModule.RecMemberCount - 1
                Remains.Remove(RecModule.MemberList(n))
            Next

        End While

        sw.Close(False)

    End Sub

    ''' <summary>
    ''' In The0HourIsPrevDay mode, rejects the sample exactly at StartDate midnight and any sample
    ''' on the stop day other than its midnight. The kept range is therefore (StartDate 00:00,
    ''' StopDate 00:00], with StopDate already moved one day ahead by ReadData.
    ''' </summary>
    Private ReadOnly Property IsGetData(d As Date, StartDate As Date, StopDate As Date) As Boolean
        Get
            Dim dd As New Date(d.Year, d.Month, d.Day)
            If ReadMode = IDataReader.idrReadMode.The0HourIsPrevDay AndAlso
        (d.Ticks = StartDate.Ticks OrElse _
         (dd.Ticks = StopDate.Ticks AndAlso d.Ticks <> StopDate.Ticks)) Then
                Return False
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Fixed-size rows: an optional 4-byte prefix, then (ClsSize − prefix) / 4 slots of big-endian
    ''' Single. Enabled slots, per the header bitmask, fill DataBf in order and disabled slots are
    ''' skipped. Member k takes the k-th enabled value, the same order SetMonitorMemberIndex used.
    ''' An exception such as more members than enabled slots ends the read with False.
    ''' </summary>
    Private Function ReadBinData23xx(br As BinaryReaderBE, BinInfo As Class2354BinFile, RecModule As ClassRecModule, ByRef fReadMax As Boolean, ByVal StartDate As Date, ByVal StopDate As Date) As Boolean
        Dim DataCount As Integer = 0 '' 最終データ番号を記録
        Dim DataSize As Integer = BinInfo.ClsSize ''Analog array size
        Dim Offset As Long = 0
        If BinInfo.ClsID = CLASSID_MEAS_POW_VARIABLE Then ''Data offset
            Offset = 4
        End If
        ' For the variable power class, 504 bytes minus 4 gives 125 slots.
        DataCount = (DataSize - CInt(Offset)) \ 4

        Dim fCheck As Boolean = True
        Dim DateBf As Date = BinInfo.MeasDate
        Dim AddedDataCount As Integer = 0
        Try
            ''Read Analog data
            br.BaseStream.Position = BIN_HEADER_BYTE

            For i As Integer = 0 To DataCount - 1
                If (BinInfo(i \ 8) And (1 << (i Mod 8))) <> 0 Then AddedDataCount += 1 ''Channnel number
            Next
            Dim DataBf As Single() = New Single(AddedDataCount - 1) {}

            ' Runs only while a whole row remains: 96 + 640 bytes with 64-byte rows gives 10 rows.
            While br.BaseStream.Position <= br.BaseStream.Length - BinInfo.ClsSize

                Dim i As Integer = 0
                fCheck = True
                If Offset <> 0 Then br.BaseStream.Position += Offset
                For Ch As Integer = 0 To DataCount - 1
                    If (BinInfo(Ch \ 8) And (1 << (Ch Mod 8))) <> 0 Then ''Channnel number
                        Dim f As Single = br.ReadSingle()
                        If Single.IsNaN(f) = False Then fCheck = False
                        DataBf(i) = f
                        i += 1
                    Else
                        br.BaseStream.Position += 4
                    End If
                Next

                ' A row whose enabled values are all NaN is skipped, but its timestamp still
                ' advances.
                If fCheck = False Then
                    If IsGetData(DateBf, StartDate, StopDate) Then ''Set read data
                        For i1 As Integer = 0 To RecModule.RecMemberCount - 1 ''Write each channel memory 
                            If RecModule.MemberList(i1).MeasData IsNot Nothing Then

                                '   取得データが計測時間内か？？
                                RecModule.MemberList(i1).MeasData.Add(New ClassPlotData(DataBf(i1), DateBf)) ' From Next Read
                                If RecModule.MemberList(i1).MeasData.DataCount > MaxReadCount Then
                                    fReadMax = True
                                    LastReadError = True
                                    ' Exit While leaves the row loop, not just the member loop.
                                    Exit While
                                End If
                            End If
                        Next
                    End If
                End If
                ' Row timestamps are the header start time plus one interval per row, counting
                ' skipped rows too.
                DateBf = DateBf.AddSeconds(BinInfo.MeasInterval)
            End While
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Wave rows start with two UInt32 block words, followed by ClsSize / 4 − 2 Single slots.
    ''' Enable bits past the Single slots describe eight bit channels: r &lt; 4 reads bit r of word
    ''' 0, the others bit r − 4 of word 1, giving 1.0 or 0.0. Example: WAVE_INST is 72 bytes, so 16
    ''' Single slots with bit channels on enable bits 16–23.
    ''' </summary>
    Private Function ReadBinData2321(br As BinaryReaderBE, BinInfo As Class2354BinFile, RecModule As ClassRecModule, ByRef fReadMax As Boolean, ByVal StartDate As Date, ByVal StopDate As Date) As Boolean

        Dim DataCount As Integer = 0 ''最終データ番号を記録
        Dim dataIndex As Integer = 0
        DataCount = BinInfo.ClsSize \ 4 - 2 ''byte->号就へ 2 はComBlockと、ChBlockの表現する数字。8ch分の区切りデータ
        ' A row too small for any Single slot returns False; a header with no members returns True
        ' without reading.
        If DataCount < 1 Then Return False
        If BinInfo.MemberCount < 1 Then Return True

        Dim fCheck As Boolean = True
        Dim DateBf As Date = BinInfo.MeasDate
        Try
            Dim AddedDataCount As Integer = 0
            ' The count spans the Single slots plus the 8 bit channels, so DataBf holds both
            ' kinds.
            For i As Integer = 0 To DataCount + 8 - 1
                dataIndex = i \ 8
                If (BinInfo(dataIndex) And (1 << (i Mod 8))) <> 0 Then AddedDataCount += 1 ''Channnel number
            Next
            Dim DataBf As Single() = New Single(AddedDataCount - 1) {}

            Dim BINDataStructBf As Class2354BinFile.stMeasUnion()

            'Read Analog data
            br.BaseStream.Position = BIN_HEADER_BYTE

            While br.BaseStream.Position <= br.BaseStream.Length - BinInfo.ClsSize ''円境界データのサイズ分はマイナス

                Dim i As Integer = 0
                BINDataStructBf = New Class2354BinFile.stMeasUnion(1) {}
                Dim Blk As Integer = 0
                While Blk <= 1
                    BINDataStructBf(Blk).iData = br.ReadUInt32() : Blk += 1
                End While

                fCheck = True
                For Ch As Integer = 0 To DataCount - 1
                    dataIndex = Ch \ 8
                    If (BinInfo(dataIndex) And (1 << (Ch Mod 8))) <> 0 Then ''Channnel number

                        Dim f As Single = br.ReadSingle()
                        If Single.IsNaN(f) = False Then fCheck = False
                        DataBf(i) = f
                        i += 1
                    Else
                        br.BaseStream.Position += 4
                    End If
                Next

                Dim r As Integer
                For Ch As Integer = DataCount To DataCount + 8 - 1
                    dataIndex = Ch \ 8
                    If (BinInfo(dataIndex) And (1 << (Ch Mod 8))) <> 0 Then ''Channnel number
                        r = Ch - DataCount
                        If r < 4 Then
                            If (BINDataStructBf(0).iData And (1 << r)) <> 0 Then
                                DataBf(i) = 1.0F
                            Else
                                DataBf(i) = 0.0F
                            End If
                            i += 1
                        Else
                            If (BINDataStructBf(1).iData And (1 << (r - 4))) <> 0 Then
                                DataBf(i) = 1.0F
                            Else
                                DataBf(i) = 0.0F
                            End If
                            i += 1
                        End If

                    End If
                Next

                ' Only the Single values decide whether a row is kept; bit channels alone do not
                ' keep an all-NaN row.
                If fCheck = False Then
                    If IsGetData(DateBf, StartDate, StopDate) Then ''Set read data
                        For i1 As Integer = 0 To RecModule.RecMemberCount - 1 ''Write each channel memory 
                            If RecModule.MemberList(i1).MeasData IsNot Nothing Then

                                RecModule.MemberList(i1).MeasData.Add(New ClassPlotData(DataBf(i1), DateBf)) ' From Next Read
                                i += 1
                                If RecModule.MemberList(i1).MeasData.DataCount > MaxReadCount Then
                                    fReadMax = True
                                    LastReadError = True
                                    Exit While
                                End If
                            End If
                        Next
                    End If
                End If
                DateBf = DateBf.AddSeconds(BinInfo.MeasInterval) ' Next Real Time setup
            End While
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' I/O rows are a single 4-byte word. Channels enabled in bit positions of header byte 0 each
    ''' take bit (channel × 4 + 1) of the word as 1.0 or 0.0, e.g. channel 0 uses bit 1, channel 2
    ''' bit 9 and channel 7 bit 29. A word of all ones marks a row without data, which is skipped
    ''' while the timestamp still advances.
    ''' </summary>
    Private Function ReadBinDataIO(br As BinaryReaderBE, BinInfo As Class2354BinFile, RecModule As ClassRecModule, ByRef fReadMax As Boolean, ByVal StartDate As Date, ByVal StopDate As Date) As Boolean
        Dim DataCount As Integer = 0 ''最終データ番号を記録 
        For Ch As Integer = 0 To 7
            If (BinInfo(0) And (1 << Ch)) <> 0 Then DataCount += 1 ''Channnel number
        Next

        If DataCount < 1 Then Return False
        If BinInfo.MemberCount < 1 Then Return True
        Dim DateBf As Date = BinInfo.MeasDate
        Dim i1 As Integer = DataCount
        Dim fAllDoNothing As Boolean = True ''NAN detection flag
        Dim BINDataStructBf As Class2354BinFile.stMeasUnion
        'Read Binary data
        Try
            Dim DataBf As Single() = New Single(i1 - 1) {} ''Read buffer

            ''Read Analog data
            br.BaseStream.Position = BIN_HEADER_BYTE

            Dim a As Long

            While br.BaseStream.Position <= br.BaseStream.Length - BinInfo.ClsSize
                Dim i As Integer = 0
                fAllDoNothing = True
                ' The word is read as a Single and reinterpreted through the union so its bits can
                ' be tested.
                BINDataStructBf.fData = br.ReadSingle()

                If BINDataStructBf.iData <> &HFFFFFFFFUI Then ''Read data check
                    fAllDoNothing = False
                    For bi As Integer = 0 To 7
                        If (BinInfo(0) And (1 << bi)) <> 0 Then
                            a = 1 << ((bi * 4) + 1)
                            If (BINDataStructBf.iData And a) <> 0 Then
                                DataBf(i) = 1.0F
                                i += 1
                            Else
                                DataBf(i) = 0.0F
                                i += 1
                            End If
                        End If
                    Next
                End If

                If fAllDoNothing = False Then
                    If IsGetData(DateBf, StartDate, StopDate) Then ''Set read data
                        For i1 = 0 To RecModule.RecMemberCount - 1 ''Write each channel memory 
                            If RecModule.MemberList(i1).MeasData IsNot Nothing Then

                                RecModule.MemberList(i1).MeasData.Add(New ClassPlotData(DataBf(i1), DateBf)) ' From Next Read
                                If RecModule.MemberList(i1).MeasData.DataCount > MaxReadCount Then
                                    fReadMax = True
                                    LastReadError = True
                                    Exit While
                                End If
                            End If
                        Next
                    End If
                End If
                DateBf = DateBf.AddSeconds(BinInfo.MeasInterval) ' Next Real Time setup
            End While
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Alarm files hold a 16-byte header and 20-byte records, so the length must be at least 36 and
    ''' 16 plus a multiple of 20; 76 bytes gives 3 alarms. Records that do not decode are skipped.
    ''' Each alarm is filled from the matching setting and inserted in sorted order; an alarm that
    ''' compares equal to one already present is dropped, so reading a day twice adds no duplicates.
    ''' </summary>
    Private Sub ReadAlarmData(ByVal RecModule As ClassRecModuleFor2354Bin, ByVal d As Date)
        Dim AlarmFile As String = GetAlarmFileName(DataFolder, RecModule, d, BIN_EXTENSION)
        Dim WaveFolder As String = GetWaveFolder(DataFolder, d)
        If IO.File.Exists(AlarmFile) = False Then Exit Sub

        Dim br As BinaryReaderBE = Nothing
        Try
            br = New BinaryReaderBE(New IO.MemoryStream(IO.File.ReadAllBytes(AlarmFile)))
        Catch ex As Exception
            ModuleSystem.ClassLog.OutLog(ex.Message & ex.StackTrace, 900)
            Exit Sub
        End Try

        If br.BaseStream.Length < 36 OrElse (br.BaseStream.Length - 16) Mod 20 <> 0 Then Exit Sub

        Dim AlmCount As Integer = CInt(br.BaseStream.Length - 16) \ 20
        br.ReadBytes(16) '' FileType / Version / ClassID / ClassSize わかっているのでスキップ
        If RecModule.AlarmList Is Nothing Then
            RecModule.AlarmList = New List(Of ClassAlarmData)
        End If

        For j As Integer = 0 To AlmCount - 1
            Dim myalm As Class2300Alarm = Class2300Alarm.GetAlarmDataVer3Format(br.ReadBytes(20))
            If myalm Is Nothing Then Continue For
            Dim almData As New ClassAlarmDataItem
            With almData
                .AlarmDate = myalm.AlarmDate
                ' ChNo is the 0-based alarm member index plus 1.
                .ChNo = myalm.AlarmMemberIndex + 1
                .Comment = RecModule.Comment

                If myalm.AlarmType <> Module2300Alarm.Enum2300Alarm.EvaAlarm AndAlso myalm.AlarmType <> Module2300Alarm.Enum2300Alarm.WaveAlarm Then
                    GetAlarmMemberProperty(RecModule, myalm.AlarmType, myalm.AlarmMemberIndex, .ChComment, .Unit, .DgtNum)
                End If

                If myalm.AlarmType = Module2300Alarm.Enum2300Alarm.WaveAlarm Then
                    .AnyData = myalm.WaveFile
                End If

                Select Case myalm.AlarmType
                    Case _
                            Module2300Alarm.Enum2300Alarm.Hold_Abstract_H, Module2300Alarm.Enum2300Alarm.Hold_Abstract_L,
                            Module2300Alarm.Enum2300Alarm.WaveAlarm, Module2300Alarm.Enum2300Alarm.EvaAlarm
                        '' Do nothing
                    Case Else
                        ' Hold-abstract, wave and evaluation alarms carry no measured value;
                        ' others are formatted with the matching setting.
                        .MeasData = FormatMeasValue(myalm.Value, RecModule, myalm.AlarmMemberIndex)
                End Select

                If myalm.AlarmType = Module2300Alarm.Enum2300Alarm.Watt_H _
                OrElse myalm.AlarmType = Module2300Alarm.Enum2300Alarm.Upper _
                OrElse myalm.AlarmType = Module2300Alarm.Enum2300Alarm.Watt_H2 _
                OrElse myalm.AlarmType = Module2300Alarm.Enum2300Alarm.Upper2 _
                OrElse myalm.AlarmType = Module2300Alarm.Enum2300Alarm.Velocity_H1 OrElse myalm.AlarmType = Module2300Alarm.Enum2300Alarm.Velocity_H2 _
                OrElse myalm.AlarmType = Module2300Alarm.Enum2300Alarm.input1 OrElse myalm.AlarmType = Module2300Alarm.Enum2300Alarm.input2 OrElse myalm.AlarmType = Module2300Alarm.Enum2300Alarm.input3 OrElse myalm.AlarmType = Module2300Alarm.Enum2300Alarm.input4 _
                OrElse myalm.AlarmType = Module2300Alarm.Enum2300Alarm.input5 OrElse myalm.AlarmType = Module2300Alarm.Enum2300Alarm.input6 OrElse myalm.AlarmType = Module2300Alarm.Enum2300Alarm.input7 OrElse myalm.AlarmType = Module2300Alarm.Enum2300Alarm.input8 _
                OrElse Module2300Alarm.IsAlarmType2354Demand(myalm.AlarmType) Then
                    ' Levels at or beyond FLT_MAX in magnitude are left unset.
                    If Math.Abs(myalm.AlarmLevel) < Class2300Alarm.FLT_MAX Then
                        .UpperData = FormatMeasValue(myalm.AlarmLevel, RecModule, myalm.AlarmMemberIndex)
                    End If
                End If

                If myalm.AlarmType = Module2300Alarm.Enum2300Alarm.Watt_L OrElse myalm.AlarmType = Module2300Alarm.Enum2300Alarm.Lower OrElse myalm.AlarmType = Module2300Alarm.Enum2300Alarm.Watt_L2 _
                OrElse myalm.AlarmType = Module2300Alarm.Enum2300Alarm.Lower2 OrElse myalm.AlarmType = Module2300Alarm.Enum2300Alarm.Velocity_L1 OrElse myalm.AlarmType = Module2300Alarm.Enum2300Alarm.Velocity_L2 Then
                    If Math.Abs(myalm.AlarmLevel) < Class2300Alarm.FLT_MAX Then
                        .LowerData = FormatMeasValue(myalm.AlarmLevel, RecModule, myalm.AlarmMemberIndex)
                    End If
                End If

                .AlarmInfo = ""
                .AlarmKind = CInt(myalm.AlarmType)
                .MemberID = New List(Of String)
                Dim i As Integer
                ' Alarms tied to a member list every setting with the same MonitorIndex as
                ' "CC-MM-NN" with NN 1-based; a monitor can repeat across blocks, so one alarm can
                ' name several members. Wave and evaluation alarms name every member of the
                ' module.
                If myalm.AlarmType <> Module2300Alarm.Enum2300Alarm.EvaAlarm AndAlso myalm.AlarmType <> Module2300Alarm.Enum2300Alarm.WaveAlarm Then
                    For i = 0 To RecModule.RecMemberSetting.Count - 1
                        If RecModule.RecMemberSetting(i).MonitorIndex = myalm.AlarmMemberIndex Then
                            .MemberID.Add(String.Format("{0}-{1}-{2}", RecModule.ComID.ToString("00"), RecModule.ModuleID.ToString("00"), (i + 1).ToString("00")))
                        End If
                    Next
                Else
                    For i = 0 To RecModule.RecMemberCount - 1
                        .MemberID.Add(String.Format("{0}-{1}-{2}", RecModule.ComID.ToString("00"), RecModule.ModuleID.ToString("00"), (i + 1).ToString("00")))
                    Next
                End If
            End With

            Dim dtAlarm As New ClassAlarmData(almData)
            Dim p As Integer = RecModule.AlarmList.BinarySearch(dtAlarm)
            If p < 0 Then
                RecModule.AlarmList.Insert(Not p, dtAlarm)
            End If
        Next
    End Sub

    Private Shared Function GetAlarmFileName(Folder As String, m As ClassRecModule, d As Date, Extension As String) As String

        If Extension(0) <> "."c Then Extension &= "."

        ' Path is Alarm\Y<year>_<month>\A<day>_<ComID>_<ModuleID> plus the extension, each part
        ' zero-padded to 4 or 2 digits.
        Return IO.Path.Combine(Folder, String.Format("Alarm\Y{0}_{1}\A{2}_{3}_{4}" & Extension, d.Year.ToString("0000"), d.Month.ToString("00"), d.Day.ToString("00"), m.ComID.ToString("00"), m.ModuleID.ToString("00")))

    End Function

    Private Shared Function GetWaveFolder(Folder As String, d As Date) As String

        ' Month folder Wave\Y<year>_<month> under the data folder.
        Return IO.Path.Combine(Folder, String.Format("Wave\Y{0}_{1}", d.Year.ToString("0000"), d.Month.ToString("00")))

    End Function

    Public Overrides Function GetAlarmList(ByVal MemberList As List(Of ClassRecMember)) As List(Of ClassAlarmData)

        Return ModuleDataReader2300.GetAlarmList(MemberList)

    End Function

    ''' <summary>
    ''' Rescans which daily record files exist for every module, using the .bin naming.
    ''' </summary>
    Public Overrides Sub RefreshDateInfo()

        ModuleDataReader2300.SetExistFileDate(DataFolder, ModuleList, AddressOf GetRecFileName)

    End Sub

    Public Overrides ReadOnly Property ReadFileFullName As String

        Get
            Return DataFolder
        End Get

    End Property

    Public Function CreateMovingAverageMember(ByVal Source As ClassRecMember, ByVal AveMinute As Integer, ByVal TSchedule As List(Of Date)) As ClassRecMember Implements IMovingAverage.CreateMovingAverageMember

        Return ModuleDataReader2300.CreateMobingAverageMemberCommon(Me, ModuleList, Source, AveMinute, TSchedule)

    End Function

    ''' <summary>
    ''' Times are seconds after the fixed base date below, so 3600 is one hour after it; -1 means no
    ''' time and returns Nothing, the default Date.
    ''' </summary>
    Public Shared Function ToDate(ByVal Time2300 As Integer) As Date

        If Time2300 = -1 Then Return Nothing

        Dim BaseDate As Date = New Date(2000, 1, 1, 0, 0, 0)
        Return BaseDate.AddSeconds(CDbl(Time2300))

    End Function


    ''' <summary>
    ''' RecMemberSetting index k describes member k + 1 of MemberList; IntervalSec comes from the
    ''' module ini, or 1800 for the demand module.
    ''' </summary>
    Friend Class ClassRecModuleFor2354Bin
        Inherits ClassRecModule

        Public IntervalSec As Integer
        Public RecMemberSetting As List(Of stMMSetting)
    End Class

    ''' <summary>
    ''' DgtNum and MonitorIndex start at -1; MonitorIndex keeps -1 until SetMonitorMemberIndex
    ''' assigns it, and alarm lookups match against it.
    ''' </summary>
    Public Class stMMSetting
        Public Attribute As String
        Public UnitWithoutExp As String
        Public Comment As String
        Public ExpReal As Integer
        Public DgtNum As Integer = -1
        Public MonitorIndex As Integer = -1
    End Class

    '' For Structure
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)>
    Public Class Class2300PowerXch
        Structure z2332Alarm
            Public LoValue As Single
            Public HiValue As Single
        End Structure
        Public Structure z2332ChComment
            <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=44)> Public Text As String
        End Structure
        ''' <summary>
        ''' Field order and every MarshalAs size define the byte layout the parameter payload is
        ''' mapped onto; changing either shifts Wiring, Circuit and save_item, the only fields read.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=44)> Public Comment As String
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=8)> Public Alarm(7) As z2332Alarm
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=8)> Public FilterWidth(7) As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=8)> Public Dummy(7) As Byte
        Public alarm_mode As Byte
        Public alarm_para As Byte
        Public alarm_out As Byte
        Public LeakModel As Byte
        Public Volt As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3)> Public Clamp(2) As Byte
        Public ZeroSuppressOff As Byte
        Public moni_mode As Byte
        Public I_mode As Byte
        Public CtDecimal As Byte
        Public Wiring As Byte
        Public Circuit As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3)> Public Ct(2) As Int16
        Public Vt As Int16
        Public AlarmEx As Byte
        Public UseFilter As Byte
        Public save_item As PowerSaveItemType
        Public d1 As Byte
        Public d2 As Byte
        Public FixedU As Single
        Public FixedPf As Single
        Public d3 As Byte
        Public d4 As Byte
        Public d5 As Byte
        Public d6 As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=6)> Public ChComment(5) As z2332ChComment

        ''' <summary>
        ''' Gives each channel comment an empty string in place of Nothing.
        ''' </summary>
        Public Sub New()
            Dim i As Integer
            For i = 0 To ChComment.GetUpperBound(0)
                ChComment(i).Text = ""
            Next
        End Sub
    End Class

    ''' <summary>
    ''' The defaults are wiring 1P2W, 6 circuits and only Inst, U, I, P, PF, Freq and Wh saved.
    ''' MakeClassPowerXch overwrites all of these from the file.
    ''' </summary>
    Private Class ClassPowerXch
        Public Wiring As Integer = WIRING_1P2W
        Public Circuit As Integer = 6
        <Serializable>
        Public Structure StructSave
            Public Inst, Max, Min, Ave, U, I, P, Q, PF, Freq, Wh As Boolean
        End Structure

        Public Save As StructSave

        Public Sub New()
            With Save
                .Inst = True : .U = True : .I = True : .P = True : .Q = False : .PF = True : .Freq = True : .Wh = True
            End With
        End Sub

    End Class

    ''' <summary>
    ''' Fourteen flag bytes in file order; a nonzero byte means the item is saved.
    ''' </summary>
    Public Structure PowerSaveItemType
        Public save_ave As Byte
        Public save_max As Byte
        Public save_min As Byte
        Public save_inst As Byte
        Public save_u As Byte
        Public save_i As Byte
        Public save_pow As Byte
        Public save_p As Byte
        Public save_q As Byte
        Public save_pf As Byte
        Public save_freq As Byte
        Public save_integ As Byte
        Public save_wh_p As Byte
        Public save_wh_m As Byte
    End Structure

    ''' <summary>
    ''' Parses the 96-byte big-endian header of a daily record file: Int16 version, Int32 start
    ''' time, seven Int16 fields (member count to class size), 64 enable-bitmask bytes and 12
    ''' padding bytes (2 + 4 + 14 + 64 + 12 = 96). It also derives the record count and end time.
    ''' </summary>
    Public Class Class2354BinFile

        Friend Const BIN_HEADER_BYTE As Long = 96

        Private Const BIN_ENABLED_INFO_NUM As Integer = 64
        Private Const BIN_DUMMY_BYTE As Integer = 12

        Public MMSetting() As stMMSetting  ''モニター設定情報。２３５４用ファイルをそのまま読み込む

        Private Structure stBinInfo
            Public Version As Short
            Public MeasStartTime2300 As Integer ''測定開始クロック
            Public MemberCount As Short
            Public MeasIntervalSec As Short
            Public ComID As Short ''com番号
            Public ModuleID As Short ''mo番号
            Public ModuleType As Short
            Public ClassID As Short
            Public ClassSize As Short
            Public EnabledInfo As Byte()
            Public dummy As Byte()
            Public MeasEndTime2300 As Integer '' 測定終了時間
            Public RecordCount As Integer

            ''' <summary>
            ''' An end time of -1 and a record count of -1 mean not yet known.
            ''' </summary>
            Public Sub Init()
                Version = 0
                MeasStartTime2300 = 0
                MeasEndTime2300 = -1
                MemberCount = 0
                MeasIntervalSec = 0
                ComID = 0
                ModuleID = 0
                RecordCount = -1
                EnabledInfo = New Byte(BIN_ENABLED_INFO_NUM - 1) {}
                dummy = New Byte(BIN_DUMMY_BYTE - 1) {}
            End Sub

        End Structure

        Private BinInfo As stBinInfo

        Private Enum READ_INFO_ERROR
            SUCCESS
            ERR_FILE_FORMAT
            ERR_DATA_NONE
            ERR_ANY
        End Enum

        ''' <summary>
        ''' fSuccess is False when the file is missing or its header fails, and MMSetting then stays
        ''' Nothing.
        ''' </summary>
        Public Sub New(ByVal a_BinFile As String, ByVal ms As stMMSetting(), ByRef fSuccess As Boolean)

            If IO.File.Exists(a_BinFile) = False Then
                fSuccess = False
                Exit Sub
            End If

            If ReadBINFileInfo(a_BinFile) <> READ_INFO_ERROR.SUCCESS Then
                fSuccess = False
                Exit Sub
            End If
            ' An empty settings array gives ReDim(-1), a zero-length copy.
            ReDim MMSetting(ms.Length - 1)
            For i = 0 To ms.Length - 1
                MMSetting(i) = ms(i)
            Next i

            fSuccess = True
        End Sub

        Public Sub Dispose()
            ReDim MMSetting(-1)
        End Sub

        ''' <summary>
        ''' Files under 96 bytes fail with ERR_FILE_FORMAT. For fixed classes the record count is
        ''' (length − 96) \ ClassSize and the end time is start + (count − 1) × interval; 736 bytes,
        ''' 64-byte rows and 60 s give 10 records ending at start + 540. A ClassSize of 0 fails with
        ''' ERR_ANY.
        ''' </summary>
        Private Function ReadBINFileInfo(FileName As String) As READ_INFO_ERROR
            Dim rtn As READ_INFO_ERROR = READ_INFO_ERROR.ERR_ANY
            Dim dtBuf As Byte() = Nothing
            Try
                dtBuf = IO.File.ReadAllBytes(FileName)
            Catch ex As Exception
                Return READ_INFO_ERROR.ERR_ANY
            End Try

            If dtBuf.Length < 96 Then Return READ_INFO_ERROR.ERR_FILE_FORMAT '' bin ファイルは最低 96バイトのHeaderを持つ

            Try
                Using ms As New IO.MemoryStream(dtBuf)
                    Using br As New BinaryReaderBE(ms)
                        Try
                            With BinInfo
                                .Init()
                                .Version = br.ReadInt16()
                                .MeasStartTime2300 = br.ReadInt32()
                                .MemberCount = br.ReadInt16()
                                .MeasIntervalSec = br.ReadInt16()
                                .ComID = br.ReadInt16()
                                .ModuleID = br.ReadInt16()
                                .ModuleType = br.ReadInt16()
                                .ClassID = br.ReadInt16()
                                .ClassSize = br.ReadInt16()
                                For i As Integer = 0 To BIN_ENABLED_INFO_NUM - 1
                                    .EnabledInfo(i) = br.ReadByte()
                                Next
                                .dummy = br.ReadBytes(BIN_DUMMY_BYTE)

                                ' Variable-length rows must be walked to count them, since no
                                ' fixed row size exists.
                                If BinInfo.ClassID = CLASSID_VARIABLE_DATA Then
                                    If SearchStopTime2343(br, BinInfo.MeasEndTime2300, BinInfo.RecordCount) = False Then
                                        rtn = READ_INFO_ERROR.ERR_ANY
                                        Return rtn
                                    End If
                                End If
                            End With

                        Catch ex As Exception
                            br.Close() : ms.Close()
                        End Try

                    End Using
                End Using

                rtn = READ_INFO_ERROR.SUCCESS
            Catch ex As Exception
            End Try
            If rtn <> READ_INFO_ERROR.SUCCESS Then Return rtn

            If BinInfo.ClassID <> CLASSID_VARIABLE_DATA Then
                Try
                    BinInfo.RecordCount = CInt((dtBuf.Length - 96L) \ BinInfo.ClassSize)
                    If BinInfo.RecordCount <= 0 Then
                        BinInfo.MeasEndTime2300 = -1
                        BinInfo.RecordCount = 0
                    Else
                        BinInfo.MeasEndTime2300 = BinInfo.MeasStartTime2300 + ((BinInfo.RecordCount - 1) * BinInfo.MeasIntervalSec)
                    End If
                Catch ex As Exception
                    BinInfo.MeasEndTime2300 = -1
                    BinInfo.RecordCount = -1
                    Return READ_INFO_ERROR.ERR_ANY
                End Try
            End If
            Return rtn
        End Function

        Public ReadOnly Property MeasDate As Date
            Get
                Return ToDate(BinInfo.MeasStartTime2300)
            End Get
        End Property

        ReadOnly Property ComID As Integer
            Get
                Return BinInfo.ComID
            End Get
        End Property

        ReadOnly Property ModuleID As Integer
            Get
                Return BinInfo.ModuleID
            End Get
        End Property

        ReadOnly Property MemberCount As Integer
            Get
                Return BinInfo.MemberCount
            End Get
        End Property

        ReadOnly Property MeasInterval As Integer
            Get
                Return BinInfo.MeasIntervalSec
            End Get
        End Property

        ReadOnly Property Version As Integer
            Get
                Return BinInfo.Version
            End Get
        End Property

        ReadOnly Property ClsSize As Integer
            Get
                Return BinInfo.ClassSize
            End Get
        End Property

        ReadOnly Property ClsID As Integer
            Get
                Return BinInfo.ClassID
            End Get
        End Property

        ''' <summary>
        ''' Byte n (0–63) of the enable bitmask; the row readers test bit k Mod 8 of byte k \ 8 for
        ''' slot k.
        ''' </summary>
        Default Public ReadOnly Property IsMeasMemberEnabled(n As Integer) As Byte
            Get
                Return BinInfo.EnabledInfo(n)
            End Get
        End Property

        ''' <summary>
        ''' Each row starts with its own Int16 size; the walk skips that many bytes per row and
        ''' counts rows. The stop time is start + (rows − 1) × interval, so 3 rows at 60 s end at
        ''' start + 120. A size below 1 skips only the prefix, and a read error returns False.
        ''' </summary>
        Private Function SearchStopTime2343(br As BinaryReaderBE, ByRef StopTime As Integer, ByRef RecordCount As Integer) As Boolean
            Dim rtn As Boolean = True
            Dim sTime As Integer = BinInfo.MeasStartTime2300
            RecordCount = 0
            Try
                br.BaseStream.Seek(BIN_HEADER_BYTE, IO.SeekOrigin.Begin)
                While br.BaseStream.Position <= br.BaseStream.Length - 1
                    Dim BlockClassSize As Int16 = br.ReadInt16() '' Data size per line
                    If BlockClassSize >= 1 Then br.ReadBytes(BlockClassSize)
                    sTime += BinInfo.MeasIntervalSec
                    RecordCount += 1
                End While
                StopTime = sTime - BinInfo.MeasIntervalSec
            Catch ex As Exception
                rtn = False
            End Try
            Return rtn
        End Function

        ''' <summary>
        ''' Both fields share the same four bytes, so a value read as a Single can be tested as raw
        ''' bits and block words can be stored as UInt32.
        ''' </summary>
        <StructLayout(LayoutKind.Explicit)>
        Public Structure stMeasUnion
            <FieldOffset(0)> Public fData As Single
            <FieldOffset(0)> Public iData As UInteger
        End Structure

    End Class

End Class
