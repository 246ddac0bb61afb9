' Builds the mail settings form from the mail configuration held by the shared module object and
' wires up its editing controls. The constructor reads the settings and the mail member list,
' drops entries whose module is gone or does not match, and converts old-format member numbers
' into member indexes. It then creates the list views, address boxes and interval combo, and
' finally copies the settings into the controls. MailMemberList and the rows of ListViewMember are
' kept in step: each row's Tag is its setting object, and additions and removals update both. The
' tree view of measurement members is rebuilt whenever the display mode combo changes.
Imports Brilavel.SmartSite.Common.DeviceGeneral
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibGeneral
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.Module235x
Imports System.Windows.Forms.ListView
Partial Class FormMail
    Inherits System.Windows.Forms.Form

#Region "FormMail機能宣言"

#Region "＜＜スマートサイトと共通＞＞"
    ''' <summary>
    ''' ComModule must be assigned before GetMailSetting runs, and RadioAuth and the combo items
    ''' must exist before LoadSetting and the SelectedIndex assignment use them, so the order of
    ''' these steps matters.
    ''' </summary>
    Public Sub New(ByVal a_ComModule As Class235x)
        MyBase.New()

        ModuleFormTool.AutoScaleModeSetting(Me)   '環境依存文字対策

        InitializeComponent()

        ModuleFormTool.DefaultFontSetting(Me)    '環境依存文字対策

        InitResources()

        Dim AuthType As New List(Of String)

        Me.ComModule = a_ComModule

        ' GetMailSetting fills the string list, the MailSetting object and MailMemberList; the
        ' string list is later shown as rows of ListViewAdr.
        ComModule.GetMailSetting(AuthType, MailSetting, MailMemberList)
        ' Stale entries are collected first and removed after the loop, because removing from
        ' MailMemberList inside an index-based loop would shift later items and skip them.
        Dim DeleteList As New List(Of ClassMailMemberSetting)
        For i As Integer = 0 To MailMemberList.Count - 1
            Dim _a_mail_member_setting As ClassMailMemberSetting = MailMemberList(i)
            Dim _a_mod As ClassMeasModule = ComModule.GetMeasModule(_a_mail_member_setting.ModuleID)
            ' An entry is dropped when its module ID no longer resolves or the module now has a
            ' different type.
            If _a_mod Is Nothing OrElse _a_mod.ModuleType <> _a_mail_member_setting.ModuleType Then
                DeleteList.Add(MailMemberList(i))    'DeleteListにあるメールアドレスはモジュールが無くなった
            Else
                '旧バージョンのメールデータであればMonitorClassID=0なので、メンバー番号は数値の羅列
                If _a_mail_member_setting.MonitorClassID = 0 Then
                    ' Old entries store a raw member number; subtracting a per-monitor-class
                    ' offset turns it into a zero-based index. For example, with MonitorClassID
                    ' 112 a stored number 20 becomes 7, which is kept only if 7 is within the
                    ' module's MeasMember bounds.
                    Dim MonitorClassID As Integer = CType(_a_mod, Class2300MeasModule).MonitorClassID
                    Select Case MonitorClassID
                        Case 109
                            _a_mail_member_setting.MemberNo -= 5
                        Case 112
                            _a_mail_member_setting.MemberNo -= 13
                        Case 117
                            _a_mail_member_setting.MemberNo -= 31
                        Case Else
                            _a_mail_member_setting.MemberNo -= 1
                    End Select
                    ' A converted number outside 0 to the last MeasMember index cannot point at a
                    ' member, so the entry is dropped rather than kept with a bad index.
                    If _a_mail_member_setting.MemberNo < 0 OrElse _a_mail_member_setting.MemberNo > _a_mod.MeasMember.GetUpperBound(0) Then
                        DeleteList.Add(_a_mail_member_setting)
                    Else
                        _a_mail_member_setting.MemberIndex = _a_mail_member_setting.MemberNo
                        _a_mail_member_setting.MonitorClassID = MonitorClassID
                    End If
                Else
                    ' New-format entries carry their MonitorClassID, and a mismatch with the
                    ' current module's value means the member layout differs, so the entry is
                    ' dropped.
                    If _a_mail_member_setting.MonitorClassID <> CType(_a_mod, Class2300MeasModule).MonitorClassID Then
                        DeleteList.Add(_a_mail_member_setting)
                    End If
                End If
            End If
        Next i
        For i As Integer = 0 To DeleteList.Count - 1
            MailMemberList.Remove(DeleteList(i))
        Next i
        ' Every remaining entry passed the module lookup above, so GetMeasModule here returns a
        ' module and MemberIndex is within its member array for old entries converted above.
        For i As Integer = 0 To MailMemberList.Count - 1
            With MailMemberList(i)
                .MeasMemberTemp = ComModule.GetMeasModule(.ModuleID).MeasMember(.MemberIndex)
            End With
        Next i

        InitListView()
        InitSendAdrControl()
        InitDataMailControl()


        RadioAuth = New RadioButton() {RadioAuthOff, RadioAuthSmtp, RadioAuthPopBefore}

        ' Setting index 0 raises SelectedIndexChanged, which builds the tree view in the mode that
        ' shows only members with IntAlarmEnabled; InitDataMailControl must already have added the
        ' combo items.
        ComboDispMember.SelectedIndex = 0


        LoadSetting(AuthType)

    End Sub

    ''' <summary>
    ''' While DisableFormClose is True every close request is cancelled, so the form stays open.
    ''' </summary>
    Private Sub FormMail_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If DisableFormClose Then
            e.Cancel = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the member tree: one root node per module that has at least one eligible member,
    ''' with the member objects stored in the child nodes' Tag and Nothing in the module nodes' Tag.
    ''' fDispAllMember True lists every enabled member; False lists only enabled members with
    ''' IntAlarmEnabled set.
    ''' </summary>
    Private Sub InitMeasMemberTreeView(ByVal fDispAllMember As Boolean)
        Dim mods() As Brilavel.SmartSite.MainObject.ClassMeasModule = ComModule.GetAllMeasModule
        With Me.TreeViewMember
            .BeginUpdate()
            .Nodes.Clear()
            .ImageList = SysDefine.GetImageList_16x16Module
            For Each m As Brilavel.SmartSite.MainObject.ClassMeasModule In mods
                ' Modules of type 12 are never listed.
                If m.ModuleType <> 12 Then
                    Dim fExist As Boolean = False
                    ' Type 14 modules are shown when any member is enabled, whatever the display
                    ' mode, and only their main members are offered as children.
                    If m.ModuleType = 14 Then
                        For i As Integer = 0 To m.MeasMember.GetUpperBound(0)
                            If m.MeasMember(i).Enabled Then
                                fExist = True
                                Exit For
                            End If
                        Next

                    Else
                        For i As Integer = 0 To m.MeasMember.GetUpperBound(0)
                            If m.MeasMember(i).Enabled Then
                                If fDispAllMember Then
                                    fExist = True
                                    Exit For
                                Else
                                    If m.MeasMember(i).IntAlarmEnabled Then
                                        fExist = True
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    End If

                    If fExist Then
                        Dim objNode As System.Windows.Forms.TreeNode
                        objNode = .Nodes.Add(SysDefine.MakeViewText(m))
                        objNode.Tag = Nothing
                        objNode.ImageIndex = SysDefine.GetImageIndex(m.ModuleType)
                        objNode.SelectedImageIndex = objNode.ImageIndex
                        If m.ModuleType = 14 Then
                            With CType(m, Class2321)
                                ' Only the two indexes returned by GetMainMemberIndex for 0 and 1
                                ' become child nodes, and only when that member is enabled.
                                For MemIndex As Integer = 0 To 1
                                    Dim cm As Integer = Class2321.GetMainMemberIndex(MemIndex)
                                    If CType(m, ClassMeasModule).MeasMember(cm).Enabled Then
                                        Dim node As TreeNode = objNode.Nodes.Add(m.MeasMember(cm).Comment)
                                        node.Tag = m.MeasMember(cm)
                                        node.ImageIndex = 15
                                        node.SelectedImageIndex = node.ImageIndex
                                    End If
                                Next MemIndex
                            End With
                        Else
                            ' Child nodes follow the same rule as the existence test above, so a
                            ' listed module always gets at least one child.
                            For j As Integer = 0 To m.MeasMember.GetUpperBound(0)
                                If m.MeasMember(j).Enabled Then
                                    If fDispAllMember OrElse m.MeasMember(j).IntAlarmEnabled Then
                                        Dim childNode As TreeNode = objNode.Nodes.Add(m.MeasMember(j).Comment)
                                        childNode.Tag = m.MeasMember(j)
                                        childNode.ImageIndex = 15
                                        childNode.SelectedImageIndex = childNode.ImageIndex
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            Next
            .EndUpdate()
            .ExpandAll()
            ' The first module node is selected when any exist, so the tree always opens with a
            ' selection if it has content.
            If .Nodes.Count > 0 Then
                .SelectedNode = .Nodes(0)
            End If
        End With
    End Sub

    Private Sub ComboDispMember_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboDispMember.SelectedIndexChanged
        ' Combo index 1 selects the show-all mode; any other index shows alarm-enabled members
        ' only.
        InitMeasMemberTreeView(ComboDispMember.SelectedIndex = 1)
    End Sub
