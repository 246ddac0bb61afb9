' Shows a progress window that lists each non-virtual communication module with its latest status
' and, optionally, a detail tab with the full message log of one chosen module. The constructor
' fills the list view and combo box in the same order and subscribes to each listed module's
' Message event. ComModule_Message maps the sending module to its row and appends the text to that
' row's log buffer. A user close is blocked and passed to the cancel callback instead, and
' disposal stops the timer and detaches the handlers.
Option Explicit On
Option Strict On
Friend Class FormCheckMsg
    Inherits Form
    Public Delegate Function DelegateCancel() As Boolean
    Private ComModule() As ClassComModule
    ''' <summary>
    ''' Holds one log per displayed row, indexed like ListView1 and ComboBox1 rather than like
    ''' ComModule. It is sized to all modules, so when virtual ports are skipped the slots at the
    ''' end stay unused.
    ''' </summary>
    Private ComModuleMsg() As String
    Private fUseDetail As Boolean
    Private CancelCallBack As DelegateCancel
    Private Title As String = My.Resources.FormCheckMsg_Res.Res_Title
    ''' <summary>
    ''' Taken at construction; Timer1_Tick shows the time elapsed since this moment.
    ''' </summary>
    Private StartDate As Date = Now
    Private Shared STR_WAITING As String = My.Resources.FormCheckMsg_Res.Res_Wait

    Public Sub New(ByVal a_ComModule() As ClassComModule, ByVal a_CancelCallBack As DelegateCancel, Optional ByVal a_fUseDetail As Boolean = True)

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        [Lib].ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        [Lib].ModuleFormTool.DefaultFontSetting(Me)
        InitResources()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ComModule = a_ComModule
        fUseDetail = a_fUseDetail
        CancelCallBack = a_CancelCallBack
        ' The owner is set first because the position below comes from its bounds. For example, an
        ' owner at Left 100 and Width 800 with a form Width of 300 gives Left = 600.
        Me.Owner = [Lib].ModuleSystem.GetMainForm()
        '右下に移動
        Me.Left = Me.Owner.Left + Me.Owner.Width - Me.Width
        Me.Top = Me.Owner.Top + Me.Owner.Height - Me.Height
        Me.Text = Title
        ' With no modules the lists are never built and ComModuleMsg stays Nothing.
        If ComModule Is Nothing OrElse ComModule.GetUpperBound(0) = -1 Then
            Exit Sub
        End If
        If fUseDetail Then
            ' When there is only one module, the form opens directly on the detail tab.
            If ComModule.GetUpperBound(0) = 0 Then
                TabControl1.SelectedIndex = 1
            End If
        Else
            ' Once the detail tab is removed, tab index 1 no longer exists, so
            ' ListView1_DoubleClick returns early in this mode.
            TabControl1.TabPages.Remove(TabControl1.TabPages(1))
        End If
        ReDim ComModuleMsg(0 To ComModule.GetUpperBound(0))
        ListView1.Items.Clear()
        ComboBox1.Items.Clear()

        Dim Item As ListViewItem
        For Ind As Integer = 0 To ComModule.GetUpperBound(0)
            '仮想COMポートは追加しない
            If SysDefine.IsModuleTypeVirtualCom(ComModule(Ind).ModuleType) Then
                Continue For
            End If
            Item = ListView1.Items.Add(SysDefine.MakeViewText(ComModule(Ind)))
            Item.SubItems.Add(STR_WAITING)
            ' Only modules that get a row are subscribed, so every message the handler receives
            ' can be mapped to a row.
            AddHandler ComModule(Ind).Message, AddressOf ComModule_Message
            ComboBox1.Items.Add(Item.Text)

        Next
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
        For Each c As ColumnHeader In ListView1.Columns
            ' A width of -2 sizes each column to fit both its header and its contents.
            c.Width = -2
        Next
        If Not fUseDetail Then
            ' The elapsed-time title runs only in the no-detail mode.
            Timer1.Start()
        End If
    End Sub

    Private Sub FormCheckMsg_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True '通常は閉じないが、押された時が特定の条件を満たしていたら閉じる
            If Not CancelCallBack Is Nothing Then
                ' The callback decides whether the cancel is accepted. Even when it returns True,
                ' the form stays open here and only locks its controls.
                If CancelCallBack() Then
                    Me.ControlBox = False
                    ' The suffix appears only on the next timer tick, because Me.Text is not
                    ' reassigned here.
                    Title &= My.Resources.FormCheckMsg_Res.Res_Cancel1
                    ListView1.Enabled = False
                    ComboBox1.Enabled = False
                End If
            End If
        End If
    End Sub
    Private Sub FormCheckMsg_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Timer1.Stop()
        If ComModule Is Nothing Then Exit Sub
        For Ind As Integer = 0 To ComModule.GetUpperBound(0)
            RemoveHandler ComModule(Ind).Message, AddressOf ComModule_Message
            ComModule(Ind) = Nothing
        Next
    End Sub

    Private Sub ComModule_Message(ByVal sender As ClassComModule, ByVal Msg As String, ByVal fNewLine As Boolean, ByVal Status As Integer)
        Dim b As String = CStr(IIf(fNewLine, vbCrLf, ""))
        Dim VirtualComCount As Integer = 0
        For Ind As Integer = 0 To ComModule.GetUpperBound(0)
            '仮想COMポートの場合への対応
            If SysDefine.IsModuleTypeVirtualCom(ComModule(Ind).ModuleType) Then
                VirtualComCount += 1
                Continue For
            End If
            If sender Is ComModule(Ind) Then
                ' Virtual ports have no row, so the index shifts down by the number of ports
                ' skipped before this one. For modules [A, virtual, B], B at index 2 maps to row
                ' 1. Exit For follows, so changing the loop variable does not affect iteration.
                Ind = Ind - VirtualComCount
                ComModuleMsg(Ind) &= b & Msg
                If fUseDetail AndAlso ComboBox1.SelectedIndex = Ind Then
                    TextBox1.Text &= b & Msg
                End If
                ' A new line replaces the status cell, while a continuation appends to it. The log
                ' gets a CRLF prefix only for new lines.
                If fNewLine Then
                    ListView1.Items(Ind).SubItems(1).Text = Msg
                Else
                    ListView1.Items(Ind).SubItems(1).Text &= Msg
                End If
                Exit For
            End If
        Next
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        If Not fUseDetail Then Return
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        ' The combo index matches the list row because both were filled in the same order.
        ComboBox1.SelectedIndex = ListView1.SelectedItems(0).Index
        TabControl1.SelectedIndex = 1
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        TextBox1.Text = ComModuleMsg(ComboBox1.SelectedIndex)
    End Sub
    Public Sub ClearText()
        TextBox1.Text = ""
        For Ind As Integer = 0 To ListView1.Items.Count - 1
            ListView1.Items(Ind).SubItems(1).Text = STR_WAITING
            ComModuleMsg(Ind) = ""
        Next
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim Span As TimeSpan = Now - StartDate
        ' TimeSpan.Hours leaves out whole days. For example, 1h 5m 9s shows as "1:05:09".
        Me.Text = Title & "  " & Span.Hours.ToString & Span.Minutes.ToString(":00") & Span.Seconds.ToString(":00")
    End Sub
    ''' <summary>
    ''' リソースファイルから初期設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitResources()
        TabPage1.Text = My.Resources.FormCheckMsg_Res.Res_List
        ColumnHeader1.Text = My.Resources.FormCheckMsg_Res.Res_Com
        ColumnHeader2.Text = My.Resources.FormCheckMsg_Res.Res_Status
        TabPage2.Text = My.Resources.Res_Common.Res_Detail
        Me.Text = My.Resources.FormCheckMsg_Res.Res_Log
    End Sub

End Class
