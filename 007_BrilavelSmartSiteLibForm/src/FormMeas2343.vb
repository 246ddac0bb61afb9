' Edits the settings of one Class2343 measurement module: the constructor loads its record,
' settings and member list, builds the tab set, and SaveSetting writes them back through
' SetSetting. Model_Type 4 and 5 pick which editor control is active (Control2343Mel or
' Control2343Op), mirrored by cboTypeSetting index 0 and 1. Leaving the measure tab or the
' communication tab validates that tab and copies it into Setting2343, and a failed check cancels
' the tab switch. A test button sends one request and shows a hex/ASCII dump of the reply, and a
' hidden button repeats a typed command up to 500 times over the parent's channel.
Imports System.Text

Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.CommDriver
Imports Brilavel.SmartSite.MainObject.Data
Imports Brilavel.SmartSite.MainObject.H2300
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember
Imports Brilavel.SmartSite.MainObject.Module2343
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibForm.My.Resources

Public Class FormMeas2343
    Private MeasModule As Class2343
    Private Setting2343 As ClassSetting2343
    Private Record As ClassRecord
    ''' <summary>
    ''' Member(I) is paired by index with ReadList(I) of the active setting, so both must be rebuilt
    ''' together.
    ''' </summary>
    Private Member() As ClassMeasMemberSetting

    Private Tab2343Com As TabPage
    ''' <summary>
    ''' Created in code rather than by the designer, and must exist before cboTypeSetting is first
    ''' set, because its change handler calls into this control.
    ''' </summary>
    Private Control2343Com As Control2343Comway

    Private Init As Boolean = True

    ''' <summary>
    ''' InitResources must run before SelectedIndex is assigned, since setting an index on the still
    ''' empty combo would throw.
    ''' </summary>
    Public Sub New(ByVal a_MeasModule As Class2343, ByVal a_InMapEditor As Boolean)
        Call ModuleFormTool.AutoScaleModeSetting(Me)

        Call InitializeComponent()
        Call ModuleFormTool.DefaultFontSetting(Me)

        Call InitResources()

        Me.MeasModule = a_MeasModule
        Me.InMapEditor = a_InMapEditor

        '--- 設定ロード
        Me.MeasModule.GetSetting(Me.Record, Me.Setting2343, Me.Member)

        Dim I As Integer

        ' Links each member to its ReadList entry by position; other Model_Type values leave the
        ' links as loaded.
        If Me.Setting2343.Model_Type = 5 Then
            '--- 任意機器
            For I = 0 To Me.Member.GetUpperBound(0)
                Me.Setting2343.SettingAny.ReadList(I).MeasMember = Me.Member(I)
            Next
        ElseIf Me.Setting2343.Model_Type = 4 Then
            '--- MELSEC
            For I = 0 To Me.Member.GetUpperBound(0)
                Me.Setting2343.SettingMelsec.ReadList(I).MeasMember = Me.Member(I)
            Next
        End If

        '--- タブ
        Call Me.TabSet.SuspendLayout()
        ' Tabs are rebuilt in a fixed order: measure 0, channel 1, record 2, communication
        ' inserted at 3, PC alarm 4; TabSet_Deselecting depends on indexes 0 and 3.
        Call Me.TabSet.TabPages.Clear()
        Call Me.TabMeasure.Controls.Add(Me.Panel1)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Call Me.TabSet.TabPages.Add(Me.TabMeasure)
        Call Me.TabSet.TabPages.Add(Me.TabCH)
        Call Me.TabSet.TabPages.Add(Me.TabRecord)

        Me.Tab2343Com = New TabPage(FormMeas2343_Res.Res_ComWay)
        Me.Control2343Com = New Control2343Comway
        Me.Tab2343Com.Size = New System.Drawing.Size(535, 415)
        Call Me.Tab2343Com.Controls.Add(Me.Control2343Com)
        Me.Control2343Com.Location = New System.Drawing.Point(0, 0)
        Call Me.TabSet.TabPages.Insert(3, Me.Tab2343Com)

        ' Loaded here so the comm control holds its settings before the combo change below adjusts
        ' its delimiter.
        Call Me.LoadSettingCommTab()

        '--- データロード
        Call Me.Control2343Op.LoadSetting(Me.Setting2343)
        Call Me.Control2343Mel.LoadSetting(Me.Setting2343)
        Me.TextComment.Text = Me.Setting2343.Comment
        ' Assigning the index raises cboTypeSetting_SelectedIndexChanged; any other Model_Type
        ' leaves the combo at -1, and CheckSettingMeasTab then returns False.
        If Me.Setting2343.Model_Type = 4 Then
            Me.cboTypeSetting.SelectedIndex = 0
        ElseIf Me.Setting2343.Model_Type = 5 Then
            Me.cboTypeSetting.SelectedIndex = 1
        End If

        Call Me.TabSet.TabPages.Add(Me.TabPcAlarm)
        Call Me.TabSet.ResumeLayout()

        Me.Init = False
    End Sub

    Private Sub FormMeas2343_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Me.LoadCommonSetting(Me.MeasModule, Me.Member, Me.Record)

        Me.GroRecMode.Enabled = False

        ' Attached only after loading, so constructor-time tab changes do not trigger validation.
        AddHandler Me.TabSet.Deselecting, AddressOf TabSet_Deselecting

        ' Uses the global SystemManager flag, not the constructor argument.
        If SystemManager.InMapEditor = True Then
            Me.ButTest.Enabled = False
        End If

        ' While recording, measurement and communication settings are locked.
        If Me.MeasModule.IsRecording Then
            Me.TabMeasure.Enabled = False
            Me.Control2343Com.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' TabPageIndex is the tab being left; returning its contents to Setting2343 here keeps other
    ''' tabs in step with edits.
    ''' </summary>
    Private Sub TabSet_Deselecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs)
        If e.TabPageIndex = 0 Then
            If Me.CheckSettingMeasTab = False Then
                e.Cancel = True
            Else
                Call Me.SaveSettingMeasTab()
                ' Reloaded because SaveSettingMeasTab replaces the Member array.
                Call Me.LoadCommonSetting(Me.MeasModule, Me.Member, Me.Record)

                Call Me.ChangeCommentEnabledFalse()
            End If
        ElseIf e.TabPageIndex = 3 Then
            If Me.CheckSettingCommTab = False Then
                e.Cancel = True
            Else
                Call Me.SaveSettingCommTab()
            End If
        End If
    End Sub

    Private Sub LabModule_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Validates both tabs whichever ones the user actually visited.
    ''' </summary>
    Protected Overrides Function CheckSetting() As Boolean
        If Me.CheckSettingMeasTab = False Then
            Return False
        End If
        If Me.CheckSettingCommTab = False Then
            Return False
        End If
        Return True
    End Function

    Protected Overrides Function SaveSetting() As Boolean
        Call Me.SaveSettingMeasTab()
        Call Me.SaveSettingCommTab()

        Me.Setting2343.Comment = Me.TextComment.Text

        ' The module ID passed is the combo index plus one, so the first entry means ID 1.
        Call Me.MeasModule.SetSetting(Me.Record, Me.Setting2343, Me.Member, Me.ComModuleID.SelectedIndex + 1)

        Return True
    End Function

    ''' <summary>
    ''' MELSEC (index 0) clears and disables the delimiter; Any (index 1) enables it.
    ''' </summary>
    Private Sub cboTypeSetting_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTypeSetting.SelectedIndexChanged
            Me.Control2343Op.Visible = (Me.cboTypeSetting.SelectedIndex = 1)
            Me.Control2343Mel.Visible = (Me.cboTypeSetting.SelectedIndex = 0)

        With Me.Control2343Com
            If Me.cboTypeSetting.SelectedIndex = 0 Then
                .SetDelimiterNothing()
            End If
            .SetDelimiterEnabled(Me.cboTypeSetting.SelectedIndex = 1)
        End With
    End Sub

    ''' <summary>
    ''' In simulation mode the click does nothing.
    ''' </summary>
    Private Sub ButTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButTest.Click
        Select Case ModuleSystem.SIMULATION
            Case True

            Case False
                Dim BtnRes As MsgBoxResult
                ' Static in this instance method, so the confirmation appears only on the first
                ' click per form; it is set even when Cancel is chosen, so later clicks send
                ' without asking.
                Static FirstCommTest As Boolean

                If FirstCommTest Then
                    BtnRes = MsgBoxResult.Ok
                Else
                    BtnRes = MsgBox(FormMeas2343_Res.Res_TestMsg1 & ControlChars.CrLf & _
                        FormMeas2343_Res.Res_TestMsg2, MsgBoxStyle.OkCancel)
                End If

                If BtnRes = MsgBoxResult.Ok Then
                    Call Me.MeasModule.Send2343Test(AddressOf Me.RecvFunc)
                End If
                FirstCommTest = True
        End Select
    End Sub

    ''' <summary>
    ''' Status 1 with data shows the dump dialog and returns; every other case falls out of the
    ''' single-pass Do block to a warning message.
    ''' </summary>
    Private Sub RecvFunc(ByVal CommStatus As Integer, ByVal MeasClassData() As Byte)
        Dim i As Integer
        Dim DispMsg1 As String
        Dim DispMsg2 As String
        Dim DispMsg As String
        Dim DispMsgArray() As String
        Dim DispMsgArrayIndex As Integer
        Dim Value() As Single

        Dim ValueCount As Integer
        Dim TestData() As Byte

        DispMsgArrayIndex = 0
        Do
            Select Case CommStatus
                Case 1
                    DispMsgArrayIndex = 1

                    If Not MeasClassData Is Nothing Then
                        '--- 値作成
                        Value = Me.MeasModule.MakeValue(MeasClassData, 0)

                        '--- テスト用データ
                        ValueCount = MeasClassData.Length - 4
                        ReDim TestData(ValueCount - 1)
                        For i = 0 To TestData.GetUpperBound(0)
                            TestData(i) = MeasClassData(i + 4)
                        Next

                        '--- 表示
                        DispMsg = FormMeas2343_Res.Res_RecvResult & ValueCount & ControlChars.CrLf & _
                            ControlChars.CrLf & _
                            "BINARY " & _
                            "+0 " & _
                            "+1 " & _
                            "+2 " & _
                            "+3 " & _
                            "+4 " & _
                            "+5 " & _
                            "+6 " & _
                            "+7 " & _
                            "+8 " & _
                            "+9 " & _
                            "|   ASCII" & ControlChars.CrLf & _
                            "-------------------------------------|-----------" & ControlChars.CrLf

                        DispMsg1 = "001:   "
                        DispMsg2 = " "
                        ' Rows hold ten bytes as two hex digits and a space; after byte index 9
                        ' the next row is labelled 011, so 13 bytes give rows 001 (ten bytes) and
                        ' 011 (three).
                        For i = 0 To ValueCount - 1
                            DispMsg1 = DispMsg1 & Strings.Right("0" & Hex(TestData(i)), 2) & " "
                            DispMsg2 = DispMsg2 & _
                                CChar(IIf(TestData(i) < 32 Or TestData(i) > 127, ".", Chr(TestData(i))))
                            If ((i + 1) Mod 10) = 0 Then
                                DispMsg = DispMsg & DispMsg1 & "| " & DispMsg2 & ControlChars.CrLf
                                DispMsg1 = Format(i + 2, "000") & ":   "
                                DispMsg2 = " "
                            End If
                        Next
                        ' Pads a partial row to 37 columns, the width of "001:   " (7) plus ten
                        ' 3-character bytes, so the separator lines up.
                        If DispMsg2 <> " " Then
                            DispMsg1 = DispMsg1 & Space(37 - Len(DispMsg1))
                            DispMsg = DispMsg & DispMsg1 & "| " & DispMsg2 & ControlChars.CrLf
                        End If

                        ' For the Any model with AnalyzeType 0, the hint reports ValueCount \ 4
                        ' values, e.g. 20 bytes give 5.
                        If (Me.Setting2343.Model_Type = 5 AndAlso Me.Setting2343.SettingAny.AnalyzeType = 0 AndAlso ValueCount > 0) Then
                            DispMsg = DispMsg & ControlChars.CrLf & _
                                FormMeas2343_Res.Res_FloatValue1 & ControlChars.CrLf & _
                                String.Format(FormMeas2343_Res.Res_FloatValue2, (ValueCount \ 4).ToString) & ControlChars.CrLf & _
                                FormMeas2343_Res.Res_FloatValue3 & ControlChars.CrLf & ControlChars.CrLf
                        Else
                            DispMsg = DispMsg & ControlChars.CrLf & ControlChars.CrLf & ControlChars.CrLf & ControlChars.CrLf
                        End If

                        If ValueCount = 0 Then
                            DispMsg = DispMsg & FormMeas2343_Res.Res_RecvFuncError1 & ControlChars.CrLf & _
                                FormMeas2343_Res.Res_RecvFuncError2
                        Else
                            If (Member.Length > 0) Then
                                ' Values from MakeValue are listed only when their count matches
                                ' the members; each member comment is padded to 21 characters
                                ' before its value.
                                If (Me.Member.Length <> Value.Length) Then    '防止としてのエラー置き場所
                                    DispMsg = DispMsg & FormMeas2343_Res.Res_RecvFuncError3 & ControlChars.CrLf & _
                                        FormMeas2343_Res.Res_RecvFuncError4
                                Else
                                    DispMsg = DispMsg & FormMeas2343_Res.Res_RecvResultDisp1 & ControlChars.CrLf & _
                                        FormMeas2343_Res.Res_RecvResultDisp2 & Member.Length & ControlChars.CrLf & ControlChars.CrLf
                                    For i = 0 To Member.GetUpperBound(0)
                                        DispMsg = DispMsg & LSet(Me.Member(i).Comment, 21) & Value(i) & ControlChars.CrLf
                                    Next
                                End If
                            End If
                        End If

                        Dim Dia As New Dialog2343AnyTest(DispMsg)
                        Call Dia.ShowDialog()
                        Call Dia.Dispose()

                        Exit Sub
                    End If
            End Select

            Exit Do
        Loop

        ' Index 0 is the message for a status other than 1, index 1 for status 1 with no data.
        DispMsgArray = New String() { _
            FormMeas2343_Res.Res_RecvFuncErrorMsg1, _
            FormMeas2343_Res.Res_RecvFuncErrorMsg2 _
            }
        Call MsgBox(DispMsgArray(DispMsgArrayIndex), MsgBoxStyle.Exclamation)
    End Sub

    Private Sub LoadSettingMeasTab()
        Select Case Me.cboTypeSetting.SelectedIndex
            Case 0
                Call Me.Control2343Mel.LoadSetting(Me.Setting2343)
            Case 1
                Call Me.Control2343Op.LoadSetting(Me.Setting2343)
        End Select
    End Sub
    ''' <summary>
    ''' With no selection, no branch returns, so the function yields False.
    ''' </summary>
    Private Function CheckSettingMeasTab() As Boolean
        Select Case Me.cboTypeSetting.SelectedIndex
            Case 0
                Return Me.Control2343Mel.Check
            Case 1
                Return Me.Control2343Op.Check
        End Select
    End Function
    ''' <summary>
    ''' The control writes into the settings, then the members are recreated from the new ReadList
    ''' and linked back by index before Model_Type, interval and wait are stored.
    ''' </summary>
    Private Sub SaveSettingMeasTab()
        Select Case Me.cboTypeSetting.SelectedIndex
            Case 0
                With Me.Setting2343.SettingMelsec

                    Call Me.Control2343Mel.SaveSettingMelsec(Me.Setting2343.SettingMelsec)
                    Me.Member = Me.MeasModule.CreateMeasMemberSetting(.ReadList, Nothing)
                    Dim I As Integer
                    For I = 0 To Me.Member.GetUpperBound(0)
                        Me.Setting2343.SettingMelsec.ReadList(I).MeasMember = Me.Member(I)
                    Next

                    Me.Setting2343.Model_Type = 4
                    ' CInt converts the interval and wait text boxes of the MELSEC control.
                    Me.Setting2343.Comm.Interval = CInt(Me.Control2343Mel.txtComCycle.Text)
                    Me.Setting2343.Comm.CommandWait = CInt(Me.Control2343Mel.TxtCommand.Text)
                End With

            Case 1
                With Me.Setting2343.SettingAny

                    Call Me.Control2343Op.SaveSettingAny(Me.Setting2343.SettingAny)
                    Me.Member = Me.MeasModule.CreateMeasMemberSetting(Nothing, .ReadList)
                    Dim I As Integer
                    For I = 0 To Me.Member.GetUpperBound(0)
                        Me.Setting2343.SettingAny.ReadList(I).MeasMember = Me.Member(I)
                    Next

                    Me.Setting2343.Model_Type = 5
                    ' Same conversion for the Any control's interval and wait boxes.
                    Me.Setting2343.Comm.Interval = CInt(Me.Control2343Op.txtInterval.Text)
                    Me.Setting2343.Comm.CommandWait = CInt(Me.Control2343Op.txtWait.Text)
                End With
        End Select

        ' Reloads the active control so it shows the settings as just stored.
        Call Me.LoadSettingMeasTab()
    End Sub

    Private Sub LoadSettingCommTab()
        Call Me.Control2343Com.LoadSetting(Me.Setting2343)
    End Sub
    Private Function CheckSettingCommTab() As Boolean
        Return Me.Control2343Com.Check
    End Function
    Private Sub SaveSettingCommTab()
        Call Me.Control2343Com.SaveComway(Me.Setting2343.Comm)
    End Sub

    Private Sub InitResources()
        Me.ButTest.Text = FormMeas2343_Res.Res_Confirm
        Me.cboTypeSetting.Items.Clear()
        ' Item order fixes index 0 as MELSEC and 1 as Any, matching Model_Type 4 and 5.
        Me.cboTypeSetting.Items.AddRange(New Object() {FormMeas2343_Res.Res_MELSEC, _
                                                       FormMeas2343_Res.Res_Any})
        Me.Label1.Text = FormMeas2343_Res.Res_TypeSet
        Me.LabelDelete.Text = FormMeas2343_Res.Res_Delete
    End Sub
    Dim SendStr As String = String.Empty
    Dim SendCount As Integer
    ''' <summary>
    ''' Non-Nothing while a repeat-send session is open; Button1 ignores clicks until SendCompleted
    ''' clears it.
    ''' </summary>
    Dim CommRes As Object
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If CommRes IsNot Nothing Then Exit Sub
        SendStr = Trim(InputBox(FormMeas2343_Res.Res_SendCommand))
        If SendStr <> String.Empty Then
            ' The channel is opened on the parent cast to Class235x, with SendCompleted as the
            ' callback for every reply.
            CommRes = CType(Me.MeasModule.Parent, Class235x).OpenComm(AddressOf SendCompleted)
            SendCount = 0
            Send()
        End If
    End Sub
    Private Sub Send()
        Dim ascii As New ASCIIEncoding
        ' Three prefix bytes precede the ASCII command, so "AB" becomes 01 C5 01 41 42.
        Dim SendData(SendStr.Length + 3 - 1) As Byte     '3は0x01 0xC5 0x01
        SendData(0) = 1                                  'STX
        SendData(1) = &HC5
        SendData(2) = 1                                  'EXT Extended command
        ascii.GetBytes(SendStr, 0, SendStr.Length, SendData, 3)
        ' Counted before sending, so the label number is the send that produced the reply.
        SendCount += 1
        CType(Me.MeasModule.Parent, Class235x).SendAny(CommRes, Me.MeasModule.ModuleID, SendData)
    End Sub

    ''' <summary>
    ''' Shows the reply text after its first two bytes; continues sending until an error or the
    ''' 500th reply, then closes the channel and clears CommRes.
    ''' </summary>
    Private Sub SendCompleted(ByVal sender As Object, ByVal Args As Object, ByVal Status As Integer)
        Dim Result As String = SendCount.ToString & ": "
        If Status <> 1 Then
            Result &= "error"
        Else
            Dim Recv As ClassRecvArgs2300
            Recv = CType(Args, ClassRecvArgs2300)
            Dim ascii As New ASCIIEncoding
            Result &= ascii.GetString(Recv.RecvData, 2, Recv.RecvSize - 2)
        End If
        Label2.Text = Result
        If Status <> 1 OrElse SendCount >= 500 Then
            CType(Me.MeasModule.Parent, Class235x).CloseComm(CommRes)
            CommRes = Nothing
        Else
            Send()
        End If
    End Sub

    ''' <summary>
    ''' Button1 becomes visible only after a double-click on Label2.
    ''' </summary>
    Private Sub Label2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.DoubleClick
        Me.Button1.Visible = True
    End Sub
End Class