#End Region

#Region "＜＜＜＜編集中データ＞＞＞＞"
#Region "送信先アドレスの制御"
    ''' <summary>
    ''' The four connection-check address boxes are kept in TextConnectMail so LoadSetting can fill
    ''' them by index. Each box and ListSendAdr gets its own context menu but shares the same drag,
    ''' delete and key handlers, which tell the controls apart by sender.
    ''' </summary>
    Private Sub InitSendAdrControl()
        Dim TextConnectMailArray() As TextBox = {TextConAdr1, TextConAdr2, TextConAdr3, TextConAdr4}
        Me.TextConnectMail = TextConnectMailArray

        For Each t As TextBox In TextConnectMailArray
            AddHandler t.DragEnter, AddressOf ControlAdr_DragEnter
            AddHandler t.DragDrop, AddressOf TextConnectMail_DragDrop
            Dim c As New System.Windows.Forms.ContextMenu
            t.ContextMenu = c
            AddHandler c.Popup, AddressOf ContextDeleteAdr_Popup
            AddHandler c.MenuItems.Add(My.Resources.FormMail_Res.Res_Delete).Click, AddressOf MenuDeleteAdr_Click

            AddHandler t.KeyDown, AddressOf TextAdr_KeyDown
        Next

        With Me.ListSendAdr
            AddHandler .DragEnter, AddressOf ControlAdr_DragEnter
            AddHandler .DragDrop, AddressOf ListSendAdr_DragDrop
            Dim c As New ContextMenu
            .ContextMenu = c
            AddHandler c.Popup, AddressOf ContextDeleteAdr_Popup
            AddHandler c.MenuItems.Add(My.Resources.FormMail_Res.Res_Delete).Click, AddressOf MenuDeleteAdr_Click
            AddHandler .KeyDown, AddressOf TextAdr_KeyDown
        End With

    End Sub
#End Region

#End Region

#Region "＜＜＜ＭｅｍｂｅｒＬｉｓｔ＞＞＞"

#Region "Subs & Funcs"
    ''' <summary>
    ''' Creates the member list columns: ID, measurement item and comment, then one column per send
    ''' address, so there are 3 + MAX_SEND_ADR columns, matching the sub-items AddMemberListView
    ''' adds per row.
    ''' </summary>
    Private Sub InitListView()
        Dim ColumnHead() As String = {My.Resources.FormMail_Res.Res_ID, My.Resources.FormMail_Res.Res_MeasItem, My.Resources.FormMail_Res.Res_Comment}
        ' A width of -2 makes the ID column size itself to its header text.
        Dim ColumnWidth() As Integer = {-2, 150, 150}
        With ListViewMember.Columns
            For i As Integer = 0 To ColumnHead.GetUpperBound(0)
                .Insert(i, ColumnHead(i), ColumnWidth(i), System.Windows.Forms.HorizontalAlignment.Left)
            Next

            'メール送信先アドレスも含める。
            For i As Integer = 1 To MAX_SEND_ADR
                ' Address columns are numbered from 1, so the first reads as the address label
                ' followed by 1.
                .Insert(.Count, My.Resources.FormMail_Res.Res_MailAddr & i.ToString(), 120, HorizontalAlignment.Left)
            Next
        End With

        'コンテキストメニュー
        Dim metaMenu As New System.Windows.Forms.ContextMenu()
        ListViewMember.ContextMenu = metaMenu
        AddHandler metaMenu.Popup, AddressOf ContextDelete_Popup
        AddHandler metaMenu.MenuItems.Add(My.Resources.FormMail_Res.Res_Delete).Click, AddressOf MenuDeleteMember_Click

        Dim DeleteMenu As New System.Windows.Forms.ContextMenu()
        ListViewAdr.ContextMenu = DeleteMenu
        AddHandler DeleteMenu.Popup, AddressOf ContextDelete_Popup
        AddHandler DeleteMenu.MenuItems.Add(My.Resources.FormMail_Res.Res_Delete).Click, AddressOf MenuDeleteListViewAdr_Click
    End Sub

