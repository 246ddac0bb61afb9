' Backs a mail-notification settings form: it keeps a detail panel in sync with the selected row
' of a member list, validates and saves the entered values, and pushes them to ComModule. Each
' ListViewMember row holds a ClassMailMemberSetting in its Tag. Selecting a row loads that setting
' into the shared controls through DispMember, and deselecting a row writes the controls back
' through SaveMember. The fWritingDisplay flag keeps checkbox events from reacting while the panel
' is being filled. Drag and drop adds members from TreeViewMember and copies addresses from
' ListViewAdr into the connect-mail text boxes or the member's send list. SaveSetting runs the
' final checks in a fixed order before it calls ComModule.SetMailSetting.
Imports System.Windows.Forms
Imports System.Drawing
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.Module235x
Imports Brilavel.SmartSite.LibForm
Imports Brilavel.SmartSite.LibForm.IpAddressTextBox

Partial Friend Class FormMail
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------
    '共通関数
    '----------------------------------------------------------------------

    '測定端末の設定をチェックする
    Private Function CheckMember(ByVal Item As ListViewItem) As Boolean

        ' A member counts as valid whenever the dedicated-line box is unticked, because only the
        ' IP control is validated here.
        If CheckLight.Checked = False Then Return True

        'IP
        If Me.ControlIp.CheckValue(False) = False Then
            ' On an invalid IP the detail tab is brought forward and the message names the member
            ' by its second column, which DispMember fills with the member comment.
            TabControl1.SelectedTab = TabPage2
            MsgBox(My.Resources.FormMail_Res.Res_MemberError1 & Item.SubItems(1).Text & vbCrLf & My.Resources.FormMail_Res.Res_MemberError2, MsgBoxStyle.Exclamation)
            ' Unticking the box means the SaveMember call that follows stores empty dedicated-line
            ' fields, so the bad IP is never saved. The CheckedChanged handler also re-disables
            ' the related controls unless a display refresh is in progress.
            CheckLight.Checked = False
            Return False
        End If

        Return True
    End Function

    '測定端末を保存する
    Private Sub SaveMember(ByVal m As ClassMailMemberSetting)
        ' Copies the shared detail controls into the given member setting, so the caller must pass
        ' the setting of the member currently shown in those controls.
        With m
            '警報種類
            If m.ModuleType = 14 Then
                ' For module type 14 the alarm kinds are forced to occurrence-only regardless of
                ' the checkboxes, matching what DispMember shows for that type.
                .fMailOccur = True
                .fMailRecovery = False
                .fDataMail = False
            Else
                .fMailOccur = CheckOccur.Checked
                .fMailRecovery = CheckRecovery.Checked
                .fDataMail = CheckDataMail.Checked
            End If

            '定型コメント
            .MailText = TextMailComment.Text

            '送信先アドレスリスト
            .MailAdrList.Clear()
            ' The address list is rebuilt from scratch in ListSendAdr order, so removed addresses
            ' disappear and no duplicates carry over.
            For i As Integer = 0 To ListSendAdr.Items.Count - 1
                .MailAdrList.Add(ListSendAdr.Items(i).Text)
            Next

            '専用線
            If CheckLight.Checked Then
                ' The IP, occurrence command and recovery command are stored only while the
                ' dedicated line is ticked. DispMember later treats a non-empty LightIpAddress as
                ' ticked, so the two methods round-trip.
                .LightIpAddress = ControlIp.ToString
                .RshOccurCommand = TextRshOccur.Text
                .RshRecoveryCommand = TextRshRecovery.Text
            Else
                ' Empty strings here mark the member as having no dedicated line.
                .LightIpAddress = ""
                .RshOccurCommand = ""
                .RshRecoveryCommand = ""
            End If
        End With
    End Sub

    '測定端末を表示する
    Private Sub DispMember(ByVal Item As ListViewItem)
        ' While this flag is set, CheckLight_CheckedChanged ignores the checkbox changes made
        ' below. EnabledControlMember then runs once at the end instead of after each assignment.
        fWritingDisplay = True
        DispItem = Item

        ' With no item the panel is reset to defaults: occurrence and recovery on, data mail off,
        ' no addresses, no dedicated line.
        If Item Is Nothing Then
            '詳細設定グループ
            GroupDetail.Text = My.Resources.FormMail_Res.Res_DetailSet
            '警報種類
            CheckOccur.Checked = True
            CheckRecovery.Checked = True
            CheckDataMail.Checked = False
            '定型コメント
            TextMailComment.Text = ""
            '送信先アドレス
            ListSendAdr.Items.Clear()
            '専用線
            CheckLight.Checked = False
            ControlIp.Init("")
            TextRshOccur.Text = ""
            TextRshRecovery.Text = ""
            Me.CheckOccur.Enabled = True
            Me.CheckRecovery.Enabled = True
            GroupAlarmKind.Visible = True
            GroupAlarmKind2321.Visible = False
        Else
            Dim ms As ClassMailMemberSetting = CType(Item.Tag, ClassMailMemberSetting)
            ' Each row is refreshed from its setting: column 0 holds the ID padded to two digits
            ' (5 becomes "05"), column 1 the member comment, column 2 the fixed mail text, and
            ' columns 3 onward the addresses.
            Item.SubItems(0).Text = ms.ModuleID.ToString("00")

            Item.SubItems(1).Text = ms.MeasMemberTemp.Comment

            '定型コメント
            Item.SubItems(2).Text = ms.MailText

            '送信先アドレス
            For i As Integer = 3 To Item.SubItems.Count - 1
                ' Address columns are blanked first so a shortened list leaves no stale text.
                ' Filling them assumes the row has at least 3 + address-count subitems.
                Item.SubItems(i).Text = ""
            Next
            For i As Integer = 0 To ms.MailAdrList.Count - 1
                Item.SubItems(3 + i).Text = ms.MailAdrList.Item(i)
            Next
            ' A width of -2 makes the ListView autosize these columns to their heading.
            ListViewMember.Columns(1).Width = -2
            ListViewMember.Columns(2).Width = -2
            ListViewMember.Columns(3).Width = -2

            '詳細設定グループ
            GroupDetail.Text = String.Format(My.Resources.FormMail_Res.Res_DetailSet2, ms.MeasMemberTemp.Comment)

            '警報種類
            If ms.ModuleType = 14 Then
                ' Type 14 shows occurrence on and the other two kinds off, mirroring the values
                ' SaveMember forces.
                CheckOccur.Checked = True
                CheckRecovery.Checked = False
                CheckDataMail.Checked = False
            ElseIf Class2341.IsOperatingTimeMember(ms.MeasMemberTemp) Then
                ' For members that Class2341.IsOperatingTimeMember accepts, occurrence and
                ' recovery are shown off and locked. Only data mail reflects the stored flag.
                CheckOccur.Checked = False
                CheckRecovery.Checked = False
                CheckDataMail.Checked = ms.fDataMail
                Me.CheckOccur.Enabled = False
                Me.CheckRecovery.Enabled = False
            Else
                CheckOccur.Checked = ms.fMailOccur
                CheckRecovery.Checked = ms.fMailRecovery
                CheckDataMail.Checked = ms.fDataMail
                Me.CheckOccur.Enabled = True
                Me.CheckRecovery.Enabled = True
            End If

            '定型コメント
            TextMailComment.Text = ms.MailText

            '送信先アドレス
            ListSendAdr.Items.Clear()
            For i As Integer = 0 To ms.MailAdrList.Count - 1
                ListSendAdr.Items.Add(ms.MailAdrList.Item(i))
            Next

            '専用線
            CheckLight.Checked = (ms.LightIpAddress <> "")
            ' The dedicated-line box was ticked just above exactly when a light IP address is
            ' stored.
            ControlIp.Init(ms.LightIpAddress)
            TextRshOccur.Text = ms.RshOccurCommand
            TextRshRecovery.Text = ms.RshRecoveryCommand

            ' Type 14 swaps the normal alarm-kind group for GroupAlarmKind2321.
            Me.GroupAlarmKind.Visible = (ms.ModuleType <> 14)
            Me.GroupAlarmKind2321.Visible = (ms.ModuleType = 14)
        End If

        ' The flag is cleared before EnabledControlMember so later user clicks are handled again.
        fWritingDisplay = False
        EnabledControlMember()

    End Sub

    '測定端末のコントロールの状態を変更する
    Private Sub EnabledControlMember()

        '専用線
        Dim fLight As Boolean = CheckLight.Checked
        ' Without a dedicated line, every command control is disabled and the alarm checkboxes are
        ' not consulted.
        Me.ControlIp.Enabled = fLight
        If fLight = False Then
            ButtonOccur.Enabled = False
            TextRshOccur.Enabled = False
            LabelRshOccur.Enabled = False
            ButtonRecovery.Enabled = False
            TextRshRecovery.Enabled = False
            LabelRshRecovery.Enabled = False
            Exit Sub
        End If

        ' With a dedicated line, each command's button, text and label follow their alarm
        ' checkbox.
        Dim f As Boolean = CheckOccur.Checked
        ButtonOccur.Enabled = f
        TextRshOccur.Enabled = f
        LabelRshOccur.Enabled = f
        ' An empty command is given a default when its alarm is enabled, so a newly ticked kind
        ' never saves a blank command.
        If f And TextRshOccur.Text = "" Then TextRshOccur.Text = "RLY1 TurnOn"

        f = CheckRecovery.Checked
        ButtonRecovery.Enabled = f
        TextRshRecovery.Enabled = f
        LabelRshRecovery.Enabled = f
        If f And TextRshRecovery.Text = "" Then TextRshRecovery.Text = "RLY1 TurnOff"
    End Sub


    '----------------------------------------------------------------------
    'イベント関数
    '----------------------------------------------------------------------


    '専用線有無のチェックボックス変更
    Private Sub CheckLight_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            CheckLight.CheckedChanged, CheckOccur.CheckedChanged, CheckRecovery.CheckedChanged
        ' One handler serves the dedicated-line, occurrence and recovery boxes. It is skipped
        ' during DispMember, which calls EnabledControlMember itself.
        If fWritingDisplay Then Exit Sub
        EnabledControlMember()
    End Sub

    'メンバーの選択リスト
    Private Sub ListViewMember_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListViewMember.ItemSelectionChanged
        ' Events for the row held in RemovingItem are ignored, so a row being removed is neither
        ' saved nor redisplayed.
        If e.Item Is RemovingItem Then Exit Sub

        ' A selection change raises a deselect event for the old row before the select event for
        ' the new one. The deselect validates and saves the panel into the old row's setting while
        ' the panel still shows that row.
        If e.IsSelected = False Then
            CheckMember(e.Item)
            SaveMember(CType(e.Item.Tag, ClassMailMemberSetting))
        End If
        ' On a deselect this refreshes the old row's columns. The later select event then loads
        ' the new row into the panel.
        DispMember(e.Item)
    End Sub

    'メンバーのｷｰﾀﾞｳﾝ
    Private Sub ListViewMember_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ListViewMember.KeyDown
        ' The Delete key removes only the first selected member.
        If e.KeyCode = Keys.Delete Then
            If ListViewMember.SelectedItems.Count > 0 Then
                RemoveMember(ListViewMember.SelectedItems(0))
            End If
        End If
    End Sub

    'メニューの表示直前に呼び出されます（メンバー）
    Private Sub ContextDelete_Popup(ByVal sender As Object, ByVal e As EventArgs)
        ' The delete entry is enabled only when the list under the menu has a selection.
        Dim Menu As ContextMenu = CType(sender, ContextMenu)

        If TypeOf Menu.SourceControl Is ListView Then
            Dim lv As ListView = CType(Menu.SourceControl, ListView)
            Menu.MenuItems(0).Enabled = (lv.SelectedItems.Count > 0)
        End If
    End Sub

    'メニューのｸﾘｯｸ
    Private Sub MenuDeleteMember_Click(ByVal sender As Object, ByVal e As EventArgs)
        If ListViewMember.SelectedItems.Count = 0 Then Exit Sub
        RemoveMember(ListViewMember.SelectedItems(0))
    End Sub

    'メニューのｸﾘｯｸ(ﾒｰﾙｱﾄﾞﾚｽ一覧)
    Private Sub MenuDeleteListViewAdr_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Removes every selected row of ListViewAdr through RemoveMailAdr.
        RemoveMailAdr(ListViewAdr.SelectedItems)
    End Sub

    'メニューの表示直前に呼び出されます(アドレス)
    Private Sub ContextDeleteAdr_Popup(ByVal sender As Object, ByVal e As EventArgs)
        Dim Menu As ContextMenu = CType(sender, ContextMenu)

        ' The control under the menu is kept in SourceControl because MenuDeleteAdr_Click reads it
        ' later and does not receive it.
        SourceControl = Menu.SourceControl
        If TypeOf SourceControl Is TextBox Then
            Menu.MenuItems(0).Enabled = (SourceControl.Text <> "")
        ElseIf TypeOf SourceControl Is ListView Then
            Menu.MenuItems(0).Enabled = (CType(SourceControl, ListView).SelectedItems.Count > 0)
        End If
    End Sub

    'メニューのｸﾘｯｸ
    Private Sub MenuDeleteAdr_Click(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf SourceControl Is TextBox Then
            SourceControl.Text = ""
        ElseIf TypeOf SourceControl Is ListView Then
            Dim lv As ListView = CType(SourceControl, ListView)
            ' Selected rows are copied out first, because removing from lv.Items changes
            ' SelectedItems while it is being walked.
            Dim item As New List(Of ListViewItem)
            For i As Integer = 0 To lv.SelectedItems.Count - 1
                item.Add(lv.SelectedItems(i))
            Next
            For i As Integer = 0 To item.Count - 1
                lv.Items.Remove(item(i))
            Next
        End If
    End Sub

    'メール送信先アドレスのキーダウン
    Private Sub TextAdr_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Delete Then
            ' The Delete key reuses the menu click path by setting SourceControl first. The click
            ' handler does not use its arguments, so Nothing is passed.
            SourceControl = CType(sender, Control)
            MenuDeleteAdr_Click(Nothing, Nothing)
        End If
    End Sub

#Region "実行シーケンスの項目をD&D"

    ''' <summary>
    ''' A drag is armed only on a left click over a node that carries a Tag, because MouseMove later
    ''' casts that Tag to ClassMeasMember.
    ''' </summary>
    Private Sub TreeViewMember_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TreeViewMember.MouseDown
        If e.Button = MouseButtons.Left Then
            'クリックされた場所にあるノードの取得
            Dim p As Point = TreeViewMember.PointToClient(New Point(MousePosition.X, MousePosition.Y))
            Dim n As TreeNode = TreeViewMember.GetNodeAt(p)
            If Not (n Is Nothing) Then
                '値がある時のみ記憶
                If Not (n.Tag Is Nothing) Then
                    'ドラッグ開始位置の記憶
                    TreeViewMouseDownPoint = New Point(e.X, e.Y)

                    'ノードを選択する
                    TreeViewMember.SelectedNode = n
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any move without the armed point, the left button or a selected node clears the point, so a
    ''' later move cannot start a stale drag.
    ''' </summary>
    Private Sub TreeViewMember_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TreeViewMember.MouseMove
        'マウスのボタンが押されていない時は処理しない
        If TreeViewMouseDownPoint.IsEmpty Or e.Button <> MouseButtons.Left Or TreeViewMember.SelectedNode Is Nothing Then
            TreeViewMouseDownPoint = Point.Empty
            Exit Sub
        End If

        'ドラッグ開始位置を中心とした Rectangle を取得
        Dim rctip As New Rectangle( _
            TreeViewMouseDownPoint.X - CInt(SystemInformation.DragSize.Width / 2), _
            TreeViewMouseDownPoint.Y - CInt(SystemInformation.DragSize.Height / 2), _
            SystemInformation.DragSize.Width, SystemInformation.DragSize.Height)

        'マウスが Rectangle の外に出たらドラッグ開始
        If Not (rctip.Contains(e.X, e.Y)) Then
            ' The drag starts once the pointer leaves a DragSize box centred on the press point.
            ' With a 4x4 size and a press at (100,50), the box spans x 98–101, so a move to
            ' (102,50) starts it. DoDragDrop returns only when the drop ends, after which the
            ' cursor and the press point are reset.
            TreeViewMember.DoDragDrop(CType(TreeViewMember.SelectedNode.Tag, ClassMeasMember), DragDropEffects.All)
            'ドラッグ終了後はカーソルを既定に戻す
            Cursor.Current = Cursors.Default
            'ドラッグ開始位置をクリアする
            TreeViewMouseDownPoint = Point.Empty
        End If
    End Sub

    ''' <summary>
    ''' Replaces the system drag cursors with the hand cursor for the whole drag.
    ''' </summary>
    Private Sub TreeViewMember_GiveFeedback(ByVal sender As Object, ByVal e As GiveFeedbackEventArgs) Handles TreeViewMember.GiveFeedback
        '既定のドラッグカーソルを無効
        e.UseDefaultCursors = False
        'ドラッグ中のマウスカーソルの設定（ハンドに）
        Cursor.Current = Cursors.Hand
    End Sub

    ''' <summary>
    ''' Escape cancels the drag, so no drop handler runs.
    ''' </summary>
    Private Sub TreeViewMember_QueryContinueDrag(ByVal sender As Object, ByVal e As QueryContinueDragEventArgs) Handles TreeViewMember.QueryContinueDrag
        'ドラッグ動作中にEscapeキーが押された場合の処理
        If e.EscapePressed Then e.Action = DragAction.Cancel
    End Sub

    Private Sub ListViewMember_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListViewMember.DragEnter
        ' Only a ClassMeasMember payload, which TreeViewMember drags send, is accepted as a move.
        If e.Data.GetDataPresent(GetType(ClassMeasMember)) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub ListViewMember_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListViewMember.DragDrop
        'ドラック＆ドロップ受け渡しデータ
        If e.Data.GetDataPresent(GetType(ClassMeasMember)) Then
            ' The dropped member goes to AddMember.
            AddMember(CType(e.Data.GetData(GetType(ClassMeasMember)), ClassMeasMember))
        End If
    End Sub


#End Region

#Region "メールアドレスの項目をD&D"

    ''' <summary>
    ''' Arms an address drag from a left click on a row and selects that row, adding it to any
    ''' existing selection.
    ''' </summary>
    Private Sub ListViewAdr_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ListViewAdr.MouseDown
        If e.Button = MouseButtons.Left Then
            'クリックされた場所にあるアイテムの取得
            Dim pl As Drawing.Point = ListViewAdr.PointToClient(New Point(MousePosition.X, MousePosition.Y))
            Dim item As ListViewItem = ListViewAdr.GetItemAt(pl.X, pl.Y)
            If Not (item Is Nothing) Then
                'ドラッグ開始位置の記憶
                ListViewMouseDownPoint = New Point(e.X, e.Y)
                'アイテムを選択する
                item.Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the member-tree drag logic, but the payload is the texts of every selected row.
    ''' </summary>
    Private Sub ListViewAdr_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ListViewAdr.MouseMove
        'マウスのボタンが押されていない時は、ドラッグ移動にしない
        If ListViewMouseDownPoint.IsEmpty Or e.Button <> MouseButtons.Left Or ListViewAdr.SelectedItems Is Nothing Then
            ListViewMouseDownPoint = Point.Empty
            Exit Sub
        End If

        'ドラッグ開始位置を中心とした Rectangle を取得
        Dim rctip As New Rectangle( _
            ListViewMouseDownPoint.X - CInt(SystemInformation.DragSize.Width / 2), _
            ListViewMouseDownPoint.Y - CInt(SystemInformation.DragSize.Height / 2), _
            SystemInformation.DragSize.Width, SystemInformation.DragSize.Height)

        'マウスが Rectangle の外に出たらドラッグ開始
        If Not (rctip.Contains(e.X, e.Y)) Then
            ' Addresses are sent as List(Of String), the type that ControlAdr_DragEnter and both
            ' drop handlers test for.
            Dim adrList As New List(Of String)
            With ListViewAdr.SelectedItems
                For i As Integer = 0 To .Count - 1
                    adrList.Add(.Item(i).Text)
                Next
            End With
            ' The list is handed over by reference, and targets only read it.
            ListViewAdr.DoDragDrop(adrList, DragDropEffects.All)
            'ドラッグ終了後はカーソルを既定に戻す
            Cursor.Current = Cursors.Default
            'ドラッグ開始位置をクリアする
            ListViewMouseDownPoint = Point.Empty
        End If
    End Sub

    Private Sub ListViewAdr_GiveFeedback(ByVal sender As Object, ByVal e As GiveFeedbackEventArgs) Handles ListViewAdr.GiveFeedback
        '既定のドラッグカーソルを無効
        e.UseDefaultCursors = False
        'ドラッグ中のマウスカーソルの設定（ハンドに）
        Cursor.Current = Cursors.Hand
    End Sub

    Private Sub ListViewAdr_QueryContinueDrag(ByVal sender As Object, ByVal e As QueryContinueDragEventArgs) Handles ListViewAdr.QueryContinueDrag
        'ドラッグ動作中にEscapeキーが押された場合の処理
        If e.EscapePressed Then e.Action = DragAction.Cancel
    End Sub

    Private Sub ControlAdr_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs)
        ' Only the address list payload shows a move effect. Anything else is refused.
        If e.Data.GetDataPresent(GetType(List(Of String))) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' For each dropped address, an address already in a connect-mail box shows a message and is
    ''' skipped, and otherwise the first empty box receives it. With boxes "a","","" and a drop of
    ''' a,b,c,d, "a" is reported, b and c fill boxes 2 and 3, and d reports that no box is free.
    ''' </summary>
    Private Sub TextConnectMail_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs)

        'ドラック＆ドロップ受け渡しデータ
        If e.Data.GetDataPresent(GetType(List(Of String))) Then
            Dim adrList As List(Of String) = CType(e.Data.GetData(GetType(List(Of String))), List(Of String))
            For Each sAdr As String In adrList
                Dim fDone As Boolean = False
                '既に登録されているメールアドレスならエラー
                For Each t As TextBox In TextConnectMail
                    If sAdr = t.Text Then
                        MsgBox(sAdr & My.Resources.FormMail_Res.Res_AdrDragDropError, MsgBoxStyle.Information)
                        fDone = True
                        Exit For
                    End If
                Next
                If fDone Then Continue For
                '空いている接続時メール報知のテキストボックスを検索し、なければエラー
                For Each t As TextBox In TextConnectMail
                    If t.Text = "" Then
                        t.Text = sAdr
                        fDone = True
                        Exit For
                    End If
                Next
                If fDone Then Continue For
                ' Once no empty box remains, the rest of the drop is abandoned, while addresses
                ' already placed stay put.
                MsgBox(My.Resources.FormMail_Res.Res_AdrDragDropError1 & vbCrLf & My.Resources.FormMail_Res.Res_AdrDragDropError2, MsgBoxStyle.Information)
                Exit Sub
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds dropped addresses to the current member's send list, skipping duplicates and stopping
    ''' at MAX_SEND_ADR entries. Addresses added before the limit is hit are kept.
    ''' </summary>
    Private Sub ListSendAdr_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs)

        'ドラック＆ドロップ受け渡しデータ
        If e.Data.GetDataPresent(GetType(List(Of String))) Then
            Dim adrList As List(Of String) = CType(e.Data.GetData(GetType(List(Of String))), List(Of String))
            For Each sAdr As String In adrList
                With ListSendAdr
                    Dim fExist As Boolean = False
                    '既に登録されているメールアドレスならエラー
                    For i As Integer = 0 To .Items.Count - 1
                        If sAdr = .Items(i).Text Then
                            MsgBox(sAdr & My.Resources.FormMail_Res.Res_AdrDragDropError, MsgBoxStyle.Information)
                            fExist = True
                            Exit For
                        End If
                    Next
                    If Not fExist Then
                        '最大個数なら
                        If .Items.Count >= MAX_SEND_ADR Then
                            ' The limit check comes after the duplicate check, so a duplicate
                            ' never triggers the full-list message.
                            MsgBox(My.Resources.FormMail_Res.Res_AdrDragDropError1 & vbCrLf & My.Resources.FormMail_Res.Res_AdrDragDropError2, MsgBoxStyle.Information)
                            Exit Sub
                        End If
                        .Items.Add(sAdr)
                    End If
                End With
            Next
        End If
    End Sub

