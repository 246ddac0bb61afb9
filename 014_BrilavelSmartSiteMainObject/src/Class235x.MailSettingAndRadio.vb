' Configures mail notification on a 2300-series device and measures its radio signal level.
' ToPCMailStandardSetting reads the device's mail address and connection-mail attributes into
' MailAdrList and MailSetting. SendMailSetting writes them back to the device in a fixed order:
' version checks, COM and LAN parameters, address and connection records, per-member records from
' SendMailDetailSetting, a mode service, an end bit, then a reboot. RadioMeasure sends one text
' command ten times over a single open connection and folds each numeric reply into a minimum,
' maximum and average. ClassWaveCollect runs the module's ThreadCollect on a worker thread and
' raises CollectCompleted through ExecMainThread when it returns.
Imports System.Text
Imports System.Threading
Imports Brilavel.Hi2300.H2300
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Lib.ModuleSystem

Partial Public Class Class235x
    Inherits ClassComModule
    Implements H2300.I2300ComModule

#Region " Streaming Modules' Structures "

    Private Class ClassBlockRecData
        Public RecDataList As List(Of H2300.ClassMeasAssmbly)
        Public SectNo As Integer
        Public Sub New()
        End Sub
    End Class

    Public Class ClassWaveCollectModule
        ''' <summary>波形コレクトする計測モジュール</summary>
        Public MeasModule As ClassMeasModule
        ''' <summary>計測実行地点におけるモジュールのID</summary>
        Public ModuleID As Integer
        ''' <summary>波形データ読み込み時に保持されていたチャンネル数</summary>
        Public WaveCount(1) As Integer
    End Class

    ''' <summary>
    ''' Each instance wraps one collection run over its CollectList. Subscribers learn that the run
    ''' has finished only through CollectCompleted.
    ''' </summary>
    Private Class ClassWaveCollect
        Public Event CollectCompleted(ByVal sender As ClassWaveCollect) 'WaveCollectが終了した場合に発生するイベント 
#Region " ThreadCollect "
        Private ComModule As Class235x
        Private CollectList As Generic.List(Of ClassWaveCollectModule)
        Public Sub New(ByVal a_ComModule As Class235x, ByVal a_CollectList As Generic.List(Of ClassWaveCollectModule))
            Me.ComModule = a_ComModule
            Me.CollectList = a_CollectList
        End Sub
        ''' <summary>
        '''  ThreadCollectを実行する
        '''  終了時にはCompletedイベントを発生する
        ''' </summary>
        Public Sub Start()
            ' Each Start call creates a new thread. It is left as a foreground thread, so the
            ' process stays alive until the collection returns.
            Dim t As New Thread(AddressOf ThreadCollect)
            t.Start()
        End Sub
        ''' <summary>
        ''' Runs on the worker thread. The completion event is passed to ExecMainThread only after
        ''' ComModule.ThreadCollect returns.
        ''' </summary>
        Private Sub ThreadCollect()
            '別スレッドにて実行
            Me.ComModule.ThreadCollect(Me.ComModule, Me.CollectList)
            '終了を報告
            ExecMainThread(AddressOf RaiseEventCompleted, True)
        End Sub
        Private Sub RaiseEventCompleted()
            RaiseEvent CollectCompleted(Me)
        End Sub
#End Region
    End Class
#End Region

#Region " 2300シリーズプロトコル通信 "
    ''' <summary>2300シリーズスタンダード形式(モジュール->記録媒体(HDD, FDD, USB))の設定</summary>
    Protected Sub ToPCMailStandardSetting(ByVal MailAdr2300 As Module235x.Class2300MailAddress, ByVal ConnectMail2300 As Module235x.Class2300ConnectionMail)
        Dim i As Integer
        Dim Adr As String

        ' Each non-empty address is added to MailAdrList once. Duplicates and empty entries are
        ' skipped, so the list keeps the order in which addresses first appear.
        For i = 0 To MailAdr2300.MailAdr.GetUpperBound(0)
            Adr = MailAdr2300.MailAdr(i).Text
            If ModuleString.IsNullOrEmpty(Adr) = False Then
                If MailAdrList.IndexOf(Adr) < 0 Then
                    MailAdrList.Add(Adr)
                End If
            End If
        Next

        Dim m As Module235x.Class2300MailAddress
        m = MailAdr2300
        MailSetting.SmtpServer = m.SmtpServer
        MailSetting.SmtpPortNo = m.SmtpPortNo
        MailSetting.MailAdr2353 = m.MailAdr2353
        MailSetting.MailTitle = m.MailTitle
        MailSetting.AuthType = m.AuthType
        MailSetting.PopServer = m.PopServer
        MailSetting.PopPortNo = m.PopPortNo
        MailSetting.UserName = m.UserName
        MailSetting.Password = m.Password
        ' The DNS server comes from the LAN communication settings, not from the device's mail
        ' attributes.
        MailSetting.DNSServer = ComSetting.Lan.DNSAddress
        m = Nothing

        Dim con As Module235x.Class2300ConnectionMail
        con = ConnectMail2300
        Dim ConnectMailAdrNumber As Integer
        ' AdrList holds 1-based indices into MailAdr, and 0 means no address. For example, an
        ' entry of 3 maps to MailAdr(2).Text. ConnectMailAdrList needs at least as many slots as
        ' AdrList.
        For i = 0 To con.AdrList.GetUpperBound(0)
            ConnectMailAdrNumber = con.AdrList(i)
            If ConnectMailAdrNumber = 0 Then
                MailSetting.ConnectMailAdrList(i) = String.Empty
            Else
                MailSetting.ConnectMailAdrList(i) = MailAdr2300.MailAdr(ConnectMailAdrNumber - 1).Text
            End If
        Next
        con = Nothing
    End Sub

    ''' <summary>メール関連の設定(2353-11:2300->SSの送信予定先)を行う</summary>
    ''' <returns>1:成功 1以外:失敗またはキャンセル</returns>
    Public Function SendMailSetting(ByVal CommRes As Object, ByRef fNeedVerup As Boolean) As Integer
        Dim AttrVersion As Integer '対象機器のメール関連属性のバージョン
        Dim i As Integer
        ' Sets the minimum device version the mail features need. Module type 16 needs 238.
        ' Otherwise the minimum is 234, or 236 if any member has type 15. A type-10 operating-time
        ' member then overrides the result with 257. For example, a type-15 member on a device
        ' reporting 235 sets fNeedVerup.
        If Me.ModuleType = 16 Then
            AttrVersion = 238
        Else
            AttrVersion = 234
            For i = 0 To Me.MailMemberList.Count - 1
                If Me.MailMemberList(i).ModuleType = 15 Then
                    AttrVersion = 236
                    Exit For
                End If
            Next
        End If
        '稼働時間オプション設置時重要イベントがメールで発生するようになったため
        For i = 0 To Me.MailMemberList.Count - 1
            If Me.MailMemberList(i).ModuleType = 10 Then
                If Class2341.IsOperatingTimeMember(Me.GetMeasModule(Me.MailMemberList(i).ModuleID).MeasMember(Me.MailMemberList(i).MemberIndex)) Then
                    AttrVersion = 257
                    Exit For
                End If
            End If
        Next

        ' A failed identity read returns its code unchanged, before any check or setting is sent.
        Dim retver As Integer = RecvFrom2300_ModuleIdentity(CommRes, True)
        If retver <> ICOM.SUCCESS Then
            Return retver
        End If

        ' Versions of 900 and above are handled like versions that are too old. This path returns
        ' SUCCESS, so callers must read fNeedVerup to tell it apart from a completed send.
        If Me.Version < AttrVersion OrElse Me.Version >= 900 Then
            'バージョンアップして下さい。
            fNeedVerup = True
            Return ICOM.SUCCESS
        End If

        '2353-05 SMTP認証を使う場合にのみSMTP認証処理
        'SMTP認証機能を持たない場合のいずれかのデータメール（警報メール・停電メール）を設定している場合にSMTP認証処理
        Dim retAuth As Boolean = True
        ' SMTP authentication support is required when AuthType is 1. With any other AuthType, it
        ' is required only if some member sends data mail or has more than four addresses.
        If MailSetting.AuthType <> 1 Then
            retAuth = False
            For Each member As Module235x.ClassMailMemberSetting In Me.MailMemberList
                If member.fDataMail = True OrElse member.MailAdrList.Count > 4 Then
                    retAuth = True
                    Exit For
                End If
            Next
        End If

        If retAuth = True Then
            If Me.IsEnabledVersionSmtpAuthAndSendDataMail = False Then
                'バージョンアップして下さい。
                fNeedVerup = True
                Return ICOM.SUCCESS
            End If
        End If
        '宛先を振り分けます。
        Dim SendAdrList As Generic.List(Of String) = Me.MakeAdrListForSend(Me.MailSetting, Me.MailMemberList)
        Dim ret As Integer
        ret = SendTo2300_ComParameter(CommRes)
        If ret <> ICOM.SUCCESS Then
            Return ret
        End If
        ret = SendTo2300_LanParameter(CommRes)
        If ret <> ICOM.SUCCESS Then
            Return ret
        End If
        'Mail1
        Dim MailAdr2300 As H2300.I2300ClassData
        MailAdr2300 = To2300MailAddress(SendAdrList, MailSetting)
        ret = SetAttributeAll(CommRes, MailAdr2300, 0, 1)
        If ret <> ICOM.SUCCESS Then
            Return ret
        End If
        'Mail2
        Dim Connect2300 As H2300.I2300ClassData
        Connect2300 = To2300ConnectionMail(SendAdrList, MailSetting)
        ret = SetAttributeAll(CommRes, Connect2300, 0, 1)
        If ret <> ICOM.SUCCESS Then
            Return ret
        End If

        '1:2300標準プロパティ
        '2-81
        ret = Me.SendMailDetailSetting(CommRes, SendAdrList)
        If ret <> ICOM.SUCCESS Then
            Return ret
        End If

        ' The wait is raised to 10000 only around the mode-switch service, and it is never
        ' lowered. The old value is restored before the result is checked, so it is restored on
        ' failure as well.
        Dim OldTimeoutMs As Integer = Me.TimeoutMs
        Const WAIT_REBOOT_SEC As Integer = 10000
        If OldTimeoutMs < WAIT_REBOOT_SEC Then
            Me.SetTimeoutMs(WAIT_REBOOT_SEC)
        End If
        '2300 Smart Siteモードへ
        ret = SendService(CommRes, 0, 152, 1, 6)
        Me.SetTimeoutMs(OldTimeoutMs)
        If ret <> ICOM.SUCCESS Then
            Return ret
        End If

        '終了ビット送信
        ret = SendService(CommRes, 0, 102, 1, 6)
        If ret <> ICOM.SUCCESS Then
            Return ret
        End If

        ' 安心の為、休止を入れてリブートを掛ける
        Thread.Sleep(2000)
        Return SendTo2300_Reboot(CommRes)
    End Function

    ''' <summary>メール関連の詳細設定(PCからモジュールの宛先情報、メール本文、LAN警報情報)を行う</summary>
    ''' <returns>1:成功 1以外:失敗またはキャンセル</returns>
    Protected Overridable Function SendMailDetailSetting(ByVal CommRes As Object, ByVal SendAdrList As Generic.List(Of String)) As Integer
        Dim r As Integer

        ' MemberCount is the 1-based record slot. A slot is used only when GetMailMember finds the
        ' member, so the records are packed together without gaps.
        Dim MemberCount As Integer = 1
        For i As Integer = 0 To Me.MailMemberList.Count - 1
            Dim obj As ClassMeasMember = Me.GetMailMember(Me.MailMemberList(i))
            If obj IsNot Nothing Then
                Dim info As H2300.I2300ClassData = To2300MailInfo(SendAdrList, Me.MailSetting, Me.MailMemberList(i), obj)
                r = SetAttributeAll(CommRes, info, 0, MemberCount)
                If r <> ICOM.SUCCESS Then
                    Return r
                End If
                MemberCount += 1
            End If
        Next
        ' Slots after the last written member, up to 80, are overwritten with empty mail-info
        ' records. This clears entries left over from an earlier configuration.
        For i As Integer = MemberCount To 80
            Dim info As H2300.I2300ClassData = New Module235x.Class2300MailInfo
            r = SetAttributeAll(CommRes, info, 0, i)
            If r <> ICOM.SUCCESS Then
                Return r
            End If
        Next

        ' LAN alarm records use the same packed slot numbering as the mail-info records above.
        MemberCount = 1
        For i As Integer = 0 To Me.MailMemberList.Count - 1
            If Me.GetMailMember(Me.MailMemberList(i)) IsNot Nothing Then
                Dim info As H2300.I2300ClassData = To2300LanAlarm(Me.MailMemberList(i))
                r = SetAttributeAll(CommRes, info, 0, MemberCount)
                ' A result of 0 shows a communication-error message and returns SUCCESS. The
                ' remaining alarm records and the clearing of unused slots are then skipped.
                If r = ICOM.SUCCESS Then
                    MemberCount += 1
                ElseIf r = 0 Then
                    AppMsgBox(Global.SmartSiteUtility.My.Resources.FormMail_Res.Res_COMM_ERROR, MsgBoxStyle.OkOnly)
                    Return ICOM.SUCCESS
                Else
                    Return r
                End If
            End If
        Next
        ' Unused alarm slots up to 80 are cleared with empty records, in the same way as the
        ' mail-info slots.
        For i As Integer = MemberCount To 80
            Dim info As H2300.I2300ClassData = New Module235x.Class2300LanAlarm
            r = SetAttributeAll(CommRes, info, 0, i)
            If r <> ICOM.SUCCESS Then
                Return r
            End If
        Next

        Return ICOM.SUCCESS

    End Function