#End Region

#End Region

#Region "＜＜＜基本設定＞＞＞"
    ''' <summary>
    ''' Copies MailSetting into the controls and then fills the address list and the member list
    ''' view.
    ''' </summary>
    Private Sub LoadSetting(ByVal MailAdrList As List(Of String))
        With Me.MailSetting
            Me.TextSmtpServer.Text = .SmtpServer
            Me.NumSmtpPortNo.Value = .SmtpPortNo
            Me.TextMailAdr2353.Text = .MailAdr2353
            Me.TextMailTitle.Text = .MailTitle
            Me.ControlDNS.Init(.DNSServer)

            Me.ControlGateway.Init(ComModule.Gateway)

            '認証方式
            Try
                ' An AuthType outside 0 to 2 throws an index exception, which is caught, so no
                ' radio button is checked here.
                Me.RadioAuth(.AuthType).Checked = True
            Catch ex As Exception

            End Try

            'POPサーバー
            Me.TextPopServer.Text = .PopServer
            Me.NumPopPortNo.Value = .PopPortNo
            'ユーザー名
            Me.TextUserName.Text = .UserName
            'パスワード
            Me.TextPassword.Text = .Password

            '接続確認アドレス
            For i As Integer = 0 To .ConnectMailAdrList.GetUpperBound(0)
                ' ConnectMailAdrList is indexed against the four text boxes, so it can hold at
                ' most four entries.
                Me.TextConnectMail(i).Text = .ConnectMailAdrList(i)
            Next


            '定時データメール設定
            Me.ComboInterval.SelectedValue = .DataMailInterval
            ' An interval not present in the combo leaves no selection, so the first interval is
            ' used instead.
            If Me.ComboInterval.SelectedIndex = -1 Then
                Me.ComboInterval.SelectedIndex = 0
            End If
            Me.OffsetMinute = .DataMailOffset
        End With
        For Each s As String In MailAdrList
            ListViewAdr.Items.Add(s)
        Next

        With Me.ListViewMember
            .BeginUpdate()
            ' Each entry goes through AddMemberListView, which stops adding rows at 80, so only
            ' the first 80 entries get rows.
            For Each m As Brilavel.SmartSite.MainObject.Module235x.ClassMailMemberSetting In MailMemberList
                AddMemberListView(m)
            Next
            .EndUpdate()
        End With
    End Sub


