''' <summary>
''' Edits a serial communication setting: LoadSetting copies a ClassSetting2343's Comm fields into
''' combo boxes and text boxes, and SaveComway writes them back into a StructComm. Most fields are
''' stored as plain combo indexes, so their meaning rests on the item order set in InitResources,
''' which the constructor runs before any load. The receive delimiter is bound to a DataTable and
''' stored by value 1 to 4, with 4 as fallback. SetDelimiterNothing and SetDelimiterEnabled reset or
''' lock both delimiter combos.
''' </summary>
Public Class Control2343Comway

    ''' <summary>
    ''' Scaling mode is set before InitializeComponent and the default font after it, then the lists
    ''' are filled so later selections have items to point at.
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Brilavel.SmartSite.[Lib].ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Brilavel.SmartSite.[Lib].ModuleFormTool.DefaultFontSetting(Me)

        Call InitResources()
    End Sub

    Sub LoadSetting(ByVal Comm As Brilavel.SmartSite.MainObject.Module2343.ClassSetting2343)
        With Comm.Comm
            ' Each stored value is used directly as a list position; for baud rate, index 1 is the
            ' 9600 entry, not 57600. An index past the list end throws here.
            cboCommBaudRate.SelectedIndex = .BaudRate
            cboCommParity.SelectedIndex = .Parity
            cboCommLength.SelectedIndex = .Length
            cboCommStopBit.SelectedIndex = .StopBit
            cboCommSendDelimiter.SelectedIndex = .SendDelimiter
            ' The receive delimiter is matched by the bound Value column, not by position; if the
            ' assignment throws, value 4, the last entry, is chosen.
            Try
                cboCommReceiveDelimiter.SelectedValue = .ReceiveDelimiter
            Catch ex As Exception
                cboCommReceiveDelimiter.SelectedValue = 4
            End Try

            txtCommTimeOut.Text = .TimeOut
            txtByteTimeOut.Text = .ByteTimeOut
        End With
    End Sub

    Sub SetDelimiterNothing()

        ' Index 0 is the first send item, the None resource; receive value 4 is the fourth
        ' DataTable row.
        cboCommSendDelimiter.SelectedIndex = 0
        cboCommReceiveDelimiter.SelectedValue = 4

    End Sub

    Sub SetDelimiterEnabled(ByVal e As Boolean)

        cboCommSendDelimiter.Enabled = e
        cboCommReceiveDelimiter.Enabled = e

    End Sub

    Function Check() As Boolean
        ' And evaluates both IsNumeric tests without short-circuit; either failing shows one
        ' warning and returns False, without saying which box failed.
        If IsNumeric(txtCommTimeOut.Text) And _
        IsNumeric(txtByteTimeOut.Text) Then
            Check = True
        Else
            MsgBox(My.Resources.Control2343Comway_Res.Res_CheckError, MsgBoxStyle.Exclamation, Nothing)
            Check = False
        End If
    End Function

    ''' <summary>
    ''' Comm is a structure passed ByRef, so these assignments land in the caller's variable.
    ''' </summary>
    Sub SaveComway(ByRef Comm As Brilavel.SmartSite.MainObject.Module2343.ClassSetting2343.StructComm)
        With Comm
            .BaudRate = cboCommBaudRate.SelectedIndex
            .Parity = cboCommParity.SelectedIndex
            .Length = cboCommLength.SelectedIndex
            .StopBit = cboCommStopBit.SelectedIndex
            .SendDelimiter = cboCommSendDelimiter.SelectedIndex
            Try
                .ReceiveDelimiter = cboCommReceiveDelimiter.SelectedValue
            Catch ex As Exception
                .ReceiveDelimiter = 4
            End Try

            ' Text is converted implicitly to each field's type; Check tests these same two boxes
            ' with IsNumeric.
            .TimeOut = txtCommTimeOut.Text
            .ByteTimeOut = txtByteTimeOut.Text
        End With
    End Sub

    Private Sub InitResources()

        GroupBox1.Text = My.Resources.Control2343Comway_Res.Res_CommSetting
        Label8.Text = My.Resources.Control2343Comway_Res.Res_CommParity
        Label7.Text = My.Resources.Control2343Comway_Res.Res_CommLength
        Label6.Text = My.Resources.Control2343Comway_Res.Res_StopBit
        Label5.Text = My.Resources.Control2343Comway_Res.Res_CommSendDelimiter
        Label4.Text = My.Resources.Control2343Comway_Res.Res_CommReceiveDelimiter
        Label3.Text = My.Resources.Control2343Comway_Res.Res_CommTimeOut
        Label2.Text = My.Resources.Control2343Comway_Res.Res_ByteTimeOut
        Label1.Text = My.Resources.Control2343Comway_Res.Res_CommBaudRate

        ' Item order here fixes what each saved index means, e.g. Length 0 is 8bit and 1 is 7bit;
        ' reordering any list changes the meaning of settings already stored.
        cboCommLength.Items.AddRange(New String() {"8bit", "7bit"})
        cboCommParity.Items.AddRange(New String() {My.Resources.Control2343Comway_Res.Res_None, _
                                                   My.Resources.Control2343Comway_Res.Res_Parity_Even, _
                                                   My.Resources.Control2343Comway_Res.Res_Parity_Odd})
        cboCommSendDelimiter.Items.AddRange(New String() {My.Resources.Control2343Comway_Res.Res_None, _
                                                          My.Resources.Control2343Comway_Res.Res_SendDelimiter_CRLF, _
                                                          My.Resources.Control2343Comway_Res.Res_SendDelimiter_CR, _
                                                          My.Resources.Control2343Comway_Res.Res_SendDelimiter_LF})
        cboCommStopBit.Items.AddRange(New String() {My.Resources.Control2343Comway_Res.Res_StopBit_1Bit, _
                                                    My.Resources.Control2343Comway_Res.Res_StopBit_2Bit})
        cboCommBaudRate.Items.AddRange(New String() {My.Resources.Control2343Comway_Res.Res_BaudRate_57600, _
                                                     My.Resources.Control2343Comway_Res.Res_BaudRate_9600, _
                                                     My.Resources.Control2343Comway_Res.Res_BaudRate_19200, _
                                                     My.Resources.Control2343Comway_Res.Res_BaudRate_38400, _
                                                     My.Resources.Control2343Comway_Res.Res_BaudRate_1200, _
                                                     My.Resources.Control2343Comway_Res.Res_BaudRate_2400, _
                                                     My.Resources.Control2343Comway_Res.Res_BaudRate_4800})

        ' ComboBox に文字列と値をセットする
        Dim dispText() As String = New String() {My.Resources.Control2343Comway_Res.Res_ReceiveDelimiter_CRLF, _
                                                 My.Resources.Control2343Comway_Res.Res_ReceiveDelimiter_CR, _
                                                 My.Resources.Control2343Comway_Res.Res_ReceiveDelimiter_LF, _
                                                 My.Resources.Control2343Comway_Res.Res_ReceiveDelimiter_TimeOut}
        Dim dtbl As New DataTable
        dtbl.Columns.Add("DisplayString", GetType(String))
        dtbl.Columns.Add("Value", GetType(Integer))

        ' Values are position plus one, so CRLF gets 1, CR 2, LF 3 and the timeout entry 4.
        For i As Integer = 0 To dispText.GetUpperBound(0)
            dtbl.Rows.Add(New Object() {dispText(i), i + 1})
        Next
        ' Display and value members are named before DataSource is set, so the binding picks up
        ' these columns.
        cboCommReceiveDelimiter.DisplayMember = dtbl.Columns(0).ColumnName
        cboCommReceiveDelimiter.ValueMember = dtbl.Columns(1).ColumnName
        cboCommReceiveDelimiter.DataSource = dtbl
    End Sub
    
End Class
