' Shows a progress window for a set of communication modules. Each non-virtual module gets a row
' in a status list and an entry in a combo box, and its Message events are appended to a per-row
' log and status cell. The constructor hooks the handlers and Disposed unhooks them. A close by
' the user is turned into a cancel request through the supplied callback. Without the detail view,
' the caption shows elapsed time.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Resources

Friend Class FormCheckMsg
    ''' <summary>
    ''' Full module array as passed in, virtual ones included; entries are set to Nothing on
    ''' dispose.
    ''' </summary>
    Dim ComModule() As ClassComModule
    ''' <summary>
    ''' Accumulated log text, indexed by list row rather than by module index; it is sized to all
    ''' modules, so entries past the row count stay unused.
    ''' </summary>
    Dim ComModuleMsg() As String
    Dim fUseDetail As Boolean

    Dim CancelCallBack As DelegateCancel
    Dim Title As String = Global.Brilavel.SmartSite.MainObject.My.Resources.FormCheckMsg_Res.Res_Title
    ''' <summary>
    ''' Taken when the form object is created; Timer1_Tick measures elapsed time from this value.
    ''' </summary>
    Dim StartDate As Date = Now
    Public Sub New(ByVal a_ComModule() As ClassComModule, ByVal a_CancelCallBack As DelegateCancel, Optional ByVal a_fUseDetail As Boolean = True)
        MyBase.New()

        Brilavel.SmartSite.Lib.ModuleFormTool.AutoScaleModeSetting(Me)

        'この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Brilavel.SmartSite.Lib.ModuleFormTool.DefaultFontSetting(Me)

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        InitResources()
        ComModule = a_ComModule
        fUseDetail = a_fUseDetail
        CancelCallBack = a_CancelCallBack

		Owner = SysMain.GetMainForm()
		' Places the form at the bottom-right corner of the main form, inside its bounds.
		Left = Owner.Left + Owner.Width - Width
		Top = Owner.Top + Owner.Height - Height
        Text = Title

        If (ComModule IsNot Nothing AndAlso ComModule.GetUpperBound(0) <> -1) Then
            '通信モジュールがある

            If (fUseDetail) Then
                ' With the detail view and a single module, the detail tab opens at once, since
                ' the list would hold at most one row.
                If (ComModule.GetUpperBound(0) = 0) Then
                    TabControl1.SelectedIndex = 1
                End If
            Else
                ' Without the detail view the second tab is removed, so TextBox1 is not shown,
                ' though messages are still logged.
                TabControl1.TabPages.Remove(TabControl1.TabPages(1))
            End If
            ReDim ComModuleMsg(ComModule.GetUpperBound(0))

            ListView1.Items.Clear()
            ComboBox1.Items.Clear()
            For i As Integer = 0 To ComModule.GetUpperBound(0)
                ' Virtual modules get no row and no handler, so list rows and combo entries keep
                ' the same order and indices.
                If (Not SysDefine.IsModuleTypeVirtualCom(ComModule(i).ModuleType)) Then
                    Dim Item As ListViewItem = ListView1.Items.Add(SysDefine.MakeViewText(ComModule(i)))
                    Item.SubItems.Add(STR_WAITING)
                    AddHandler ComModule(i).Message, AddressOf ComModule_Message
                    ComboBox1.Items.Add(Item.Text)
                End If
            Next
            If (ComboBox1.Items.Count > 0) Then
                ComboBox1.SelectedIndex = 0
            End If

            For Each column As ColumnHeader In ListView1.Columns
                ' A width of -2 lets WinForms size each column to fit its header.
                column.Width = -2
            Next
            If (fUseDetail = False) Then
                ' Only the non-detail mode runs the elapsed-time caption.
                Timer1.Start()
            End If
        End If
    End Sub

    Private Sub FormCheckMsg_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If (e.CloseReason = CloseReason.UserClosing) Then
            ' A close by the user never closes the form directly; other close reasons are not
            ' blocked here.
            e.Cancel = True
            ' When the callback accepts the cancel, the form locks its list and combo box and
            ' marks Title, which Timer1_Tick uses for the caption.
            If ((CancelCallBack IsNot Nothing) AndAlso (CancelCallBack.Invoke())) Then
                Me.ControlBox = False
                Title &= Global.Brilavel.SmartSite.MainObject.My.Resources.FormCheckMsg_Res.Res_Cancel1
                ListView1.Enabled = False
                ComboBox1.Enabled = False
            End If
        End If
    End Sub

    Private Sub FormCheckMsg_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Timer1.Stop()
        If (ComModule IsNot Nothing) Then
            For i As Integer = 0 To ComModule.GetUpperBound(0)
                ' Loops over every module, virtual ones included, and drops the references the
                ' form held.
                RemoveHandler ComModule(i).Message, AddressOf ComModule_Message
                ComModule(i) = Nothing
            Next
        End If
    End Sub

    Private Sub ComModule_Message(ByVal sender As ClassComModule, ByVal Msg As String, ByVal fNewLine As Boolean, ByVal Status As Integer)
        Dim strNewLine As String = IIf(fNewLine, vbCrLf, "")
        Dim cntModule As Integer = 0
        ' The row is found by counting the virtual modules before the sender. For modules [A,
        ' virtual V, B], a message from B at i = 2 has one virtual module before it and goes to
        ' row 1.
        For i As Integer = 0 To ComModule.GetUpperBound(0)
            If (SysDefine.IsModuleTypeVirtualCom(ComModule(i).ModuleType)) Then
                cntModule += 1
            Else
                If (sender Is ComModule(i)) Then
                    i -= cntModule
                    ComModuleMsg(i) &= (strNewLine & Msg)
                    ' TextBox1 only mirrors the row currently chosen in the combo box.
                    If ((fUseDetail) AndAlso (ComboBox1.SelectedIndex = i)) Then
                        TextBox1.Text &= (strNewLine & Msg)
                    End If
                    ' A new-line message replaces the status cell, while a continuation is
                    ' appended to it, matching how the log is built.
                    If (fNewLine) Then
                        ListView1.Items(i).SubItems(1).Text = Msg
                    Else
                        ListView1.Items(i).SubItems(1).Text &= Msg
                    End If
                    Exit For
                End If
            End If
        Next
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        If ((fUseDetail) AndAlso (ListView1.SelectedItems.Count <> 0)) Then
            ' List row index equals combo index because both were filled in the same loop.
            ComboBox1.SelectedIndex = (ListView1.SelectedItems(0).Index)
            TabControl1.SelectedIndex = 1
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Shows the full log kept for the chosen row.
        TextBox1.Text = ComModuleMsg(ComboBox1.SelectedIndex)
    End Sub

    ' メモ欄クリア
    Public Sub ClearText()

        ' Resets every row to the waiting text and empties its log; ComModuleMsg entries past the
        ' row count are left as they were.
        TextBox1.Text = ""
        For i As Integer = 0 To (ListView1.Items.Count - 1)
            ListView1.Items(i).SubItems(1).Text = STR_WAITING
            ComModuleMsg(i) = ""
        Next i
    End Sub

    Shared STR_WAITING As String = Global.Brilavel.SmartSite.MainObject.My.Resources.FormCheckMsg_Res.Res_Wait
    Public Delegate Function DelegateCancel() As Boolean

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim span As TimeSpan = Now - StartDate
        ' Builds H:MM:SS, where the ":00" format writes a colon and two digits, so 1 h 5 min 3 s
        ' reads 1:05:03; whole days are not shown.
        Me.Text = Title + "  " + span.Hours.ToString + span.Minutes.ToString(":00") + span.Seconds.ToString(":00")
    End Sub

    Private Sub InitResources()
        Me.TabPage1.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.FormCheckMsg_Res.Res_List  ' "一覧"
        Me.ColumnHeader1.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.FormCheckMsg_Res.Res_Com  ' "通信モジュール"
        Me.ColumnHeader2.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.FormCheckMsg_Res.Res_Status  ' "ステータス"
        Me.TabPage2.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Detail  ' "詳細"
        ' The constructor later overwrites this caption with Title.
        Me.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.FormCheckMsg_Res.Res_Log  ' "通信ログ"
    End Sub
End Class