#End Region

    ''' <summary>
    ''' Switching to TabPage2 focuses the member list and selects its first row when it has rows.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If Me.TabControl1.SelectedTab Is TabPage2 Then
            Me.ListViewMember.Focus()
            If Me.ListViewMember.Items.Count > 0 Then
                Me.ListViewMember.Items(0).Selected = True
                Me.ListViewMember.Items(0).Focused = True
            End If
        End If
    End Sub
#Region "定時データメール"
    ''' <summary>
    ''' Binds the interval combo to ClassMailInterval objects built from IntervalText and
    ''' IntervalMin at matching indexes, showing Text and returning IntervalMin as SelectedValue;
    ''' also fills the two display mode entries.
    ''' </summary>
    Private Sub InitDataMailControl()
        '定時データメール時間設定
        Dim miList As New List(Of ClassMailInterval)
        For i As Integer = 0 To IntervalText.GetUpperBound(0)
            miList.Add(New ClassMailInterval(IntervalText(i), IntervalMin(i)))
        Next i
        With Me.ComboInterval
            .DisplayMember = "Text"
            .ValueMember = "IntervalMin"
            .DataSource = miList
        End With

        With Me.ComboDispMember
            .Items.Add(My.Resources.FormMail_Res.Res_Message1)
            .Items.Add(My.Resources.FormMail_Res.Res_Message2)
        End With
    End Sub
    ''' <summary>
    ''' Expresses the time-of-day picker as minutes after midnight; for example 01:30 reads as 90.
    ''' Setting 90 gives hour 90 \ 60 = 1 and minute 90 Mod 60 = 30.
    ''' </summary>
    Private Property OffsetMinute() As Integer
        Get
            Dim o As DateTime = Me.DtOffset.Value
            Return o.Hour * 60 + o.Minute
        End Get
        Set(ByVal value As Integer)
            ' A value of 1440 or more gives an hour of 24 or above, and a value past the picker's
            ' MaxDate is also rejected; either throws, and the exception is caught and reported in
            ' a message box instead.
            Try
                Me.DtOffset.Value = New DateTime(2000, 1, 1, value \ 60, value Mod 60, 0)
            Catch ex As Exception
                MsgBox("Value is too big!")
            End Try
        End Set
    End Property

    Private Sub ComboInterval_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboInterval.SelectedIndexChanged
        With Me.ComboInterval
            If Not .SelectedItem Is Nothing Then
                ' The offset may go up to one minute before the interval; for an interval of 60
                ' minutes the limit is 59, which is 00:59. The offset is then reset to 0 so it is
                ' always valid for the new interval.
                Dim minte As Integer = CType(.SelectedValue, Integer) - 1
                Me.DtOffset.MaxDate = New DateTime(2000, 1, 1, minte \ 60, minte Mod 60, 0)
                Me.OffsetMinute = 0
            End If
        End With
    End Sub

#End Region
#Region "Subs & Funcs"
    Private Sub AddMailAdr(ByVal s As String)
        Me.ListViewAdr.Items.Add(s)
    End Sub

    Private Sub RemoveMailAdr(ByVal Items As ListView.SelectedListViewItemCollection)
        For Each li As ListViewItem In Items
            li.Remove()
        Next
    End Sub
#End Region
    ''' <summary>
    ''' Prompts until the user enters an address of at most 50 characters or enters nothing; each
    ''' retry shows the rejected text again for editing, and an empty entry ends without adding.
    ''' </summary>
    Private Sub CmdAddMailAdr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAddMailAdr.Click
        Dim a As String = ""
        Do
            '空文字列でのEnterは入力ダイアログキャンセルと同等
            a = InputBox(My.Resources.FormMail_Res.Res_InputMailAdr, , a)
            If a = "" Then Exit Sub
            If Len(a) <= 50 Then Exit Do   '50文字以下なら脱出
            MsgBox(My.Resources.FormMail_Res.Res_AddMailAdrError)
        Loop

        Me.AddMailAdr(a)
    End Sub

    Private Sub CmdDeleteMailAdr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDeleteMailAdr.Click
        Me.RemoveMailAdr(Me.ListViewAdr.SelectedItems)
    End Sub

    ''' <summary>
    ''' The Delete key removes the selected addresses, the same as the delete button.
    ''' </summary>
    Private Sub ListViewAdr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListViewAdr.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                Me.RemoveMailAdr(Me.ListViewAdr.SelectedItems)
        End Select
    End Sub