#End Region

#Region " ラジオ測定 "
    Public Class ClassRadioResult
        Public OKCount As Integer
        Public Min_dBm As Integer
        Public Max_dBm As Integer
        Public Ave_dBm As Integer
    End Class
    Public Function RadioMeasure() As ClassRadioResult
        Dim ret As New ClassRadioResult
        ret.OKCount = 0
        ' These starting values let the first valid reading replace both limits. If no reply
        ' parses, OKCount stays 0 and the starting values 9999 and -9999 are returned.
        ret.Min_dBm = 9999
        ret.Max_dBm = -9999
        ret.Ave_dBm = 0
        'バイナリ化
        Dim Args As New CommDriver.ClassSendArgs2300
        Dim StrLetter As String
        StrLetter = ":FRH @DBM" & vbCrLf
        Args.CommandType = "H"
        ' The command is sent as one byte per character. HTTP-style text such as CRLF is kept as
        ' part of the data.
        ReDim Args.SendData(Len(StrLetter) - 1)
        For i As Integer = 0 To StrLetter.Length - 1 '小文字も受け付けるとする。 ２３００は大文字に自動修正されるので
            Args.SendData(i) = CByte(Asc(StrLetter.Chars(i)))
        Next
        Dim CommRes As Object = OpenComm(Nothing) 'LAN通信では複数リクエストを発行するなら、先にOpen処理をしておかないと、２度目はコネクションで失敗する。
        ' Exactly ten attempts are made. Failed sends, short replies and unparsable replies are
        ' skipped without retrying or stopping early.
        For i As Integer = 1 To 10
            If Send(CommRes, Args) = ICOM.SUCCESS Then
                Dim ra As CommDriver.ClassRecvArgs2300 = GetRecvArgs(CommRes)
                ' A reply must be at least 6 bytes long, and its last 5 bytes are dropped before
                ' parsing. For example, an 8-byte reply has its first 3 bytes decoded as Shift_JIS
                ' text and converted to an integer. If the conversion throws, that attempt is
                ' skipped.
                If ra IsNot Nothing AndAlso ra.RecvSize >= 6 Then
                    Dim val As Integer
                    Try
                        val = CInt(System.Text.Encoding.GetEncoding("shift_jis").GetString(ra.RecvData, 0, ra.RecvSize - 5))
                    Catch ex As Exception
                        Continue For
                    End Try

                    With ret
                        If val < .Min_dBm Then .Min_dBm = val
                        If val > .Max_dBm Then .Max_dBm = val
                        ' Keeps a running average with integer division, so rounding builds up
                        ' step by step. For example, readings of -60 and then -71 give -60 first,
                        ' then (-60*1 + -71) \ 2 = -131 \ 2 = -65, since the division truncates
                        ' toward zero.
                        .Ave_dBm = (.Ave_dBm * .OKCount + val) \ (.OKCount + 1)
                        .OKCount += 1
                    End With
                End If
            End If
        Next
        ' The connection opened before the loop is closed once, after all attempts have finished.
        CloseComm(CommRes)
        Return ret
    End Function
#End Region

End Class
