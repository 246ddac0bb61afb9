' Monitors a device that speaks the 2300 protocol, starts and stops its recording, and collects
' its recorded data into per-module record collections. For monitoring, MakeMonitorCommand builds
' an "M" request and MonitorAnalyze turns the reply into ClassMeasAssmbly items and wave entries
' (MakeMeasAssmbly). It then pushes the values into the measurement modules and starts wave
' collection. RecordStart sends the clock, each module's record settings and a start service on
' one comm handle, then SetModuleConfig_RecStart computes each module's aligned first record time.
' DataCollection reads the device clock and walks each recording module's NextTime forward, either
' record by record (DataCollectionMain) or through memory blocks (DataCollectionBlock). Shared
' state is MeasModuleList (locked through SyncRoot), the RecordManager cancel flag and the ba
' timestamp of the last full wave collection.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Threading
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite.MainObject.MinimumInterface
Imports Brilavel.SmartSite.MainObject.SysDefine
Imports H2300
Imports HiLibBridgeNet
Imports SmartSiteUtility

Partial Public Class Class235x
    Inherits ClassComModule
    Implements I2300ComModule


    ''' <summary>
    ''' Runs only for class ID &amp;H79 assemblies whose module has ModuleType 14. Bit &amp;H40 of
    ''' the bytes at StartIndex and StartIndex+4 becomes a two-bit Status, and the low six bits of
    ''' the same two bytes are wave counts. For example, bytes &amp;H45 and &amp;H03 give Status 1,
    ''' v0 = 5 and v1 = 3.
    ''' </summary>
    Private Sub WaveCheck(ByVal WaveList As List(Of ClassWaveCollectModule), _
                          ByVal ma As ClassMeasAssmbly, _
                          ByVal Bytes() As Byte, ByVal StartIndex As Integer)
        If ma.ClassID <> &H79 Then Exit Sub

        Dim Mm As ClassMeasModule = GetMeasModule(ma.ModuleID)
        If Mm Is Nothing Then Exit Sub
        If Mm.ModuleType <> 14 Then Exit Sub
        ' Status is set before the WaveList check, so it is updated even when no wave list is
        ' passed.
        ma.Status = 0
        If (Bytes(StartIndex + 0) And &H40) <> 0 Then ma.Status += 1
        If (Bytes(StartIndex + 4) And &H40) <> 0 Then ma.Status += 2

        If WaveList Is Nothing Then Exit Sub

        Dim v0 As Integer = Bytes(StartIndex + 0) And &H3F
        Dim v1 As Integer = Bytes(StartIndex + 4) And &H3F
        ' Neither channel has waves pending, so no collection entry is queued for this module.
        If v0 = 0 And v1 = 0 Then Exit Sub

        Dim WM As ClassWaveCollectModule = New ClassWaveCollectModule

        WM.MeasModule = Mm
        WM.WaveCount(0) = v0
        WM.WaveCount(1) = v1
        WaveList.Add(WM)

    End Sub ' End of WaveCheck

    ''' <summary>
    ''' Looks up the module by ma.ModuleID and delegates to the shared overload, which then receives
    ''' Nothing if the ID is unknown.
    ''' </summary>
    Public Sub ConvMeasAssmbly(ByVal ma As ClassMeasAssmbly, _
                               ByVal Bytes() As Byte, _
                               ByVal StartIndex As Integer, ByVal ClassSize As Integer)
        ConvMeasAssmbly(GetMeasModule(ma.ModuleID), ma, Bytes, StartIndex, ClassSize)
    End Sub

    ''' <summary>
    ''' Decodes ClassSize bytes starting at StartIndex into ma.Meas as Single values, using the
    ''' layout chosen by ClassID. Words are read 4 bytes at a time with ToInteger/ToSingle and the
    ''' True flag. Branches with their own layout exit early; &amp;H74, &amp;H75 and unlisted IDs
    ''' fall through to the generic all-Single decode after End Select. Any exception clears Meas
    ''' and is logged at level 900.
    ''' </summary>
    Public Shared Sub ConvMeasAssmbly(ByVal MeasModule As ClassMeasModule, _
                                      ByVal ma As ClassMeasAssmbly, _
                                      ByVal Bytes() As Byte, _
                                      ByVal StartIndex As Integer, ByVal ClassSize As Integer)

        ' wMa refers to the same object as ma, so writes through either one land in the caller's
        ' assembly.
        Dim wMa As ClassMeasAssmbly = ma
        Try
            Select Case wMa.ClassID
                Case &H73 '// 2343“dˆ³(HEALTH, STATUS)
                    ' Without a Class2343 module this class leaves Meas as it was.
                    If MeasModule Is Nothing Then Exit Sub
                    If TypeOf MeasModule IsNot Class2343 Then Exit Sub
                    Dim Mm As Class2343 = MeasModule
                    ma.Meas = Mm.MakeValue(Bytes, StartIndex)
                    Exit Sub

                Case &H77      '3272‘ÎÛƒ`ƒƒƒ“ƒlƒ‹ƒTƒCƒY
                    ' The first word holds eight flags, one per 4-bit nibble, lowest nibble first,
                    ' each tested at bit value 2. For example, v = &H20 gives Meas(0) = 0 (nibble
                    ' 0) and Meas(1) = 1 (nibble 2).
                    Dim v As Integer = ToInteger(Bytes, StartIndex, True)
                    wMa.Meas = New Single(7) {}
                    For i As Integer = 0 To wMa.Meas.GetUpperBound(0)
                        If (v And 2) <> 0 Then
                            wMa.Meas(i) = 1
                        Else
                            wMa.Meas(i) = 0
                        End If
                        v = v >> 4
                    Next i
                    Exit Sub

                ' Same eight nibble flags into Meas(0..7), followed by 32 Singles into
                ' Meas(8..39). That fixed layout reads 4 + 128 = 132 bytes whatever ClassSize
                ' says.
                Case &H84      '3272‘ÎÛƒ`ƒƒƒ“ƒlƒ‹ƒTƒCƒYEƒLƒƒƒŠƒuƒŒЊând
                    Dim v As Integer = ToInteger(Bytes, StartIndex, True)
                    wMa.Meas = New Single(39) {}
                    For i As Integer = 0 To 7
                        If (v And 2) <> 0 Then
                            wMa.Meas(i) = 1
                        Else
                            wMa.Meas(i) = 0
                        End If
                        v = v >> 4
                    Next i
                    ' StartIndex is ByVal, so advancing it here only moves the local read
                    ' position.
                    StartIndex += 4
                    For i As Integer = 8 To wMa.Meas.GetUpperBound(0)
                        wMa.Meas(i) = ToSingle(Bytes, StartIndex, True)
                        StartIndex += 4
                    Next i

                    Exit Sub

                Case &H76      '3271“_‘ÎÛƒ`ƒƒƒ“ƒlƒ‹ƒTƒCƒY
                    ' Skips the first 4-byte word and reads the remaining ClassSize \ 4 - 1 words
                    ' as Singles. For example, ClassSize 20 gives upper bound 3: four values from
                    ' offsets +4, +8, +12 and +16.
                    ReDim wMa.Meas(ClassSize \ 4 - 1 - 1)
                    For i As Integer = 0 To wMa.Meas.GetUpperBound(0)
                        wMa.Meas(i) = ToSingle(Bytes, StartIndex + 4 + (i * 4), True)
                    Next i
                    Exit Sub

                Case &H79, &H7A, &H7B '3477 U-“üA—Ê,U-o,“dƒGƒ“ƒR[ƒ_ƒ‚ƒW[ƒ…ƒ‹
                    ' The first two words are bit fields and the rest are Singles. Meas holds the
                    ' (ClassSize - 8) \ 4 floats first, then 8 flag slots. For example, ClassSize
                    ' 24 gives upper bound 11: floats in 0..3 read from offset +8, and flags in
                    ' 4..11.
                    ReDim wMa.Meas((ClassSize - 8) \ 4 - 1 + 8)
                    Dim i As Integer
                    Dim v As Integer
                    Dim w As Integer

                    For i = 0 To wMa.Meas.GetUpperBound(0) - 8
                        wMa.Meas(i) = ToSingle(Bytes, StartIndex + 8 + (i * 4), True)
                    Next

                    ' After the float loop, i already points at the first flag slot. Bits 0..3 of
                    ' the first word fill the next four slots, and bits 0..3 of the second word
                    ' fill the last four; in the ClassSize 24 example these are slots 4..7 and
                    ' 8..11.
                    v = ToInteger(Bytes, StartIndex, True)
                    w = 1
                    For i = i To wMa.Meas.GetUpperBound(0) - 4
                        ' IIf returns Object; Option Strict Off lets the 0/1 convert to Single
                        ' implicitly.
                        wMa.Meas(i) = IIf((v And w) = 0, 0, 1)
                        w = w << 1
                    Next

                    v = ToInteger(Bytes, StartIndex + 4, True)
                    w = 1
                    For i = i To wMa.Meas.GetUpperBound(0)
                        wMa.Meas(i) = IIf((v And w) = 0, 0, 1)
                        w = w << 1
                    Next
                    Exit Sub

                Case &H7C   '3253
                    ' The first word goes to ArgsPeculiar, which MonitorAnalyze passes on to
                    ' SetMeasValue, and (ClassSize - 4) \ 4 Singles follow. For example, ClassSize
                    ' 16 gives three values.
                    wMa.ArgsPeculiar = ToInteger(Bytes, StartIndex, True)
                    ReDim wMa.Meas((ClassSize - 4) \ 4 - 1)
                    For i As Integer = 0 To wMa.Meas.GetUpperBound(0)
                        wMa.Meas(i) = ToSingle(Bytes, StartIndex + 4 + (i * 4), True)
                    Next i
                    Exit Sub

                ' An empty case, so these IDs use the generic decode below, just as Case Else
                ' does.
                Case &H74, &H75 '// 2334T“x, 2334“dˆ³

                Case &H78 '3273
                    ' Meas is left untouched; DataCollectionMain also skips WriteData for &H78 but
                    ' still advances NextTime.
                    Exit Sub

                Case Else
            End Select

            ' The generic layout needs whole 4-byte words; otherwise the problem is logged and
            ' Meas is left as it was.
            If (ClassSize Mod 4) <> 0 Then
                ClassLog.OutLog("Class235x.ConvMeasAssmbly: ClassSize Mod 4 <> 0", 900)
                Exit Sub
            End If
            ' The whole record is read as Singles; for example, ClassSize 12 gives Meas(0..2).
            ReDim wMa.Meas((ClassSize \ 4) - 1)
            For i As Integer = 0 To wMa.Meas.GetUpperBound(0)
                wMa.Meas(i) = ToSingle(Bytes, StartIndex + (i * 4), True)
            Next i

        Catch ex As Exception
            ' Clearing Meas here means a partially filled array from a failed decode is never
            ' handed on.
            wMa.Meas = Nothing
            ClassLog.OutLog("Class235x.ConvMeasAssmbly: " & ex.Message, 900)
        End Try

        wMa = Nothing
    End Sub

    '/////////////////////////////////////////
    '// ƒOƒ‰ƒt‰æ–Ê—pƒ‚ƒjƒ^[
    '/////////////////////////////////////////
    Protected Overrides Sub OpenMonitor()
    End Sub

    Protected Overrides Sub CloseMonitor()
    End Sub

    ''' <summary>
    ''' Every monitor round sends the same "M" request with no payload.
    ''' </summary>
    Protected Overrides Function MakeMonitorCommand(ByVal fRoundFirst As Boolean) As Object
        Dim rA As New CommDriver.ClassSendArgs2300
        rA.CommandType = "M"
        rA.SendData = Nothing

        Return rA
    End Function

    ''' <summary>
    ''' Only CommStatus 0 or 1 is processed; any other status returns True at once and leaves module
    ''' statuses as they were. With status 1 the reply is parsed and values are pushed. With status
    ''' 0 nothing is parsed, so MeasList stays empty and every module is then flagged as not
    ''' updated. All paths return True.
    ''' </summary>
    Protected NotOverridable Overrides Function MonitorAnalyze(ByVal ArgsObj As Object, ByVal CommStatus As Integer) As Boolean
        Select Case CommStatus
            Case 0, 1
            Case Else
                Return True
        End Select

        '// ‚à‚µ”ñ±‚àƒIƒ“ƒ‰ƒCƒ“‚Ì‚Æ‚«‚Í‚±‚±‚©‚ç
        If SIMULATION Then
            ' In simulation mode each module gets one random value per MeasMember in [100, 300),
            ' under the list lock, and the real reply is ignored.
            SyncLock MeasModuleList.SyncRoot
                For I As Integer = 0 To MeasModuleList.Count - 1
                    Dim Mm As ClassMeasModule = MeasModuleList.Item(I)
                    Dim v() As Single = New Single(Mm.MeasMember.GetUpperBound(0)) {}
                    For J As Integer = 0 To v.GetUpperBound(0)
                        v(J) = RndMon(100, 300)
                    Next
                    Mm.SetMeasValue(v, Nothing)
                Next
            End SyncLock
            Return True
        End If

        If ArgsObj Is Nothing Then Return True

        Dim MeasList As New List(Of ClassMeasModule)

        Dim MaList As New List(Of ClassMeasAssmbly)
        Dim waveList As New List(Of ClassWaveCollectModule)

        If CommStatus = 1 Then
            '// ‚Ü‚¸‘ª’èˆ—
            MakeMeasAssmbly(ArgsObj, MaList, waveList)
            For ii As Integer = 0 To MaList.Count - 1
                Dim Mm As ClassMeasModule
                Mm = GetMeasModule(MaList.Item(ii).ModuleID)
                If Mm Is Nothing Then Continue For

                ' Type-14 modules are cast to Class2321 and receive the trigger bits (Status from
                ' WaveCheck) before their values, so this assumes every type-14 module is a
                ' Class2321.
                If Mm.ModuleType = 14 Then
                    CType(Mm, Class2321).SetTriggerOut(MaList.Item(ii).Status)
                End If
                ' ArgsPeculiar is only filled for class &H7C assemblies.
                Mm.SetMeasValue(MaList.Item(ii).Meas, MaList.Item(ii).ArgsPeculiar)

                MeasList.Add(Mm)
            Next ii


            ' ba holds the time of the last full wave collection. After more than 60 s a full
            ' collection of all modules runs (Nothing list) and ba is reset; otherwise only
            ' modules flagged in this reply are collected. For example, 45 s after ba the partial
            ' path runs, and 61 s after it the full path runs. ba is reset even when
            ' WaveCollectEnable is off.
            Dim nn As TimeSpan = Now - ba
            If nn.TotalSeconds > 60 Then '\†1min‚É‚P‰ñ
                ba = Now
                If WaveCollectEnable Then
                    WaveCollection(Nothing, False)
                End If
            Else
                MonitorAnalyze_WaveCollection(waveList)
            End If

        End If

        ' Modules that received values in this reply are marked active and all others inactive,
        ' matched with List.IndexOf.
        For Each Md As ClassMeasModule In GetAllMeasModule()
            Md.SetModuleStatus((MeasList.IndexOf(Md) >= 0))
        Next

        Return True
    End Function
    Protected Overridable Sub MonitorAnalyze_WaveCollection(ByVal WaveList As List(Of ClassWaveCollectModule))
        ' Overridable hook: it collects only when at least one module has pending waves and
        ' collection is enabled.
        If WaveList.Count > 0 And WaveCollectEnable Then
            WaveCollection(WaveList, False)
        End If
    End Sub
    ''' <summary>
    ''' Rnd() is in [0, 1), so for example 0.5 with the range 100..300 gives 200.
    ''' </summary>
    Private Function RndMon(ByVal Lower As Single, ByVal Upper As Single) As Single
        Return ((Upper - Lower) * Rnd()) + Lower
    End Function

    ' ã‚-------------------------------------------------------------
    ' ‹L˜^ŠJŽn
    ' -------------------------------------------------------------
    Public Overrides Function RecordStart(ByVal s As ModuleRecord.ClassRecordSetting, ByVal fUsePrevCollectedDate As Boolean) As Boolean

        Dim MeasModule() As ClassMeasModule = GetAllMeasModule()
        ' c is 1 only when the clock set and the final start service both succeed; per-module send
        ' failures only raise a message box. Local schedules are set only on success, but the
        ' outcome is logged either way.
        Dim c As Integer = SendTimeAndStart(s, MeasModule)

        If c = 1 Then
            SetModuleConfig_RecStart(s, fUsePrevCollectedDate, MeasModule)
        End If

        OutLog_RecordStartStop(True, c, "")

        Return (c = 1)

    End Function

    ''' <summary>
    ''' For each module, computes t, the first record time in device seconds from To2300Time, and
    ''' nt, the base for a timer stop. The schedule is then written back into the module's
    ''' collection setting. Each module must be a Class2300MeasModule with a nonzero RecIntervalSec,
    ''' because the rounding divides by it.
    ''' </summary>
    Protected Sub SetModuleConfig_RecStart(ByVal s As ModuleRecord.ClassRecordSetting, _
                                           ByVal fUsePrevCollectedDate As Boolean, _
                                           ByVal MeasModule() As ClassMeasModule)


        '// ‹L˜^•K—v”\ƒ‚ƒWƒ…[ƒ‹‚ÌÝ’è
        Dim now As Date = Microsoft.VisualBasic.DateAndTime.Now

        For Each m As Class2300MeasModule In MeasModule
            Dim iv As Integer = m.RecIntervalSec
            Dim t As Integer
            Dim nt As Integer
            Dim rs As ModuleRecord.ClassCollectionSetting = m.GetCollectionSetting

            '\‚O‚Ü‚½‚Ípadding Verupo‚©‚Ãdo‚©
            If fUsePrevCollectedDate AndAlso rs.NextDate <> DateTime.MinValue Then
                '\ â‘OŽû€³Ï‚ÝƒfDate
                t = H2300.To2300Time(rs.NextDate)
                nt = t
            Else
                ' A reserved start more than 1 s ahead is rounded up to a multiple of the
                ' interval. For example, iv 60 and t 1000 give 60 * (1059 \ 60) = 1020.
                If s.Setting.RecStartDate > now.AddSeconds(1) Then
                    '// —\–ñ‹L˜^‚Ìê‡
                    t = H2300.To2300Time(s.Setting.RecStartDate)
                    t = (iv * ((t + iv - 1) \ iv))
                Else
                    ' An immediate start takes the first interval multiple strictly after now + 1.
                    ' For example, with iv 60, now 1199 gives t 1200, which is a multiple and so
                    ' becomes 1260; now 1200 gives t 1201, which rounds up to 1260.
                    t = H2300.To2300Time(now) + 1
                    If t Mod iv = 0 Then
                        t += iv
                    Else
                        t = (iv * ((t + iv - 1) \ iv))
                    End If
                End If

                ' nt keeps the aligned time before the extra interval below. So for modules with
                ' RecordMode not 0, or ModuleType 3, the first record is one interval later while
                ' the stop timer still counts from nt.
                nt = t
                '\˜^‚‚Ú‰ñ˜^ŠJŽn‚ÌŽžŒŽ–³‚µ‚Ì2310,2020,2330ŽžŒ‚ã‚ÏƒVƒ‡ƒbƒ-‚»‚·‚é‚Ô
                '\‚l‚©‚ç‚Î‚Ô‚È‚é·»Î‚è‚Ô‚·‚à‚Î‚ã‚»‚·‚°‚·‚È
                If m.RecordMode <> 0 OrElse m.ModuleType = 3 Then
                    t += iv
                End If

            End If

            ' DateTime.MinValue means no stop. In timer mode the stop is nt + StopTimerSec;
            ' otherwise RecStopDate is used if it is set.
            Dim StopDate As Date = DateTime.MinValue '// ‹¤’ÊƒRƒ“ƒ|[ƒlƒ“ƒg‚É‚à‚ÆÝ’è

            With s.Setting
                If .TimerStopMode Then
                    StopDate = ToDate(nt).AddSeconds(.StopTimerSec)
                ElseIf .RecStopDate <> DateTime.MinValue Then
                    StopDate = .RecStopDate
                End If
            End With

            rs.IntervalSec = iv
            rs.StartDate = ToDate(t)
            ' NextDate starts at StartDate, so the first collection pass asks for the first record
            ' time.
            rs.NextDate = rs.StartDate
            rs.StopDate = StopDate

            ' A module is marked as recording only if it has at least one record member.
            rs.Recording = (m.RecMemberCount(-1) > 0)
            m.SetCollectionSetting(rs)
        Next

    End Sub

    ''' <summary>
    ''' One comm handle carries the whole sequence and is closed at the end. The clock is set first,
    ''' then each module's record settings are sent, then service &amp;H66 with argument &amp;H06.
    ''' If the clock set fails, a message box shows the status text and the rest is skipped. The
    ''' returned code is 1 on success.
    ''' </summary>
    Private Function SendTimeAndStart(ByVal s As ModuleRecord.ClassRecordSetting, _
                                      ByVal MeasModule() As ClassMeasModule) As Integer
        Dim c As Integer
        Dim d As Object
        d = OpenComm(Nothing)

        '// ŽžŒÝ’è
        c = SendTo2300_Time(d, -1)      '// ŽžŒÝ’è
        If c <> 1 Then
            Dim msg As String = CommDriver.GetCommStatusMessage(c)
            msg = FullName & vbCrLf & msg
            AppMsgBox(msg, MsgBoxStyle.Exclamation)
        Else
            For I As Integer = 0 To MeasModule.GetUpperBound(0)
                Dim Mm As Class2300MeasModule = MeasModule(I)
                c = Mm.SendTo2300_Record(d)
                If c <> 1 Then
                    Dim msg As String = CommDriver.GetCommStatusMessage(c)
                    msg = Mm.FullName & vbCrLf & msg
                    AppMsgBox(msg, MsgBoxStyle.Exclamation)
                End If
            Next
            c = SendService(d, 0, &H66, 1, &H6)  '// L˜^ŠJŽn
            If c <> 1 Then
                Dim msg As String = CommDriver.GetCommStatusMessage(c)
                msg = FullName & vbCrLf & msg
                AppMsgBox(msg, MsgBoxStyle.Exclamation)
            End If
        End If
        CloseComm(d)
        Return c
    End Function

    ' ã‚-------------------------------------------------------------
    ' ‹L˜^’âŽ~
    ' -------------------------------------------------------------
    Public Overrides Function RecordStop(ByVal fSendStopToModule As Boolean) As Boolean

        ' The local recording flags are cleared before, and regardless of, any device
        ' communication.
        SetModuleConfig_RecStop()

        ' When the device is not told, success is logged with the Res_LogRecExMode note and True
        ' is returned without opening comm.
        If fSendStopToModule = False Then
            OutLog_RecordStartStop(False, 1, ModuleLogEx.Res_LogRecExMode)
            Return True
        End If

        Dim d As Object = OpenComm(Nothing)
        Dim c As Integer
        ' The same service as record start, with argument &H07 instead of &H06.
        c = SendService(d, 0, &H66, 1, &H7)     '// L˜^’âŽ~
        If c <> 1 Then
            Dim msg As String = CommDriver.GetCommStatusMessage(c)
            msg = FullName & vbCrLf & msg
            AppMsgBox(msg, MsgBoxStyle.Exclamation)
        End If
        CloseComm(d)

        OutLog_RecordStartStop(False, c, "")

        Return (c = 1)
    End Function

    Protected Sub SetModuleConfig_RecStop()
        '// ‹L˜^•K—v”\ƒ‚ƒWƒ…[ƒ‹‚ÌÝ’è
        Dim MeasModule() As ClassMeasModule = GetAllMeasModule()

        '// ‹L˜^•K—v”\ƒ‚ƒWƒ…[ƒ‹‚ÌÝ’è
        For Each m As Class2300MeasModule In MeasModule
            Dim rs As ModuleRecord.ClassCollectionSetting = m.GetCollectionSetting
            rs.Recording = False
            m.SetCollectionSetting(rs)
        Next
    End Sub

    ' ã‚-------------------------------------------------------------
    ' ƒf[ƒ^Žû€•„
    ' -------------------------------------------------------------
    Public NotOverridable Overrides Sub DataCollection(ByVal StopDate As Date, ByVal fBlockCollect As Boolean)
        ' The module count is read under the list lock; If num treats any nonzero count as True.
        Dim num As Integer
        SyncLock MeasModuleList.SyncRoot
            num = MeasModuleList.Count
        End SyncLock
        If num Then
            ' A full wave collection is started first, and this waits in 100 ms steps until it
            ' finishes before the record comm handle is opened.
            If WaveCollection(Nothing, False) Then
                Do While IsRunningWaveCollect()
                    Thread.Sleep(100)
                Loop
            End If

            Dim rcd As Object = OpenComm(Nothing)
            Dim rc As Integer
            Dim t As Integer
            ' Reads the device clock into t; the log entry is written only for manual (not auto)
            ' collection.
            rc = RecvFrom2300_Time(rcd, t)
            If RecordManager.IsCollectingByAutoCollect() = False Then ClassLogEx.OutLog( _
                ClassLogData.Create( _
                    KindItem.DataCollect, _
                    IIf( _
                        RecordManager.IsCollectingByAutoCollect(), _
                        ModuleLogEx.Res_LogAutoCollect, _
                        ModuleLogEx.Res_LogManuCollect _
                    ), _
                    "", Me, _
                    IIf(rc = 1, ModuleLogEx.Res_LogStrOK, ModuleLogEx.Res_LogStrNG), _
                    "" _
                ) _
            )

            If rc = 1 Then
                Dim RecModuleList As List(Of ClassRecordCollection)
                Dim ct As Date
                Dim result As EnumCollectionResult
                '*** •Û’èƒvƒƒOƒ‰ƒ€ ***
                t -= 10
                RecModuleList = New List(Of ClassRecordCollection)
                ct = ToDate(t)

                For Each Rm As ClassMeasModule In GetAllMeasModule()
                    ' Only modules that are recording and are measurement-record modules get a
                    ' collection.
                    If Rm.IsRecording AndAlso Rm.IsMeasRecordModule Then

                        RecModuleList.Add(New ClassRecordCollection(RecordManager, Rm, ct))

                    End If
                Next

                ' The block path reads module memory blocks; the main path reads record by record.
                ' CheckCollectionIsOK runs only after a Normal result, but every collection is
                ' disposed on all outcomes.
                If fBlockCollect Then
                    result = DataCollectionBlock(rcd, RecModuleList, StopDate, t)
                Else
                    result = DataCollectionMain(rcd, RecModuleList, StopDate, t)
                End If
                If result = EnumCollectionResult.Normal Then
                    CheckCollectionIsOK(rcd, RecModuleList)
                End If
                For I As Integer = 0 To RecModuleList.Count - 1
                    RecModuleList(I).Dispose()
                Next
            End If

            ' The comm handle is closed before alarm collection, which takes
            ' RecordManager.IsCancel as its cancel callback. The completion message is raised even
            ' when the device clock could not be read.
            CloseComm(rcd)

            If RecordManager.IsCancel = False Then
                If RecordManager.GetSetting().Setting.SaveAlarm Then
                    AlarmCollection( _
                        AddressOf RecordManager.IsCancel, _
                        False _
                    )
                End If
            End If
            RaiseEvent_Message(My.Resources.Res_Class235x.Res_Complete, False, 0)
        End If

    End Sub

    ''' <summary>
    ''' Each pass picks MinTime, the earliest NextTime among the recording collections, and fetches
    ''' all records stamped with that time. The loop ends when MinTime passes Time2300, or when no
    ''' collection is still recording (MinTime stays Integer.MaxValue). r starts as NoComm and turns
    ''' Normal once a pass runs, so NoComm means nothing was due. Cancel is checked at the top of
    ''' every pass.
    ''' </summary>
    Protected Overridable Function DataCollectionMain(ByVal CommRes As Object, _
                                                      ByVal RecModuleList As List(Of ClassRecordCollection), _
                                                      ByVal StopDate As Date, _
                                                      ByVal Time2300 As Integer) As EnumCollectionResult

        Dim rc As Integer
        Dim r As EnumCollectionResult = EnumCollectionResult.NoComm
        Do
            '\“¯ŠúPŒÛ”Û
            If RecordManager.IsCancel Then
                r = EnumCollectionResult.Cancel
                Exit Do
            End If

            '// ‰‰ŽZ
            Dim MinTime As Integer = Integer.MaxValue
            Dim i As Integer
            For i = 0 To RecModuleList.Count - 1
                If RecModuleList.Item(i).Setting.Recording Then
                    If MinTime > RecModuleList.Item(i).NextTime Then
                        MinTime = RecModuleList.Item(i).NextTime
                    End If
                End If
            Next
            If MinTime > Time2300 Then Exit Do

            If r = EnumCollectionResult.NoComm Then r = EnumCollectionResult.Normal

            '/// Žû€ˆ—
            RaiseEvent_Message(String.Format(My.Resources.Res_Class235x.Res_DataCollecting, ToDate(MinTime).ToString), True, 0)

            Dim MCs As New List(Of ClassMeasAssmbly)

            ' Status 2 aborts with ErrorHappend. Any other status besides 1 skips the data but
            ' still runs the time-only filling below.
            rc = RecvFrom2300_GetRecord(CommRes, MinTime, MCs)

            If rc = 2 Then
                r = EnumCollectionResult.ErrorHappend
                Exit Do
            End If

            If rc = 1 Then

                ' Records are matched to collections by ModuleID. Unregistered modules,
                ' collections that are not recording, and collections not yet due (NextTime >
                ' MinTime) are skipped.
                For I = 0 To MCs.Count - 1
                    Dim rrm As ClassRecordCollection = Nothing
                    Dim RmIsRegistered As Boolean = False
                    For Each RRC As ClassRecordCollection In RecModuleList
                        If MCs(I).ModuleID = RRC.MeasModule.ModuleID Then
                            rrm = RRC
                            RmIsRegistered = True
                            Exit For
                        End If
                    Next

                    '//”½˜^“o˜^‚ÌƒRƒŒƒNƒVƒ‡ƒ“
                    If RmIsRegistered = False Then
                    ElseIf rrm.Setting.Recording = False Then
                    ElseIf rrm.NextTime > MinTime Then
                    Else

                        ' A Nothing selection writes nothing and leaves NextTime for the filling
                        ' loop below. A WriteData failure ends the whole collection with
                        ' ErrorHappend.
                        Dim v() As Single = CType(rrm.MeasModule, Class2300MeasModule).ChoiceRecMeasMember(MCs(I))
                        If v IsNot Nothing Then
                            Dim b As Boolean = True
                            If MCs(I).ClassID <> &H78 Then
                                b = rrm.WriteData(ToDate(MinTime), v)
                            End If
                            If b = False Then
                                r = EnumCollectionResult.ErrorHappend
                                Exit Do
                            End If
                            rrm.NextTime += rrm.Setting.IntervalSec '//ŽŸ‰ñŽû€ŽžŠÔ
                        End If

                    End If
                Next
            End If

            ' Any recording collection still due at MinTime gets time-only rows until it passes
            ' MinTime. This guarantees MinTime grows on the next pass, as long as IntervalSec is
            ' positive. For example, NextTime 1000 with iv 30 writes a stub at 1000 and moves to
            ' 1030.
            For I = 0 To RecModuleList.Count - 1
                If RecModuleList.Item(I).Setting.Recording Then
                    Dim Col As ClassRecordCollection = RecModuleList(I)
                    While Col.NextTime <= MinTime
                        Col.WriteTimeOnly(ToDate(Col.NextTime))
                        Col.NextTime += Col.Setting.IntervalSec   '//ŽŸ‰ñŽû€ŽžŠÔ
                    End While
                    Col = Nothing
                End If
            Next

            ' A module's own stop date ends its recording once its next time passes it. For
            ' example, stop 1200 and NextTime 1230 set Recording to False.
            For I = 0 To RecModuleList.Count - 1
                Dim Col As ClassRecordCollection = RecModuleList.Item(I)
                If Col.Setting.StopDate <> DateTime.MinValue Then
                    Dim st As Integer = H2300.To2300Time(Col.Setting.StopDate)
                    If Col.NextTime > st Then '// ŽŸ‰ñŽû€ŽžŠÔ‚ª~‚閽—ßŽžŠÔ‚æ‚è‘å‚«‚¯‚ê‚Î~‚ß‚Ä‚©‚çŠOo‚·
                        Col.Setting.Recording = False
                    End If
                End If
                Col = Nothing
            Next

            ' The caller's StopDate is applied the same way to every collection, whether or not it
            ' is still recording.
            If StopDate <> DateTime.MinValue Then
                Dim st As Integer = H2300.To2300Time(StopDate)
                For i = 0 To RecModuleList.Count - 1
                    If RecModuleList(i).NextTime > st Then
                        RecModuleList(i).Setting.Recording = False
                    End If
                Next
            End If

        Loop

        Return r
    End Function

    ''' <summary>
    ''' For each collection, downloads memory blocks from its NextTime, parses them, checks the last
    ''' two blocks for continuity, and writes interval-aligned records, filling gaps with time-only
    ''' rows. A GoTo to DisposeBuffer ends work on the current module only; its buffers are disposed
    ''' and the next module follows. Fetch errors set r but do not stop later modules; write
    ''' failures and stop dates do not change r.
    ''' </summary>
    Protected Overridable Function DataCollectionBlock(ByVal CommRes As Object, _
                                                       ByVal RecModuleList As List(Of ClassRecordCollection), _
                                                       ByVal StopDate As Date, _
                                                       ByVal Time2300 As Integer) As EnumCollectionResult


        Dim BufferList As New List(Of MemoryStream)
        Dim r As EnumCollectionResult = EnumCollectionResult.Normal
        For Each Rc As ClassRecordCollection In RecModuleList
            If RecordManager.IsCancel Then
                r = EnumCollectionResult.Cancel
                Exit For
            End If

            Dim m As Class2300MeasModule = Rc.MeasModule
            RaiseEvent_Message(String.Format(My.Resources.Res_Class235x.Res_DataCollecting, MakeViewText(m)), True, 0)

            Dim rr As Integer = RecvFrom2300_GetRecordMemoryBlock(CommRes, _
                                                                  BufferList, _
                                                                  m.ModuleID, _
                                                                  AddressOf RecordManager.IsCancel, _
                                                                  Rc.NextTime)
            ' Status 5 is handled without parsing: time-only rows are written up to, but not
            ' including, Time2300.
            If rr = 5 Then
                Dim Wc As ClassRecordCollection = Rc
                While Wc.NextTime < Time2300
                    Wc.WriteTimeOnly(ToDate(Wc.NextTime))
                    Wc.NextTime += Wc.Setting.IntervalSec   '//ŽŸ‰ñŽû€ŽžŠÔ
                End While
                Wc = Nothing
                Continue For
            End If

            ' On any other non-1 status, r records Cancel or ErrorHappend and this module's
            ' buffers are released.
            If rr <> 1 Then
                r = IIf(RecordManager.IsCancel, EnumCollectionResult.Cancel, EnumCollectionResult.ErrorHappend)
                GoTo DisposeBuffer
            End If

            If BufferList.Count = 0 Then
                Continue For
            End If

            '// ‘S“€ŠÂ‹«
            Dim bd As New List(Of ClassBlockRecData)
            For I As Integer = 0 To BufferList.Count - 1
                Dim rd As New ClassBlockRecData
                rd.RecDataList = Class2300MemoryBlockParser.ReadOneBlock(m, _
                                                                         BufferList.Item(I), _
                                                                         Rc.NextTime, _
                                                                         rd.SectNo)
                bd.Add(rd)
            Next

            ' CheckBlockData may replace the second-to-last block's records with a fresh read; a
            ' False result skips writing for this module but leaves r unchanged.
            If CheckBlockData(CommRes, Rc, bd) Then

                Dim i As Integer
                For i = 0 To bd.Count - 1
                    For Each RawArg As ClassMeasAssmbly In bd(i).RecDataList

                        ' Records before NextTime, or whose time is not a multiple of the
                        ' interval, are ignored. For example, with iv 60, 1230 is skipped and 1260
                        ' is accepted.
                        If RawArg.Time2300 >= Rc.NextTime Then
                            If RawArg.Time2300 Mod Rc.Setting.IntervalSec = 0 Then

                                '\•KŽž‚Ì•âŠ®     2311‚Ì‘ÎÛƒ`ƒƒƒ“ƒlƒ‹ ƒRƒŒƒNƒVƒ‡ƒ“ŽžŠÔ‚É‚è‚µ‚ª‚Ç‚¤‚É‚à‚Å‚«‚È‚¢

                                Dim Wc As ClassRecordCollection = Rc
                                ' Gap filling stops only when NextTime equals the record time, so
                                ' NextTime must lie on the same interval grid. For example,
                                ' NextTime 1200, a record at 1320 and iv 60 give stubs at 1200 and
                                ' 1260, then data at 1320.
                                While Wc.NextTime <> RawArg.Time2300
                                    Wc.WriteTimeOnly(ToDate(Wc.NextTime))
                                    Wc.NextTime += Wc.Setting.IntervalSec   '//ŽŸ‰ñŽû€ŽžŠÔ
                                End While
                                Wc = Nothing

                                Dim v() As Single = m.ChoiceRecMeasMember(RawArg)
                                If v IsNot Nothing Then

                                    ' A failed write ends this module's block processing without
                                    ' changing r.
                                    If Not Rc.WriteData(ToDate(Rc.NextTime), v) Then GoTo DisposeBuffer
                                    Rc.NextTime += Rc.Setting.IntervalSec   '//ŽŸ‰ñŽû€ŽžŠÔ

                                    ' The module's stop date and then the caller's StopDate are
                                    ' checked after every write, as in DataCollectionMain.
                                    If Rc.Setting.StopDate <> DateTime.MinValue Then
                                        Dim st As Integer = H2300.To2300Time(Rc.Setting.StopDate)
                                        If Rc.NextTime > st Then '// ŽŸ‰ñŽû€ŽžŠÔ‚ª~‚閽—ßŽžŠÔ‚æ‚è‘å‚«‚¯‚ê‚Î~‚ß‚Ä‚©‚çŠOo‚·
                                            Rc.Setting.Recording = False
                                            GoTo DisposeBuffer
                                        End If
                                    End If

                                    If StopDate <> DateTime.MinValue Then
                                        Dim st As Integer = H2300.To2300Time(StopDate)
                                        If Rc.NextTime > st Then
                                            Rc.Setting.Recording = False
                                            GoTo DisposeBuffer
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    Next
                Next
            End If

DisposeBuffer:
            For I As Integer = 0 To BufferList.Count - 1
                BufferList(I).Dispose()
            Next
            BufferList.Clear()

        Next

        Return r
    End Function

    ''' <summary>
    ''' Accepts the blocks if there are fewer than two, if either of the last two is empty, or if
    ''' the last record of the second-to-last block and the first record of the last block are
    ''' exactly one interval apart. For example, with iv 60, 1740 then 1800 passes, while 1740 then
    ''' 1860 triggers a re-read from NextTime. After a re-read, a block with the same SectNo
    ''' replaces the second-to-last block's record list. The result is False only when the re-read
    ''' fails.
    ''' </summary>
    Private Function CheckBlockData(ByVal CommRes As Object, ByVal rc As ClassRecordCollection, ByVal BlockRecData As List(Of ClassBlockRecData)) As Boolean
        '\“ª‚Â‚ ‚é déŠÔ‚¾‚©
        If BlockRecData.Count <= 1 Then Return True

        Dim efLastIndex As Integer = BlockRecData.Count - 1
        '\­‚È‚È‚·‚¬‚é déŠÔ‚¾‚©
        If BlockRecData(efLastIndex - 1).RecDataList.Count = 0 OrElse BlockRecData(efLastIndex).RecDataList.Count = 0 Then Return True

        '\O‚çƒjTime’ªŽžŠÔƒŒƒR[ƒhŒÝƒJ‚é
        Dim r As Boolean = True
        With BlockRecData(efLastIndex - 1)
            Dim i As Integer = .RecDataList(.RecDataList.Count - 1).Time2300
            Dim j As Integer = BlockRecData(efLastIndex).RecDataList(0).Time2300
            If i + rc.Setting.IntervalSec = j Then Return True
            '\¡‰ñŽû€‚µ‚½‚¾‚Ì‚¢‚±‚é‚±‚©
        End With

        Dim bufferList As New List(Of MemoryStream)
        If RecvFrom2300_GetRecordMemoryBlock( _
                    CommRes, _
                    bufferList, _
                    rc.MeasModule.ModuleID, _
                    AddressOf RecordManager.IsCancel, _
                    rc.NextTime _
                ) <> 1 Then
            Return False
        End If
        Dim bd As New List(Of ClassBlockRecData)
        For I As Integer = 0 To bufferList.Count - 1
            Dim brd As New ClassBlockRecData
            brd.RecDataList = Class2300MemoryBlockParser.ReadOneBlock(rc.MeasModule, _
                                                                      bufferList(I), _
                                                                      rc.NextTime, _
                                                                      brd.SectNo)
            bd.Add(brd)
        Next
        '\®–ñ‚³‚ê‚½ç‚ ‚Ì“ü‚ê•¨–ß‚·
        With BlockRecData(efLastIndex - 1)
            For i As Integer = 0 To bd.Count - 1
                If .SectNo = bd(i).SectNo Then
                    .RecDataList = bd(i).RecDataList     '‚±‚Ì•”•ªŒK—v 
                    Return True
                End If
            Next
        End With

        Return r
    End Function

End Class