#Region "ListView"
    ''' <summary>
    ''' Adds one row for a mail member setting and returns it, or returns Nothing when the setting
    ''' is Nothing or the list already has 80 rows. The ID is shown as two digits, so module 5
    ''' appears as 05.
    ''' </summary>
    Private Function AddMemberListView(ByVal m As Brilavel.SmartSite.MainObject.Module235x.ClassMailMemberSetting) As ListViewItem
        If m Is Nothing Then
            Return Nothing
        End If

        If Me.ListViewMember.Items.Count = 80 Then
            MsgBox(String.Format(My.Resources.FormMail_Res.Res_AddMemberList, 80.ToString), MsgBoxStyle.Exclamation)
            Return Nothing
        End If

        Dim li As ListViewItem = Me.ListViewMember.Items.Add(m.ModuleID.ToString("00"))
        With li
            .SubItems.Add(m.MeasMemberTemp.Comment)
            .SubItems.Add(m.MailText)

            ' Exactly MAX_SEND_ADR address cells are added; addresses beyond that count are not
            ' shown, and missing ones stay empty, so every row has the same number of cells as
            ' there are columns.
            For j As Integer = 0 To MAX_SEND_ADR - 1
                Dim lsi As ListViewItem.ListViewSubItem
                lsi = .SubItems.Add("")
                If j < m.MailAdrList.Count Then
                    lsi.Text = m.MailAdrList(j)
                End If
            Next
            ' The Tag links the row back to its setting object, which RemoveMember uses to remove
            ' it from MailMemberList.
            .Tag = m
        End With
        Return li
    End Function

    ''' <summary>
    ''' Builds a new setting for the given member, fills its module and member identity from the
    ''' member's parent module, and adds it to the view. SaveMember runs on the new object before
    ''' those identity fields are set, so these assignments take effect over whatever it wrote.
    ''' </summary>
    Private Sub AddMember(ByVal Member As Brilavel.SmartSite.MainObject.ClassMeasMember)
        Dim m As New Brilavel.SmartSite.MainObject.Module235x.ClassMailMemberSetting
        SaveMember(m)
        m.MeasMemberTemp = Member
        m.ModuleID = Member.Parent.ModuleID
        m.ModuleType = Member.Parent.ModuleType
        m.MemberIndex = Member.MeasMemberIndex
        m.MonitorClassID = CType(Member.Parent, Brilavel.SmartSite.MainObject.Class2300MeasModule).MonitorClassID
        m.MailText = ""

        Dim li As ListViewItem = AddMemberListView(m)
        ' The setting joins MailMemberList only when a row was created, so the list and the view
        ' stay in step when the 80-row limit is hit.
        If Not li Is Nothing Then
            li.Selected = True
            li.Focused = True
            Me.MailMemberList.Add(m)
        End If
    End Sub

    ''' <summary>
    ''' Removes the row and its setting, then selects the row now at the same index, or the previous
    ''' one when the last row was removed; for example, removing index 2 of three rows selects index
    ''' 1. With no rows left, DispMember receives Nothing.
    ''' </summary>
    Private Sub RemoveMember(ByVal Item As ListViewItem)
        ' RemovingItem holds the row only while it is being removed and is cleared right after.
        Me.RemovingItem = Item
        Me.MailMemberList.Remove(Item.Tag)

        Dim RemoveIndex As Integer = Item.Index
        Item.Remove()

        Me.RemovingItem = Nothing

        If Me.ListViewMember.Items.Count = 0 Then
            Me.DispMember(Nothing)
        Else
            If RemoveIndex > Me.ListViewMember.Items.Count - 1 Then RemoveIndex -= 1
            Dim NextItem As ListViewItem = Me.ListViewMember.Items(RemoveIndex)
            NextItem.Selected = True
            NextItem.Focused = True
        End If

    End Sub


#End Region

#Region "フィールド定義"
#Region "FormMail制御"

#End Region

#End Region

#Region "変数定義"
#Region "Mail機能"

#Region "スマートサイトと共通"
#End Region


    ''' <summary>
    ''' The member settings being edited, loaded in the constructor and kept parallel to the rows of
    ''' ListViewMember.
    ''' </summary>
    Private MailMemberList As New List(Of Brilavel.SmartSite.MainObject.Module235x.ClassMailMemberSetting)

#Region "＜＜ListView＞＞"
#End Region
#End Region

#End Region
#Region "＜＜マウス操作対応＞＞"
    Private TreeViewMouseDownPoint As New System.Drawing.Point

    Private SendAdrList As New List(Of String)
#End Region

End Class