#End Region

    Private Sub RadioAuth_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioAuthOff.CheckedChanged, _
        RadioAuthSmtp.CheckedChanged, RadioAuthPopBefore.CheckedChanged
        ' The user/password panel is enabled for any authentication other than off. The POP panel
        ' is enabled only for POP-before-SMTP.
        PanelUserPassword.Enabled = (Not RadioAuthOff.Checked)
        PanelPop.Enabled = RadioAuthPopBefore.Checked
    End Sub

    '設定を保存する
    Private Function SaveSetting() As Boolean

        '************************************************************************************
        'メール通信報知
        '************************************************************************************

        'メンバーの表示詳細設定を保存
        If Not (DispItem Is Nothing) Then
            ' The shown member is validated and saved first so the per-member list reflects the
            ' panel. On failure its row is reselected and focused, and the save still runs with
            ' the dedicated line already cleared by CheckMember.
            Dim fCheck As Boolean = CheckMember(DispItem)
            If fCheck = False Then
                TabControl1.SelectedTab = TabPage2
                DispItem.Selected = True
                DispItem.Focused = True
            End If
            ' DispMember refreshes the row so its columns match the saved values before the method
            ' returns.
            SaveMember(CType(DispItem.Tag, ClassMailMemberSetting))
            DispMember(DispItem)

            If fCheck = False Then
                Return False
            End If
        End If

        '接続時メール報知の送信先アドレス
        Dim TempAdrList As New List(Of String)
        ' The connect-mail list passed to ComModule is taken from every row of ListViewAdr, not
        ' from the text boxes.
        TempAdrList.Clear()
        For Each Item As ListViewItem In ListViewAdr.Items
            TempAdrList.Add(Item.Text)
        Next

        'メール送信のIPアドレスリスト
        If MakeAdrListForSend() = False Then
            Return False
        End If

        ' SaveMailStandard must follow MakeAdrListForSend because it reads SendAdrList's count to
        ' decide whether mail is configured at all.
        If SaveMailStandard() = False Then Return False

        '詳細設定に共通設定を転送する
        With MailSetting
            ' The interval and offset are set on MailSetting by SaveMailStandard, then copied to
            ' every member here before the settings are sent.
            For Each MailMember As ClassMailMemberSetting In MailMemberList
                MailMember.DataMailInterval = .DataMailInterval
                MailMember.DataMailOffset = .DataMailOffset
            Next
        End With

        'メール通信報知
        ComModule.SetMailSetting(TempAdrList, MailSetting, MailMemberList, ControlGateway.ToString)

        Return True
    End Function

    'メール送信のIPアドレスリスト
    Private Function MakeAdrListForSend() As Boolean
        ' Builds the de-duplicated union of all recipients, connect-mail boxes first and then each
        ' member's list. For example, boxes a,b with members [b,c] and [c] give a,b,c.
        SendAdrList.Clear()

        '接続時メール報知の受信先アドレスリスト（終了通知はないため追加しない）
        For Each t As TextBox In TextConnectMail
            If t.Text = "" Then Continue For
            If SearchSendAdrListIndex(t.Text) <> -1 Then Continue For
            SendAdrList.Add(t.Text)
        Next

        '測定端末の送信先アドレスリスト
        For Each tm As ClassMailMemberSetting In MailMemberList
            For Each sAdr As String In tm.MailAdrList
                If sAdr = "" Then Continue For
                If SearchSendAdrListIndex(sAdr) <> -1 Then Continue For
                SendAdrList.Add(sAdr)
            Next
        Next

        ' The limit applies to the combined distinct count, so members that are each under
        ' MAX_SEND_ADR can still exceed it together.
        If SendAdrList.Count > MAX_SEND_ADR Then
            MsgBox(My.Resources.FormMail_Res.Res_AdrListForSendError1 & vbCrLf & String.Format(My.Resources.FormMail_Res.Res_AdrListForSendError2, MAX_SEND_ADR.ToString), MsgBoxStyle.OkOnly)
            Return False
        End If

        Return True
    End Function

    'メール送信のIPアドレスリストから指定されたアドレスを探してインデックスを返す
    Private Function SearchSendAdrListIndex(ByVal Adr As String) As Integer
        ' Linear scan with plain string equality. It returns -1 when the address is absent.
        For i As Integer = 0 To SendAdrList.Count - 1
            If SendAdrList(i) = Adr Then Return i
        Next
        Return -1
    End Function

    'メール通信報知の共通設定を保存する
    Private Function SaveMailStandard() As Boolean
        ' MailSetting is reset first. With no recipients and no SMTP server, mail counts as unused
        ' and the reset settings are kept.
        MailSetting.Init()
        If SendAdrList.Count = 0 And TextSmtpServer.Text = "" Then Return True

        Dim fMakeIp As Boolean = False

        ' Once any recipient exists, the SMTP server, sender address and, when authentication is
        ' on, the user, password and POP server become mandatory. Checks run in this order and
        ' stop at the first failure.
        If TextSmtpServer.Text = "" Then
            ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError1, TextSmtpServer)
            Return False
        Else
            If ModuleString.CheckIpAddressString(TextSmtpServer.Text) = False Then
                ' fMakeIp records that a server was entered as something other than an IP address
                ' string, and it decides the flag passed to the DNS check below.
                fMakeIp = True
            End If
        End If

        If TextMailAdr2353.Text = "" Then
            ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError2, TextMailAdr2353)
            Return False
        End If

        If RadioAuthOff.Checked = False Then
            If TextUserName.Text = "" Then
                ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError4, TextUserName)
                Return False
            End If
            If TextPassword.Text = "" Then
                ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError5, TextPassword)
                Return False
            End If
            If RadioAuthPopBefore.Checked Then
                If TextPopServer.Text = "" Then
                    ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError3, TextPopServer)
                    Return False
                Else
                    If ModuleString.CheckIpAddressString(TextPopServer.Text) = False Then
                        fMakeIp = True
                    End If
                End If
            End If
        End If

        ' The DNS control is checked with False when the SMTP or POP server is not an IP address
        ' string, and with True otherwise.
        If ControlDNS.CheckValue(Not fMakeIp) = False Then
            ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError6, ControlDNS)
            Return False
        End If

        ' The title limit counts bytes via StrLenB, so 20 single-byte characters plus 2
        ' double-byte ones (24) fail.
        If StrLenB(TextMailTitle.Text) > 23 Then
            ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError7, TextMailTitle)
            Return False
        End If

        If ControlGateway.CheckValue(True) = False Then
            ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError8, ControlGateway)
            Return False
        End If

        ' An empty gateway passes CheckValue(True) but still needs the user's Yes to continue.
        If ControlGateway.ToString() = "" Then
            If MsgBox(My.Resources.FormMail_Res.Res_MailStandardError9 & vbCrLf & My.Resources.FormMail_Res.Res_MailStandardError10, MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                Return False
            End If
        End If

        '************************************************************************************
        '内部データに出力
        '************************************************************************************
        With MailSetting
            .SmtpServer = TextSmtpServer.Text
            .SmtpPortNo = CInt(NumSmtpPortNo.Value)

            .MailAdr2353 = TextMailAdr2353.Text
            .MailTitle = TextMailTitle.Text
            .DNSServer = ControlDNS.ToString

            ' AuthType becomes the index of the checked entry in RadioAuth. Credentials are stored
            ' only for a non-zero index, and POP settings only for index 2.
            For i As Integer = 0 To RadioAuth.GetUpperBound(0)
                If RadioAuth(i).Checked Then
                    .AuthType = i
                    Exit For
                End If
            Next
            If .AuthType <> 0 Then
                .UserName = TextUserName.Text
                .Password = TextPassword.Text
            End If
            If .AuthType = 2 Then
                .PopServer = TextPopServer.Text
                .PopPortNo = CInt(NumPopPortNo.Value)
            End If

            ' Connect-mail addresses are cleared and then packed to the front: boxes "", "a", "",
            ' "b" give "a", "b" followed by empty slots.
            For i As Integer = 0 To .ConnectMailAdrList.GetUpperBound(0)
                .ConnectMailAdrList(i) = ""
            Next

            Dim n As Integer = 0
            For Each t As TextBox In TextConnectMail
                If t.Text = "" Then Continue For
                .ConnectMailAdrList(n) = t.Text
                n += 1
            Next

            ' The interval comes from the combo's SelectedValue and the offset from OffsetMinute.
            .DataMailInterval = CInt(ComboInterval.SelectedValue)
            .DataMailOffset = OffsetMinute
        End With

        Return True
    End Function

    'メール通信報知の共通設定の過程でエラーが発生した時のメッセージ
    Private Sub ErrorMailStandard(ByVal ErrMsg As String, ByVal c As Control)
        ' Every common-setting error switches to the first tab, shows the message, and puts focus
        ' on the offending control. Text boxes also go through ModuleString.FocusTextBox.
        TabControl1.SelectedTab = TabPage1
        MsgBox(ErrMsg, MsgBoxStyle.Exclamation)
        c.Focus()
        If TypeOf c Is TextBox Then
            ModuleString.FocusTextBox(CType(c, TextBox))
        End If
    End Sub

    '文字列の長さをバイト単位で返す
    Private Function StrLenB(ByVal s As String) As Integer
        ' Counts one byte per character whose Asc code lies in 0–255 and two bytes otherwise. For
        ' example, "AB" followed by one character whose Asc value falls outside that range gives
        ' 4.
        StrLenB = 0
        For n As Integer = 0 To s.Length - 1
            Dim char_code As Integer = Asc(s(n))
            If (char_code >= 0 And char_code <= 255) = True Then
                StrLenB += 1
            Else
                StrLenB += 2
            End If
        Next

    End Function

End Class
