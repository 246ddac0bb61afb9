' Builds the settings that FormMail writes to the communication module and sends them, and also
' handles the form's buttons, the mail test and the progress and firmware-update prompts.
' SendSetting checks the module's version, then calls To2300MailAddress, To2300ConnectionMail and
' To2300MailInfo in that order to turn the form's state into records and writes each one. After
' that it saves the settings and reboots the module. CmdOk_Click starts a ClassSend and disables
' the form. SendCompleted re-enables it later. CmdTest_Click runs ThreadMailTest on a worker
' thread and pumps messages until that thread ends.
Imports System.Threading
Imports Brilavel.SmartSite
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.Module235x
Imports Brilavel.SmartSite.Lib

Partial Friend Class FormMail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the form's send address list and MailSetting into one address record. Entry i of
    ''' SendAdrList goes to MailAdr(i), so the record's MailAdr array must have at least
    ''' SendAdrList.Count slots.
    ''' </summary>
    Private Function To2300MailAddress() As Class2300MailAddress
        Dim Data As Class2300MailAddress
        Dim i As Int32
        Data = New Class2300MailAddress
        ' Addresses keep their list order, so a later position found by SearchSendAdrListIndex
        ' points into this same table.
        For i = 0 To SendAdrList.Count - 1
            Data.MailAdr(i).Text = SendAdrList(i)
        Next
        With MailSetting
            Data.SmtpServer = .SmtpServer
            Data.SmtpPortNo = .SmtpPortNo
            Data.MailAdr2353 = .MailAdr2353
            Data.MailTitle = .MailTitle
            ' The language code follows the UI language, not any value in MailSetting: 0 when
            ' Japanese is active, 1 otherwise.
            If ModuleString.IsLanguageJapanese() Then
                Data.Language = 0    '０：「日本語」
            Else
                Data.Language = 1    '１：「英語」
            End If
            Data.MailFormat = 0    '無視(0)
            Data.AuthType = .AuthType
            Data.PopServer = .PopServer
            Data.PopPortNo = .PopPortNo
            Data.UserName = .UserName
            Data.Password = .Password
        End With
        Return Data
    End Function

    ''' <summary>
    ''' Builds the connection-mail record from MailSetting.ConnectMailAdrList. Each filled entry
    ''' becomes a one-based reference into the send address table.
    ''' </summary>
    Private Function To2300ConnectionMail() As Class2300ConnectionMail
        Dim Data As Class2300ConnectionMail
        Dim i As Int32
        Dim SelectText As String

        Data = New Class2300ConnectionMail
        ' The first empty entry ends the scan, so entries after a gap are never sent. When the
        ' loop exits, i holds the number of filled entries taken.
        For i = 0 To MailSetting.ConnectMailAdrList.GetUpperBound(0)
            SelectText = MailSetting.ConnectMailAdrList(i)
            If SelectText = "" Then
                Exit For
            End If
            ' The plus one turns the zero-based position in SendAdrList into a one-based number. A
            ' match at position 2 is stored as 3.
            Data.AdrList(i) = SearchSendAdrListIndex(SelectText) + 1
        Next
        ' Connection mail is switched on only when at least one entry was taken. An empty first
        ' entry leaves i at 0 and gives false. A full array leaves i at its upper bound plus one.
        Data.SendConnectMail = H2300.To2300Bool(i <> 0)

        Return Data
    End Function

    ''' <summary>
    ''' Converts one mail member setting into a per-member mail record: its number, text, addresses,
    ''' send flags and display unit.
    ''' </summary>
    Private Function To2300MailInfo(ByVal Member As ClassMailMemberSetting) As Class2300MailInfo
        Dim Data As Class2300MailInfo
        Dim Setting As MainObject.ModuleMeasMember.ClassMeasMemberSetting
        Dim fAlarmTarget As Boolean
        Dim Member2342 As MainObject.ClassMeasMember
        Dim i As Int32

        Data = New Class2300MailInfo
        With Member
            Data.ModuleID = .ModuleID
            Data.ModuleType = .ModuleType
            ' The member number is one-based and is then shifted by a fixed offset for some
            ' monitor class IDs. Example: MemberIndex 3 with MonitorClassID 112 gives 3 + 1 + 14 =
            ' 18. Other class IDs keep 4.
            Data.MemberNumFlat = .MemberIndex + 1

            Select Case .MonitorClassID
                Case 109
                    Data.MemberNumFlat += 6
                Case 112
                    Data.MemberNumFlat += 14
                Case 117
                    Data.MemberNumFlat += 32
            End Select

            '----------------------------------------------------------------
            '   メール本文
            '       現状は上記のようにメンバごとの設定であるため
            '       Enableのメールをすべて接続して、最後にメール本文
            '       を設定するのと、メールを設定したときにそのメール
            '       が影響するメンバにすべてセットすればよい
            '----------------------------------------------------------------
            Data.MailText = .MailText

            Data.MemberName = .MeasMemberTemp.Comment
            Data.MemberNo = H2300.GetMemberNoFor2300Mail(.ModuleType, .MemberIndex)

            '----------------------------------------------------------------
            '   Mail番号設定
            '----------------------------------------------------------------
            fAlarmTarget = False
            ' Each listed address is stored as a one-based position in SendAdrList, in list order.
            ' A member with no addresses leaves fAlarmTarget False.
            For i = 0 To .MailAdrList.Count - 1
                Data.AdrList(i) = SearchSendAdrListIndex(.MailAdrList(i)) + 1
                fAlarmTarget = True
            Next


            '----------------------------------------------------------------
            '   有効フラグ設定
            '----------------------------------------------------------------
            If fAlarmTarget Then
                ' SendFlags is a bit sum: 1 for occurrence, 2 for recovery, 8 for data mail. With
                ' occurrence and data mail set it is 1 + 8 = 9. None of these flags, nor the
                ' interval and offset, are set unless the member has at least one address.
                If .fMailOccur Then
                    Data.SendFlags += 1
                End If
                If .fMailRecovery Then
                    Data.SendFlags += 2
                End If
                If .fDataMail Then
                    Data.SendFlags += 8
                End If
                Data.DataMailInterval = .DataMailInterval
                Data.DataMailOffset = .DataMailOffset
            End If

            '----------------------------------------------------------------
            '   単位に関する設定
            '----------------------------------------------------------------
            If .ModuleType = 11 Then
                ' For module type 11 the unit comes from the matching analog member found through
                ' the parent Class2342. The DirectCast assumes the parent is that type. When no
                ' such member is found, the member's own setting is used instead.
                Member2342 = DirectCast(.MeasMemberTemp.Parent, Class2342).GetAnalogMemberInWatchModule(.MeasMemberTemp.MeasMemberIndex)
                If Member2342 Is Nothing Then
                    Setting = .MeasMemberTemp.GetMemberSetting()
                Else
                    Setting = Member2342.GetMemberSetting()
                End If
            Else
                Setting = .MeasMemberTemp.GetMemberSetting()
            End If
            With Setting.Disp
                Data.MemberUnit = .UnitWithoutExp
                Data.UnitMode = 0
                ' A negative DgtNum selects a fixed five-digit layout with no decimal places and
                ' no exponent. Otherwise Keta is 1, the decimal count is DgtNum and the exponent
                ' comes from ModuleValue.ToExpRealB(DgtExpIndex).
                If .DgtNum < 0 Then
                    Data.UnitMove = 0
                    Data.Keta = 5
                    Data.KetaPoint = 0
                    Data.UnitExp = 0
                Else
                    Data.UnitMove = 1
                    Data.Keta = 1
                    Data.KetaPoint = .DgtNum
                    Data.UnitExp = ModuleValue.ToExpRealB(.DgtExpIndex)
                End If
            End With
        End With
        Return Data
    End Function

    ''' <summary>
    ''' Writes the whole mail setup to the module and returns a CommStatus value. The first non-OK
    ''' step returns its status at once. When the module firmware is too old, fNeedVerup is set and
    ''' COMM_OK is returned without writing anything, so callers must check the flag as well as the
    ''' status.
    ''' </summary>
    Public Function SendSetting(ByVal CommRes As Object, ByRef fNeedVerup As Boolean) As Int32
        Dim Data As H2300.I2300ClassData
        Dim RetStatus As Int32
        Dim i As Int32
        Dim AlarmStatus As Class2300LanAlarm
        Dim RequiredVersion As Int32
        Dim Timeout As Int32
        Dim fCommError As Boolean

        '----------------------------------------------------------------
        '   2471ファイルセーブ数可変対応
        '----------------------------------------------------------------
        If ComModule.ModuleType = 16 Then
            '   GM70
            RequiredVersion = 238
        Else
            '   LR8450、WT500対応
            RequiredVersion = 234
            ' For modules other than type 16 the minimum is 234, raised to 236 if any member has
            ' module type 15. The operating-time check below can still override either value.
            For i = 0 To MailMemberList.Count - 1
                If MailMemberList(i).ModuleType = 15 Then
                    RequiredVersion = 236
                    Exit For
                End If
            Next
        End If
        '----------------------------------------------------------------
        '   2341オペレーティングタイムメール警報対応
        '----------------------------------------------------------------
        For i = 0 To MailMemberList.Count - 1
            ' An operating-time member sets the minimum to 257 for every module type, including
            ' type 16, because this check runs last.
            If Class2341.IsOperatingTimeMember(MailMemberList(i).MeasMemberTemp) Then
                RequiredVersion = 257
                Exit For
            End If
        Next

        ' The module identity must be read first, because ComModule.Version, used just below, is
        ' compared against the required version.
        RetStatus = ComModule.RecvFrom2300_ModuleIdentity(CommRes, True)
        If RetStatus <> CommStatus.COMM_OK Then
            Return RetStatus
        End If

        '----------------------------------------------------------------
        'Version check
        'fNeedVerup is set when H2300 main microcomputer's version is lower than "RequiredVersion"
        '----------------------------------------------------------------
        If ComModule.Version < RequiredVersion OrElse ComModule.Version >= 900 Then
            'Main version Is lower than the required version!
            fNeedVerup = True
            ' Versions of 900 and above are treated like old ones. Example: a version of 236 with
            ' a required 238 sets the flag and returns here.
            Return CommStatus.COMM_OK
        End If

        'HTTPSメール送信は、共通命令としてのバージョンで統一する。
        '（共通命令として利用するため、一部の機能のみ上位バージョンには認めない。）
        Dim enableedTlsMail As Boolean = True
        ' Authentication type 1 always needs the newer SMTP and data-mail command set. Other types
        ' need it only if a member sends data mail or has more than four addresses.
        If MailSetting.AuthType <> 1 Then
            enableedTlsMail = False
            For Each mail In MailMemberList
                If mail.fDataMail Then
                    enableedTlsMail = True
                    Exit For
                End If
                If mail.MailAdrList.Count > 4 Then
                    enableedTlsMail = True
                    Exit For
                End If
            Next
        End If
        If enableedTlsMail = True AndAlso ComModule.IsEnabledVersionSmtpAuthAndSendDataMail = False Then
            ' HTTPSメール送信機能が有効だが、対応するバージョンでない
            fNeedVerup = True
            ' As with the version check, COM and LAN parameters and mail records stay untouched
            ' when this returns.
            Return CommStatus.COMM_OK
        End If

        '----------------------------------------------------------------
        '   COM設定
        '----------------------------------------------------------------
        RetStatus = ComModule.SendTo2300_ComParameter(CommRes)
        ' COM parameters are written before LAN parameters and before the mail records. Every
        ' later step runs only when the step before it returned COMM_OK.
        If RetStatus <> CommStatus.COMM_OK Then
            Return RetStatus
        End If

        '----------------------------------------------------------------
        '   LAN設定
        '----------------------------------------------------------------
        RetStatus = ComModule.SendTo2300_LanParameter(CommRes)
        If RetStatus <> CommStatus.COMM_OK Then
            Return RetStatus
        End If

        '----------------------------------------------------------------
        '   Mail アドレス
        '----------------------------------------------------------------
        Data = To2300MailAddress()
        ' The address and connection records are each written once, to index 1.
        RetStatus = ComModule.SetAttributeAll(CommRes, Data, 0, 1)
        If RetStatus <> CommStatus.COMM_OK Then
            Return RetStatus
        End If

        '----------------------------------------------------------------
        '   接続メール設定
        '----------------------------------------------------------------
        Data = To2300ConnectionMail()
        RetStatus = ComModule.SetAttributeAll(CommRes, Data, 0, 1)
        If RetStatus <> CommStatus.COMM_OK Then
            Return RetStatus
        End If

        '----------------------------------------------------------------
        '   計測データメール設定
        '----------------------------------------------------------------
        For i = 0 To MailMemberList.Count - 1
            ' Member i is written to record index i + 1, so the first member lands in record 1.
            Data = To2300MailInfo(MailMemberList(i))
            RetStatus = ComModule.SetAttributeAll(CommRes, Data, 0, i + 1)
            If RetStatus <> CommStatus.COMM_OK Then
                Return RetStatus
            End If
        Next
        '----------------------------------------------------------------
        '   残りをクリア
        '----------------------------------------------------------------
        For i = i To 79
            ' After the member loop, i equals MailMemberList.Count. Empty records fill every index
            ' from Count + 1 up to 80. With 3 members, records 4 to 80 are cleared. Settings left
            ' in the module from an earlier, longer list are overwritten this way.
            Data = New Class2300MailInfo
            RetStatus = ComModule.SetAttributeAll(CommRes, Data, 0, i + 1)
            If RetStatus <> CommStatus.COMM_OK Then
                Return RetStatus
            End If
        Next

        '----------------------------------------------------------------
        '   未定義のLANメール応答アラームをクリアする
        '       Attr=0:O:全クラス
        '       Clas=1:I:ＬＡＮ警報定義
        '       Mno =1-CON-1:＝:全種類
        '----------------------------------------------------------------
        fCommError = False
        For i = 0 To MailMemberList.Count - 1
            ' Each member's LAN alarm definition goes to the same one-based index as its mail
            ' record.
            AlarmStatus = ComModule.To2300LanAlarm(MailMemberList(i))
            RetStatus = ComModule.SetAttributeAll(CommRes, AlarmStatus, 0, i + 1)
            ' COMM_ERROR only shows a message and ends this loop. The write, save and reboot below
            ' still run. Any other non-OK status aborts at once.
            If RetStatus = CommStatus.COMM_ERROR Then
                ' The message box runs on the calling thread, and SendSetting keeps going after
                ' the user closes it.
                MsgBox(My.Resources.FormMail_Res.Res_COMM_ERROR)
                fCommError = True
                Exit For
            ElseIf RetStatus <> CommStatus.COMM_OK Then
                Return RetStatus
            End If
        Next

        '----------------------------------------------------------------
        '   手前にある全てのLANメール応答アラームの設定を上書きクリアする。
        '----------------------------------------------------------------
        If Not fCommError Then
            ' i again continues from where the loop above ended. After a COMM_ERROR break it would
            ' point at the failed member, so clearing is skipped in that case.
            For i = i To 79
                ' Empty alarm records are written from the index after the last member up to 80,
                ' the same way the mail records are cleared.
                AlarmStatus = New Class2300LanAlarm
                RetStatus = ComModule.SetAttributeAll(CommRes, AlarmStatus, 0, i + 1)
                If RetStatus <> CommStatus.COMM_OK Then
                    Return RetStatus
                End If
            Next
        End If

        '----------------------------------------------------------------
        '   データ書き込み
        '----------------------------------------------------------------
        Timeout = ComModule.TimeoutMs
        ' The write service is given at least 10 seconds. A longer configured timeout is kept as
        ' it is.
        If Timeout < 10000 Then
            ComModule.SetTimeoutMs(10000)
        End If

        ' The write step. Service &H98 is sent with the same remaining arguments as the save
        ' service below.
        RetStatus = ComModule.SendService(CommRes, 0, &H98S, 1, 6)

        ' The original timeout is restored before the status is checked, so a failed write does
        ' not leave the longer timeout in place.
        ComModule.SetTimeoutMs(Timeout)

        If RetStatus <> CommStatus.COMM_OK Then
            Return RetStatus
        End If

        '----------------------------------------------------------------
        '   データセーブ
        '----------------------------------------------------------------
        RetStatus = ComModule.SendService(CommRes, 0, &H66S, 1, 6)
        If RetStatus <> CommStatus.COMM_OK Then
            Return RetStatus
        End If

        '----------------------------------------------------------------
        '   再起動
        '----------------------------------------------------------------
        Thread.Sleep(2000)
        ' The two-second pause before the reboot request gives the module time after the save. The
        ' reboot status becomes SendSetting's result.
        RetStatus = ComModule.SendTo2300_Reboot(CommRes)
        Return RetStatus
    End Function
    ''' <summary>
    ''' Pairs a display text with an IntervalMin value. Both are set once in the constructor.
    ''' </summary>
    Private Class ClassMailInterval
        Public Sub New(ByVal t As String, ByVal i As Integer)
            Text = t
            IntervalMin = i
        End Sub
        Public Property Text As String
        Public Property IntervalMin As Integer
    End Class

    Private Sub ButtonOccur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOccur.Click
        ' Both Change buttons share InputRshCommand, each passing its own text box.
        InputRshCommand(TextRshOccur)
    End Sub

    Private Sub ButtonRecovery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRecovery.Click
        InputRshCommand(TextRshRecovery)
    End Sub

    Private Sub InputRshCommand(ByVal t As TextBox)
        Dim RshCommand As String

        ' The current text is offered as the default. An empty result, which InputBox also returns
        ' on Cancel, leaves the box unchanged.
        RshCommand = InputBox(My.Resources.FormMail_Res.Res_InputRshComMsg1 & vbCrLf & My.Resources.FormMail_Res.Res_InputRshComMsg2, , t.Text)
        If RshCommand <> "" Then
            t.Text = RshCommand
        End If
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub

    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Dim Snd As ClassSend

        ' Sending starts only when SaveSetting returns True. The handler is attached before Start
        ' so the completion event cannot be missed. The controls stay disabled until SendCompleted
        ' runs.
        If SaveSetting() Then
            Snd = New ClassSend(Me, ComModule)
            AddHandler Snd.SendCompleted, AddressOf SendCompleted
            Application.UseWaitCursor = True
            ControlEnabled(False)
            Snd.Start()
        End If
    End Sub

    ''' <summary>
    ''' Runs when ClassSend finishes. It detaches itself so that a later send does not call it
    ''' twice, restores the cursor, and either shows the status message or walks the user through
    ''' the firmware update.
    ''' </summary>
    Private Sub SendCompleted(ByVal sender As ClassSend, ByVal fNeedVerup As Boolean, ByVal Status As Int32)
        RemoveHandler sender.SendCompleted, AddressOf SendCompleted
        Application.UseWaitCursor = False

        If fNeedVerup = False Then
            '----------------------------------------------------------------
            '   正常終了
            '----------------------------------------------------------------
            MsgBox(CommDriver.GetCommStatusMessage(Status))
            ControlEnabled(True)
        Else
            '----------------------------------------------------------------
            '   バージョンアップメッセージと処理
            '----------------------------------------------------------------
            If MsgBox(My.Resources.FormMail_Res.Res_VerUpMsg1 & (ComModule.Version / 100).ToString("0.00") & ")" & vbCrLf & My.Resources.FormMail_Res.Res_VerUpMsg2 & vbCrLf & vbCrLf & _
                      My.Resources.FormMail_Res.Res_VerUpMsg3 & vbCrLf & _
                      My.Resources.FormMail_Res.Res_VerUpMsg4 & vbCrLf & _
                      My.Resources.FormMail_Res.Res_VerUpMsg5 & vbCrLf & _
                      vbCrLf & _
                      My.Resources.FormMail_Res.Res_VerUpMsg6, _
                      CType(MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, MsgBoxStyle)) = MsgBoxResult.Yes Then

                ' A second confirmation with Cancel as default comes before the update dialog
                ' opens.
                If MsgBox(My.Resources.FormMail_Res.Res_VerUpMsg7, _
                          CType(MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Information + MsgBoxStyle.OkCancel, MsgBoxStyle)) = MsgBoxResult.Ok Then
                    ' The update dialog is disposed right after it closes. Only an OK result
                    ' counts as success.
                    Dim VerDlg As New DialogVersionUp(SysMain.GetCurrentSystemManager(), ComModule, True)
                    Dim fVerUpOk As Boolean = (VerDlg.ShowDialog() = Windows.Forms.DialogResult.OK)
                    VerDlg.Dispose()
                    If fVerUpOk Then
                        Dim sTime As Date = Now
                        MsgBox(My.Resources.FormMail_Res.Res_VerUpSuccess1 & vbCrLf & _
                               String.Format(My.Resources.FormMail_Res.Res_VerUpSuccess2, (60).ToString) & vbCrLf & vbCrLf & _
                               String.Format(My.Resources.FormMail_Res.Res_VerUpSuccess3, sTime.AddSeconds(60).ToString("HH:mm:ss")) & vbCrLf & vbCrLf & _
                               My.Resources.FormMail_Res.Res_VerUpSuccess4, _
                               MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)

                        ' After a successful update the user is kept in this prompt for 60 seconds
                        ' from sTime. Each time the message is dismissed early, it is shown again
                        ' until the time has passed.
                        While (Now - sTime).TotalSeconds < 60
                            MsgBox(String.Format(My.Resources.FormMail_Res.Res_VerUpWait, sTime.AddSeconds(60).ToString("HH:mm:ss")), _
                                   MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)
                        End While

                    Else
                        MsgBox(My.Resources.FormMail_Res.Res_VerUpError, _
                               MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                    End If
                End If
            End If

            ' Controls are re-enabled on every path through the update branch, whether the user
            ' declined, cancelled, failed or succeeded.
            ControlEnabled(True)
        End If

    End Sub

    ''' <summary>
    ''' Disables or restores the form's direct child controls. It must be called with False before
    ''' True, because the True branch reads the saved states in ac. The control collection must not
    ''' change between the two calls, since states are restored by index.
    ''' </summary>
    Private Sub ControlEnabled(ByVal b As Boolean)
        Dim i As Integer

        SuspendLayout()
        If Not b Then
            '----------------------------------------------------------------
            '   通信中にはじく
            '----------------------------------------------------------------
            DisableFormClose = True

            ' Each control's Enabled state is saved before it is disabled, so a control that was
            ' already disabled stays disabled after the restore.
            ReDim ac(Me.Controls.Count - 1)
            For i = 0 To ac.GetUpperBound(0)
                ac(i) = Me.Controls(i).Enabled
                Me.Controls(i).Enabled = False
            Next
        Else
            For i = 0 To ac.GetUpperBound(0)
                Me.Controls(i).Enabled = ac(i)
            Next
            ' Clearing ac means a second restore call without a new disable would fail on the
            ' empty array.
            ac = Nothing

            DisableFormClose = False
        End If
        ResumeLayout()
    End Sub

    Private Sub CmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTest.Click
        Dim Thr As Thread

        If MsgBox(My.Resources.FormMail_Res.Res_MailTest1 & vbCrLf & My.Resources.FormMail_Res.Res_MailTest2 & vbCrLf & vbCrLf & My.Resources.FormMail_Res.Res_MailTest3, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            ' The first address in the list is offered as the default. An empty answer, or Cancel,
            ' ends the test before any thread starts.
            If ListViewAdr.Items.Count = 0 Then
                TestMailAdr = ""
            Else
                TestMailAdr = ListViewAdr.Items(0).Text
            End If
            TestMailAdr = InputBox(My.Resources.FormMail_Res.Res_MailTestAdrMsg, My.Resources.FormMail_Res.Res_MailTestAdrTitle, TestMailAdr)
            If TestMailAdr = "" Then Exit Sub
            ' The test runs on a worker thread while this handler keeps pumping messages.
            ' ThreadMailTest shows its results through Invoke, which needs the UI thread to
            ' process messages. A plain blocking wait here would stall those calls.
            Thr = New Thread(New ThreadStart(AddressOf ThreadMailTest))
            ControlEnabled(False)
            Thr.Start()

            '----------------------------------------------------------------
            '   ウェイトもどき
            '----------------------------------------------------------------
            Do
                If Not Thr.IsAlive Then
                    Exit Do
                End If
                ' DoEvents lets the form repaint and handle the worker's Invoke calls. User input
                ' has no effect while ControlEnabled(False) is in force.
                Application.DoEvents()
            Loop
            ControlEnabled(True)

        End If

    End Sub
    Private Sub ThreadMailTest()
        Dim MailRes As Object
        Dim Command As String
        Dim RetStatus As Int32
        Dim Response As String
        Dim AccessStatus As String
        Dim a() As Int32
        Dim r() As String
        Dim i As Integer
        Dim StatusMessage As String
        Dim Msg As String

        '----------------------------------------------------------------
        '   コマンド設定
        '----------------------------------------------------------------
        Command = TestMailAdr

        ' An empty address sends nothing, because CmdTest_Click already exits on empty input.
        If Command <> "" Then            '   キャンセルが押されていなければ
            ' The command is a carriage return followed by :TESTMAIL and the address in double
            ' quotes. For the address x the text is CR + :TESTMAIL "x".
            Command = "" & Chr(&HD) & ":TESTMAIL """ & Command & """"
            ' A connection of its own is opened for the test and closed after both commands.
            MailRes = ComModule.OpenComm(Nothing)
            '----------------------------------------------------------------
            '   通信実施
            '----------------------------------------------------------------
            Invoke(New MethodInvoker(Sub() Application.UseWaitCursor = True))

            ' The identity query's status is overwritten by the next call, so only the TESTMAIL
            ' exchange decides the outcome. Its reply text comes back in AccessStatus.
            RetStatus = ComModule.GetAsciiCommand(MailRes, "*idn?", Response, 0, ComModule.TimeoutMs, 0, True)
            RetStatus = ComModule.GetAsciiCommand(MailRes, Command, AccessStatus, 0, CommDriver.LONG_TIMEOUT, 0, True)

            ' Cursor changes go through Invoke because this code runs off the UI thread.
            Invoke(New MethodInvoker(Sub() Application.UseWaitCursor = False))

            ComModule.CloseComm(MailRes)

            '----------------------------------------------------------------
            '   結果   
            '----------------------------------------------------------------
            If SIMULATION Then
                ' In simulation mode the reply is always treated as a successful server access.
                AccessStatus = "SERVER_ACCESS_OK"
            End If

            ' A communication failure is reported before the reply text is looked at.
            If RetStatus <> CommStatus.COMM_OK Then
                '----------------------------------------------------------------
                '   異常終了
                '----------------------------------------------------------------
                Invoke(New MethodInvoker(Sub() MsgBox(CommDriver.GetCommStatusMessage(RetStatus), MsgBoxStyle.Exclamation)))

            ElseIf AccessStatus = "SERVER_ACCESS_OK" Then

                '----------------------------------------------------------------
                '   正常終了
                '----------------------------------------------------------------
                Invoke(New MethodInvoker(Sub() MsgBox(My.Resources.FormMail_Res.Res_SERVER_ACCESS_OK)))

            Else

                '----------------------------------------------------------------
                '   通信OKで、テスト結果が入力されている
                '----------------------------------------------------------------
                r = {My.Resources.FormMail_Res.Res_ERR_POP_SOCKET, My.Resources.FormMail_Res.Res_ERR_POP_IP, My.Resources.FormMail_Res.Res_ERR_POP_CONNECT, _
                     My.Resources.FormMail_Res.Res_ERR_POP_TMOUT, My.Resources.FormMail_Res.Res_ERR_POP_SEND, My.Resources.FormMail_Res.Res_ERR_POP_USER, _
                     My.Resources.FormMail_Res.Res_ERR_POP_PASSW, My.Resources.FormMail_Res.Res_ERR_POP_QUIT, My.Resources.FormMail_Res.Res_ERR_SMTP_SOCKET, _
                     My.Resources.FormMail_Res.Res_ERR_SMTP_IP, My.Resources.FormMail_Res.Res_ERR_SMTP_CONNECT, My.Resources.FormMail_Res.Res_ERR_SMTP_TMOUT, _
                     My.Resources.FormMail_Res.Res_ERR_SMTP_SEND, My.Resources.FormMail_Res.Res_ERR_SMTP_HELO, My.Resources.FormMail_Res.Res_ERR_SMTP_MAIL, _
                     My.Resources.FormMail_Res.Res_ERR_SMTP_RCPTTO, My.Resources.FormMail_Res.Res_ERR_SMTP_DATA, My.Resources.FormMail_Res.Res_ERR_SMTP_QUIT}

                ' r and a are parallel arrays: the ID at a(i) maps to the message at r(i), so both
                ' lists must keep the same order and length.
                a = New Int32() {MainObject.IDs.ERR_POP_SOCKET, MainObject.IDs.ERR_POP_IP, MainObject.IDs.ERR_POP_CONNECT, MainObject.IDs.ERR_POP_TMOUT, _
                                 MainObject.IDs.ERR_POP_SEND, MainObject.IDs.ERR_POP_USER, MainObject.IDs.ERR_POP_PASSW, MainObject.IDs.ERR_POP_QUIT, _
                                 MainObject.IDs.ERR_SMTP_SOCKET, MainObject.IDs.ERR_SMTP_IP, MainObject.IDs.ERR_SMTP_CONNECT, MainObject.IDs.ERR_SMTP_TMOUT, _
                                 MainObject.IDs.ERR_SMTP_SEND, MainObject.IDs.ERR_SMTP_HELO, MainObject.IDs.ERR_SMTP_MAIL, MainObject.IDs.ERR_SMTP_RCPTTO, _
                                 MainObject.IDs.ERR_SMTP_DATA, MainObject.IDs.ERR_SMTP_QUIT}

                StatusMessage = ""
                ' Only numeric replies are looked up. The Try covers a numeric string too large
                ' for Int32, whose conversion throws. That case, like a non-numeric or unmatched
                ' reply, gives the generic error without detail.
                If IsNumeric(AccessStatus) Then
                    Try
                        For i = 0 To a.GetUpperBound(0)
                            If a(i) = CType(AccessStatus, Int32) Then
                                StatusMessage = r(i)
                                Exit For
                            End If
                        Next
                    Catch ex As Exception

                    End Try

                End If

                Msg = My.Resources.FormMail_Res.Res_MailTestError
                If StatusMessage <> "" Then
                    Msg &= vbCrLf & vbCrLf & StatusMessage
                End If

                ' The lambda captures Msg, which is not changed again, so the text shown on the UI
                ' thread is the one built here.
                Invoke(New MethodInvoker(Sub() MsgBox(Msg, MsgBoxStyle.Exclamation)))

            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets every visible caption from the FormMail_Res resources, so the text follows the current
    ''' UI language.
    ''' </summary>
    Private Sub InitResources()
        TabPage1.Text = My.Resources.FormMail_Res.Res_MailBasicSet
        _Frame1_3.Text = My.Resources.FormMail_Res.Res_ModChangeMailAddr
        _Label1_9.Text = My.Resources.FormMail_Res.Res_DragDrop
        _Frame1_1.Text = My.Resources.FormMail_Res.Res_GateWayDNSSet
        Label4.Text = My.Resources.FormMail_Res.Res_DNSAddrRemark1 & vbCrLf & My.Resources.FormMail_Res.Res_DNSAddrRemark2
        Label3.Text = My.Resources.FormMail_Res.Res_DafaultGateWay
        _Label1_4.Text = My.Resources.FormMail_Res.Res_DNSAddr
        _Label1_8.Text = My.Resources.FormMail_Res.Res_Password
        _Label1_7.Text = My.Resources.FormMail_Res.Res_UserName
        LabelPopPortNo.Text = My.Resources.FormMail_Res.Res_PopPortNo
        _Label1_5.Text = My.Resources.FormMail_Res.Res_MailSVName
        _Frame1_0.Text = My.Resources.FormMail_Res.Res_SendSetting
        _Label1_3.Text = My.Resources.FormMail_Res.Res_MailTitle
        _Label1_2.Text = My.Resources.FormMail_Res.Res_ComModuleMailAddr
        LabelSmtpPortNo.Text = My.Resources.FormMail_Res.Res_SmtpPortNo
        _Label1_0.Text = My.Resources.FormMail_Res.Res_SMTPSV
        TabPage2.Text = My.Resources.FormMail_Res.Res_AlarmNotice
        Label1.Text = My.Resources.FormMail_Res.Res_DragDropToList
        GroupDetail.Text = My.Resources.FormMail_Res.Res_Detail
        ButtonRecovery.Text = My.Resources.FormMail_Res.Res_Change
        ButtonOccur.Text = My.Resources.FormMail_Res.Res_Change
        CheckLight.Text = My.Resources.FormMail_Res.Res_Light
        GroupAlarmKind.Text = My.Resources.FormMail_Res.Res_AlarmKind
        CheckOccur.Text = My.Resources.FormMail_Res.Res_Occur
        CheckRecovery.Text = My.Resources.FormMail_Res.Res_Recovery
        LabelRshRecovery.Text = My.Resources.FormMail_Res.Res_RshRecovery
        LabelRshOccur.Text = My.Resources.FormMail_Res.Res_RshOccur
        LabelLightIpAddress.Text = My.Resources.FormMail_Res.Res_LightIpAddress
        Label2.Text = My.Resources.FormMail_Res.Res_DragDropFromList
        LabelMailAdr.Text = My.Resources.FormMail_Res.Res_SendMailAdr
        LabelMailComment.Text = My.Resources.FormMail_Res.Res_MailComment
        GroupAlarmKind2321.Text = My.Resources.FormMail_Res.Res_AlarmKind
        Label5.Text = My.Resources.FormMail_Res.Res_TriggerOccur2321
        LabelModule.Text = My.Resources.FormMail_Res.Res_Module
        LabelMember.Text = My.Resources.FormMail_Res.Res_Member
        CmdTest.Text = My.Resources.FormMail_Res.Res_Test
        FrameMailAdr.Text = My.Resources.FormMail_Res.Res_MailAdrList
        CmdDeleteMailAdr.Text = My.Resources.FormMail_Res.Res_DeleteMailAdr
        CmdAddMailAdr.Text = My.Resources.FormMail_Res.Res_AddMailAdr
        CmdCancel.Text = My.Resources.FormMail_Res.Res_Cancel
        CmdOk.Text = My.Resources.FormMail_Res.Res_Ok
        Me.Text = My.Resources.FormMail_Res.Res_Title
        Label8.Text = My.Resources.FormMail_Res.Res_SMTP
        GroupAuth.Text = My.Resources.FormMail_Res.Res_AuthSetting
        RadioAuthOff.Text = My.Resources.FormMail_Res.Res_AuthOff
        RadioAuthSmtp.Text = My.Resources.FormMail_Res.Res_AuthSmtp
        RadioAuthPopBefore.Text = My.Resources.FormMail_Res.Res_AuthPopBefore
        Label9.Text = My.Resources.FormMail_Res.Res_PopServerNote
        GroupDataMail.Text = My.Resources.FormMail_Res.Res_DataMail
        Label6.Text = My.Resources.FormMail_Res.Res_DataMailNote
        Label7.Text = My.Resources.FormMail_Res.Res_SendCycle
        LabelOffset.Text = My.Resources.FormMail_Res.Res_OffSet
        CheckDataMail.Text = My.Resources.FormMail_Res.Res_DataMail
    End Sub

End Class

Partial Friend Class FormMail
    Partial Private Class ClassSend

        '   送信完了
        Public Event SendCompleted As SendCompletedEventHandler
        ''' <summary>
        ''' The form this sender reports to.
        ''' </summary>
        Private Frm As FormMail
        ''' <summary>
        ''' The communication module used for the send; the form uses the same object for its own
        ''' ComModule calls.
        ''' </summary>
        Private ComModule As MainObject.ClassComModule   '通信クラスへのポインタ
    End Class

End Class
