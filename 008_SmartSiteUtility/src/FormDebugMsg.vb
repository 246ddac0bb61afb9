' Collects debug messages from every communication module the system manager returns and shows the
' newest ones for each. The constructor builds four parallel sets in the same index order: one
' message list per module, one list-view row per module and one combo entry per module, after
' which it subscribes to each module's DebugMessage event. ComModule_Message finds the sender's
' index and stores the timestamped text. It then updates that row, and the text box too if that
' module is selected. The Disposed handler unsubscribes from each module again.
Option Strict On

Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib
Friend Class FormDebugMsg

    ''' <summary>
    ''' This is a per-module cap: once a list holds 50 messages, the oldest is dropped before each
    ''' new one is added.
    ''' </summary>
    Private Const MAX_BUF As Integer = 50
    Private ComModule() As ClassComModule

    Private MsgList() As List(Of String)
    Private SystemManager As ClassSystemManager

    Public Sub New(ByVal a_SystemManager As ClassSystemManager)
        ModuleFormTool.AutoScaleModeSetting(Me)
        Me.InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)
        Me.InitResources()

        Me.SystemManager = a_SystemManager
        Me.ComModule = Me.SystemManager.GetAllComModule
        Me.Owner = Me.SystemManager.GetMainForm
        ' Aligns this form's right edge with the owner's right edge and its top with the owner's
        ' top.
        Me.Left = Me.Owner.Left + (Me.Owner.Width - Me.Width)
        Me.Top = Me.Owner.Top

        If (Me.ComModule Is Nothing) Then
            Exit Sub
        End If
        ' An empty array (upper bound -1) leaves MsgList unset and attaches no handlers.
        If (Me.ComModule.GetUpperBound(0) = -1) Then
            Exit Sub
        End If

        ' With exactly one module, the form opens straight on the detail tab (index 1).
        If (Me.ComModule.GetUpperBound(0) = 0) Then
            Me.TabControl1.SelectedIndex = 1
        End If

        ' An upper bound of n gives n+1 lists, each at its module's index.
        Me.MsgList = New List(Of String)(Me.ComModule.GetUpperBound(0)) {}

        Dim i As Integer
        For i = 0 To Me.ComModule.GetUpperBound(0)
            Me.MsgList(i) = New List(Of String)
        Next i

        Me.ListView1.Items.Clear()
        Me.ComboBox1.Items.Clear()
        For i = 0 To Me.ComModule.GetUpperBound(0)

            Dim item As ListViewItem = Me.ListView1.Items.Add(SysDefine.MakeViewText(Me.ComModule(i)))
            item.SubItems.Add("")
            Me.ComboBox1.Items.Add(item.Text)
        Next i

        Me.ComboBox1.SelectedIndex = 0
        Me.TextBox1.ContextMenu = Me.Context

        For Each ch As ColumnHeader In Me.ListView1.Columns
            ' A width of -2 sizes each column to fit its header text.
            ch.Width = -2
        Next

        For i = 0 To Me.ComModule.GetUpperBound(0)
            AddHandler Me.ComModule(i).DebugMessage, AddressOf Me.ComModule_Message
        Next
    End Sub

    Private Sub FormCheckMsg_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        If (Me.ComModule Is Nothing) Then
            Exit Sub
        End If
        Dim i As Integer
        For i = 0 To Me.ComModule.GetUpperBound(0)
            RemoveHandler Me.ComModule(i).DebugMessage, AddressOf Me.ComModule_Message
            Me.ComModule(i) = Nothing
        Next i
    End Sub

    Private Sub ComModule_Message(ByVal sender As ClassComModule, ByVal Msg As String)
        Dim i As Integer
        ' Matching is by reference identity, and a sender not found in the array is ignored.
        For i = 0 To Me.ComModule.GetUpperBound(0)
            If (sender Is Me.ComModule(i)) Then
                Msg = Now.ToString("HH:mm:ss ") + Msg
                ' For example, at 50 entries index 0 is removed, so the count is back to 50 after
                ' the Add.
                If (Me.MsgList(i).Count = FormDebugMsg.MAX_BUF) Then Me.MsgList(i).RemoveAt(0)
                Me.MsgList(i).Add(Msg)

                If (Me.ComboBox1.SelectedIndex = i) Then Me.DispText(i)
                Me.ListView1.Items(i).SubItems(1).Text = Msg
                Exit Sub
            End If
        Next i
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListView1.DoubleClick
        If (Me.ListView1.SelectedItems.Count = 0) Then
            Exit Sub
        End If
        ' Row index equals combo index, so this selects the same module, and the combo's change
        ' event redraws the text.
        Me.ComboBox1.SelectedIndex = Me.ListView1.SelectedItems.Item(0).Index
        Me.TabControl1.SelectedIndex = 1
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Me.DispText(Me.ComboBox1.SelectedIndex)
    End Sub

    Private Sub DispText(ByVal Index As Integer)
        ' While unchecked, the text box stays frozen but messages keep being buffered.
        If (Me.MenuEnabled.Checked = False) Then Exit Sub

        Dim buf As String = ""

        With Me.MsgList(Index)

            ' Iterating from the end puts the latest message on the top line.
            For i As Integer = .Count - 1 To 0 Step -1
                buf += .Item(i) + vbCrLf
            Next
        End With

        Me.TextBox1.Text = buf

    End Sub

    Private Sub MenuEnabled_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuEnabled.Click
        ' Only toggles the flag; the text refreshes on the next message or selection change.
        Me.MenuEnabled.Checked = Not Me.MenuEnabled.Checked
    End Sub

    Private Sub InitResources()
        TabPage1.Text = My.Resources.FormDebugMsg_Res.Res_List
        ColumnHeader1.Text = My.Resources.FormDebugMsg_Res.Res_ComModule
        ColumnHeader2.Text = My.Resources.FormDebugMsg_Res.Res_Log

        TabPage2.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Detail

        MenuEnabled.Text = My.Resources.FormDebugMsg_Res.Res_AutoUpdate

        Me.Text = My.Resources.FormDebugMsg_Res.Res_ComLog
    End Sub

End Class
