' Edits a communication module's mail settings, sends them to the module, and can ask the module
' to send a test mail. The constructor reads the current settings and alarm entries through
' ComModule. It drops alarms whose measurement member cannot be found, pads the alarm list to 80
' entries and fills the controls. On OK, SaveSetting checks the alarm tab and the standard tab and
' writes everything back into MailSetting and ComModule. ClassSend then sends the settings on a
' worker thread and reports back on the main thread through SendCompleted. While a send or test
' runs, ControlEnabled disables the form and blocks closing.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.Class235x
Imports Brilavel.SmartSite.MainObject.Module235x
Imports Brilavel.SmartSite.MainObject.ClassComModule
Imports Brilavel.SmartSite.LibForm


Friend Class FormMail2

    ''' <summary>
    ''' One combo box row: Text is shown and IntervalMin is the bound value. InitDataMailControl
    ''' binds these property names as strings, so renaming them breaks the combo.
    ''' </summary>
    Private Class ClassMailInterval
        Sub New(ByVal t As String, ByVal i As Integer)
            Me.Text = t
            Me.IntervalMin = i
        End Sub
        Property Text As String
        Property IntervalMin As Integer
    End Class

    ''' <summary>
    ''' Source of all settings and the link used to send them. It is set once in the constructor and
    ''' used by the worker threads as well.
    ''' </summary>
    Private ComModule As Brilavel.SmartSite.MainObject.Class235x
    ''' <summary>
    ''' Filled by GetMailSetting in the constructor. LoadSetting reads it, and SaveMailStandard
    ''' calls Init on it and refills it before it is sent.
    ''' </summary>
    Private MailSetting As ClassMailSetting = Nothing
    ''' <summary>
    ''' Alarm entries shown in Control2300Mail1. After the constructor it always holds at least 80
    ''' entries.
    ''' </summary>
    Private AlarmList As New List(Of ClassMailMemberSetting)

    Private Shared Res_MailAdrError As String = "メールアドレスの書式がエラーです"
    Private Shared Res_DNS1 As String = "SNTPサーバを名前で設定する場合は、DNSサーバを設定する必要があります" & vbCrLf & "(MAPエディターで設定する必要があります)"


    ''' <summary>
    ''' Parallel to IntervalText: entry i of one matches entry i of the other, so both must keep the
    ''' same length and order. Index 0 (1440 minutes, one day) is the fallback when a stored
    ''' interval is not in the list.
    ''' </summary>
    Private Shared IntervalMin() As Integer = {1440, 720, 360, 240, 120, 60, 30, 20, 15, 10, 5, 1}
    Private Shared IntervalText() As String = {My.Resources.FormMail_Res.Res_1day, My.Resources.FormMail_Res.Res_12Hour, My.Resources.FormMail_Res.Res_6Hour, My.Resources.FormMail_Res.Res_4Hour, My.Resources.FormMail_Res.Res_2Hour, My.Resources.FormMail_Res.Res_1Hour, My.Resources.FormMail_Res.Res_30Minute, My.Resources.FormMail_Res.Res_20Minute, My.Resources.FormMail_Res.Res_15Minute, My.Resources.FormMail_Res.Res_10Minute, My.Resources.FormMail_Res.Res_5Minute, My.Resources.FormMail_Res.Res_1Minute}

    ''' <summary>
    ''' Order matters here. InitSendAdrControl and the RadioAuth line build the arrays that
    ''' LoadSetting indexes. InitDataMailControl binds the combo before LoadSetting selects the
    ''' stored interval.
    ''' </summary>
    Sub New(ByVal a_ComModule As Class235x _
      , Optional ByVal aInMapEditor As Boolean = False)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Call ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        Call ModuleFormTool.DefaultFontSetting(Me)

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        InitResources()

        '/// はじめの表示
        Dim MailAdrList As New List(Of String)
        Dim MailSettingTemp As New List(Of ClassMailMemberSetting)
        InMapEditor = aInMapEditor              'MAPエディターから呼ばれたのか

        '// 通信処理
        ComModule = a_ComModule
        ' Fills the address list, MailSetting and the raw alarm entries.
        ComModule.GetMailSetting(MailAdrList, MailSetting, MailSettingTemp)
        '/// 設定の表示

        '//  見つからない測定機能を個数セットアップ
        Dim NotFoundAlarmList As New List(Of ClassMailMemberSetting)
        ' Each entry is looked up against the current module setup; an entry whose member no
        ' longer exists gets Nothing here.
        For i As Integer = 0 To MailSettingTemp.Count - 1
            MailSettingTemp(i).MeasMemberTemp = ComModule.GetMailMember(MailSettingTemp(i))
            If MailSettingTemp(i).MeasMemberTemp Is Nothing Then
                NotFoundAlarmList.Add(MailSettingTemp(i))
            End If
        Next

        ' Removal happens in a second pass, so the first loop's indices do not shift while it
        ' runs.
        For i As Integer = 0 To NotFoundAlarmList.Count - 1
            MailSettingTemp.Remove(NotFoundAlarmList(i))
        Next

        For Each v In MailSettingTemp

            AlarmList.Add(v)
        Next

        '// 足りない分の測定機能を個数セットアップ
        For i As Integer = AlarmList.Count To 79
            AlarmList.Add(New ClassMailMemberSetting())
        Next

        '// 送信先メールアドレスのコントロールの初期化
        InitSendAdrControl()

        '// メールデータコントロールセットアップ
        InitDataMailControl()

        ' Index order fixes the AuthType code: 0 is no authentication, 1 is SMTP authentication, 2
        ' is POP before SMTP. LoadSetting and SaveMailStandard both rely on it.
        Me.RadioAuth = New RadioButton() {Me.RadioAuthOff, Me.RadioAuthSmtp, Me.RadioAuthPopBefore}

        '/// 表示データ作成
        '// メールの基本設定 (設定保存)
        LoadSetting(MailAdrList)

        '// アラームの設定
        Control2300Mail1.LoadSetting(ComModule, AlarmList)
    End Sub

    ''' <summary>
    ''' True only while ControlEnabled has the form disabled for a transfer; FormClosing cancels any
    ''' close until then.
    ''' </summary>
    Private DisableFormClose As Boolean

    Private Sub FormMail_FormClosing(ByVal sender As Object _
      , ByVal e As System.Windows.Forms.FormClosingEventArgs) _
      Handles Me.FormClosing

        If Me.DisableFormClose Then
            e.Cancel = True
        End If
    End Sub

    Private InMapEditor As Boolean      'MAPエディターから呼ばれたのか 

    Private Sub InitSendAdrControl()

        ' Each of the four address boxes accepts drops from ListViewAdr, gets its own context menu
        ' with one delete item, and clears itself on the Delete key.
        Me.TextConnectMail = New TextBox() {Me.TextConAdr1, Me.TextConAdr2 _
            , Me.TextConAdr3, Me.TextConAdr4}
        For Each TextBoxTemp In Me.TextConnectMail
            AddHandler TextBoxTemp.DragEnter, AddressOf Me.ControlAdr_DragEnter
            AddHandler TextBoxTemp.DragDrop, AddressOf Me.TextConnectMail_DragDrop
            Dim cm As New ContextMenu()
            TextBoxTemp.ContextMenu = cm
            ' The popup records which box opened the menu, so the shared click handler knows what
            ' to clear.
            AddHandler cm.Popup, AddressOf ContextDeleteAdr_Popup
            AddHandler cm.MenuItems.Add(My.Resources.FormMail_Res.Res_Delete).Click, AddressOf MenuDeleteAdr_Click

            AddHandler TextBoxTemp.KeyDown, AddressOf TextAdr_KeyDown
        Next
    End Sub

    'メールの基本設定 (設定保存)
    Private Sub LoadSetting(ByVal MailAdrList As List(Of String))

        ' Reads MailSetting, so GetMailSetting must have set it first.
        With Me.MailSetting
            Me.TextSmtpServer.Text = .SmtpServer
            Me.NumSmtpPortNo.Value = .SmtpPortNo
            Me.TextMailAdr2353.Text = .MailAdr2353
            Me.TextMailTitle.Text = .MailTitle

            Me.ControlDNS.Init(.DNSServer)

            Me.ControlGateway.Init(Me.ComModule.Gateway)

            ' An AuthType outside 0 to 2 throws on the array index. The error is swallowed and the
            ' designer's default radio button stays checked.
            Try
                Me.RadioAuth(.AuthType).Checked = True
            Catch ex As Exception
                'データが異常です。デフォルト値に戻ります
            End Try
            Me.TextPopServer.Text = .PopServer
            Me.NumPopPortNo.Value = .PopPortNo
            Me.TextUserName.Text = .UserName
            Me.TextPassword.Text = .Password

            '// 送信先メールアドレスのテキストボックス
            For i As Integer = 0 To .ConnectMailAdrList.GetUpperBound(0)
                Me.TextConnectMail(i).Text = .ConnectMailAdrList(i)
            Next
            Me.ComboInterval.SelectedValue = .DataMailInterval
            ' A stored interval that matches no entry leaves SelectedIndex at -1; the first entry,
            ' one day, is used then.
            If Me.ComboInterval.SelectedIndex = -1 Then Me.ComboInterval.SelectedIndex = 0
            ' Must come after the interval line. Choosing an interval resets the offset to 0 and
            ' sets the picker's maximum, so an earlier assignment would be lost or rejected.
            Me.OffsetMinute = .DataMailOffset
        End With

        For Each s In MailAdrList
            '// リストを追加
            ListViewAdr.Items.Add(s)
        Next
    End Sub

    Private Sub InitDataMailControl()

        '// コンボボックス初期化
        ' Create and bind the list.
        Dim a As New List(Of ClassMailInterval)
        ' Builds 12 rows by pairing the two arrays by index.
        For i As Integer = 0 To IntervalText.GetUpperBound(0)
            a.Add(New ClassMailInterval(IntervalText(i), IntervalMin(i)))
        Next

        ' DisplayMember and ValueMember are set before DataSource, so the binding uses them from
        ' the first item.
        With Me.ComboInterval
            .DisplayMember = "Text"
            .ValueMember = "IntervalMin"

            .DataSource = a
        End With

    End Sub

    ''' <summary>
    ''' Offset within the chosen interval, in minutes, kept in the time part of DtOffset. The date
    ''' part is a fixed 1 January 2000 on every write.
    ''' </summary>
    Private Property OffsetMinute As Integer
        Get
            With Me.DtOffset
                Dim a As Date = .Value
                ' Converts the picker time back to minutes: 01:30 gives 1*60+30 = 90.
                OffsetMinute = a.Hour * 60 + a.Minute
            End With
        End Get
        Set(value As Integer)
            '// データ送信: セットアップ
            Try
                ' Splits minutes into hours and minutes: 90 becomes 01:30. A value of 1440 or more
                ' gives an hour of 24 or more and throws. A time past the picker's MaxDate also
                ' throws. Both cases show the message and leave the picker unchanged.
                Me.DtOffset.Value = New Date(2000, 1, 1, value \ 60, value Mod 60, 0)
            Catch ex As Exception
                ModuleSystem.AppMsgBox("Value is too big!")
            End Try
        End Set
    End Property

    '// データ送信: セットアップ

    Private Sub ComboInterval_SelectedIndexChanged(ByVal sender As Object _
      , ByVal e As System.EventArgs) _
      Handles ComboInterval.SelectedIndexChanged

        ' Limits the offset to less than one interval. For 60 minutes MinTemp is 59, so the
        ' maximum is 00:59. For 1440 it is 23:59. For 1 it is 00:00, so only zero is allowed.
        With Me.ComboInterval
            If .SelectedItem IsNot Nothing Then
                Dim MinTemp As Integer = CInt(.SelectedValue)
                MinTemp = MinTemp - 1
                Me.DtOffset.MaxDate = New Date(2000, 1, 1, MinTemp \ 60, MinTemp Mod 60, 0)

                ' Reset to 0 because the old offset may exceed the new maximum.
                Me.OffsetMinute = 0
            End If
        End With
    End Sub

    '@送信先メールアドレス
    '@共通メソッド
    Private Sub AddMailAdr(ByVal s As String)
        Me.ListViewAdr.Items.Add(s)
    End Sub
    ''' <summary>
    ''' Removes every item in the passed selection from its list view.
    ''' </summary>
    Private Sub RemoveMailAdr(ByVal Items As ListView.SelectedListViewItemCollection)
        For Each v As ListViewItem In Items
            v.Remove()
        Next
    End Sub

    '@メニューボタン

    Private Sub CmdAddMailAdr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAddMailAdr.Click
        Dim s As String = ""
        ' Asks again, with the last input as default, until the address passes the format check
        ' and is at most 50 characters. An empty answer, which Cancel also returns, leaves without
        ' adding.
        Do
            s = InputBox(My.Resources.FormMail_Res.Res_InputMailAdr, , s)
            If s = "" Then Exit Sub

            If Not ModuleString.CheckMailAddressString(s) Then
                ModuleSystem.AppMsgBox(Res_MailAdrError, MsgBoxStyle.Exclamation)
            Else
                If Len(s) > 50 Then
                    ModuleSystem.AppMsgBox(My.Resources.FormMail_Res.Res_AddMailAdrError, MsgBoxStyle.Exclamation)
                Else
                    Exit Do
                End If
            End If
        Loop

        AddMailAdr(s)
    End Sub

    Private Sub CmdDeleteMailAdr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDeleteMailAdr.Click
        Call RemoveMailAdr(Me.ListViewAdr.SelectedItems)
    End Sub

    '@ListViewAdrの操作
    '@キーボード

    Private Sub ListViewAdr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListViewAdr.KeyDown
        If e.KeyCode = Keys.Delete Then
            Call RemoveMailAdr(Me.ListViewAdr.SelectedItems)
        End If
    End Sub

    '@コンテキストメニュー
    Private Sub ContextDelete_Popup(ByVal sender As Object _
      , ByVal e As System.EventArgs)

        ' Enables the single delete item only when the source list view has a selection.
        Dim cm As ContextMenu = CType(sender, ContextMenu)

        If TypeOf (cm.SourceControl) Is ListView Then
            Dim lv As ListView = CType(cm.SourceControl, ListView)
            cm.MenuItems(0).Enabled = (lv.SelectedItems.Count > 0)
        End If

    End Sub

    ''' <summary>
    ''' Removes the selected addresses from ListViewAdr.
    ''' </summary>
    Private Sub MenuDeleteListViewAdr_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call Me.RemoveMailAdr(Me.ListViewAdr.SelectedItems)
    End Sub

    Private Sub ContextDeleteAdr_Popup(ByVal sender As Object _
      , ByVal e As System.EventArgs)

        ' Stores the control that opened the menu in SourceControl, which MenuDeleteAdr_Click
        ' reads. A text box enables delete when it has text; a list view enables it when an item
        ' is selected.
        Dim cm As ContextMenu = CType(sender, ContextMenu)
        Me.SourceControl = cm.SourceControl

        If TypeOf (Me.SourceControl) Is TextBox Then
            'メニューの有効無効を設定する
            cm.MenuItems(0).Enabled = (Me.SourceControl.Text <> "")
        ElseIf TypeOf (Me.SourceControl) Is ListView Then
            Dim lv As ListView = CType(Me.SourceControl, ListView)
            cm.MenuItems(0).Enabled = (lv.SelectedItems.Count > 0)
        End If
    End Sub
    ''' <summary>
    ''' Control the delete action applies to. ContextDeleteAdr_Popup or TextAdr_KeyDown sets it just
    ''' before MenuDeleteAdr_Click runs.
    ''' </summary>
    Private SourceControl As Control

    ''' <summary>
    ''' Clears a text box, or removes a list view's selected items.
    ''' </summary>
    Private Sub MenuDeleteAdr_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf (SourceControl) Is TextBox Then
            Me.SourceControl.Text = ""
        ElseIf TypeOf (SourceControl) Is ListView Then
            Dim lv As ListView = CType(SourceControl, ListView)
            ' The selection is copied first because removing an item changes lv.SelectedItems
            ' while it is being indexed.
            Dim RemoveItems As New List(Of ListViewItem)
            For i As Integer = 0 To lv.SelectedItems.Count - 1
                RemoveItems.Add(lv.SelectedItems(i))
            Next

            For i As Integer = 0 To RemoveItems.Count - 1
                lv.Items.Remove(RemoveItems(i))
            Next

        End If
    End Sub

    '@TextBoxの操作
    '@キーボード

    Private Sub TextAdr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Points SourceControl at the pressed box and reuses the menu's delete action, so Delete
        ' empties the box.
        If e.KeyCode = Keys.Delete Then
            SourceControl = CType(sender, Control)
            Call MenuDeleteAdr_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The four recipient boxes in screen order; SaveMailStandard keeps this order when it packs
    ''' their text into ConnectMailAdrList.
    ''' </summary>
    Private TextConnectMail As TextBox()

    '@ListViewAdrの操作
    '@マウス Down Move Drop
    Private Sub ListViewAdr_MouseDown(ByVal sender As Object _
      , ByVal e As System.Windows.Forms.MouseEventArgs) _
      Handles ListViewAdr.MouseDown

        ' The hit test uses the current cursor position converted to client coordinates. Only a
        ' press on an item records the start point and selects the item.
        If e.Button = Windows.Forms.MouseButtons.Left Then

            Dim p As Point = Me.ListViewAdr _
              .PointToClient(New Point(Control.MousePosition.X _
              , Control.MousePosition.Y))

            Dim lvi As ListViewItem = Me.ListViewAdr.GetItemAt(p.X, p.Y)

            If lvi IsNot Nothing Then
                'マウスが押されたことを記憶する
                Me.ListViewMouseDownPoint = New Point(e.X, e.Y)

                lvi.Selected = True
            End If
        End If
    End Sub

    Private Sub ListViewAdr_MouseMove(ByVal sender As Object _
      , ByVal e As System.Windows.Forms.MouseEventArgs) _
      Handles ListViewAdr.MouseMove

        ' Leaves and forgets the start point unless the left button is down and a press on an item
        ' was recorded.
        If Me.ListViewMouseDownPoint.IsEmpty Or e.Button <> Windows.Forms.MouseButtons.Left Or Me.ListViewAdr.SelectedItems Is Nothing Then
            '押されていなければ終了
            Me.ListViewMouseDownPoint = Point.Empty
            Exit Sub
        End If

        'システムのDrag Dropしきい値矩形のスクリーン座標を取得
        Dim msdr As New Rectangle(Me.ListViewMouseDownPoint.X - CInt(SystemInformation.DragSize.Width / 2) _
          , Me.ListViewMouseDownPoint.Y - CInt(SystemInformation.DragSize.Height / 2) _
          , SystemInformation.DragSize.Width, SystemInformation.DragSize.Height)

        If msdr.Contains(e.X, e.Y) = False Then
            'ドラッグの開始

            Dim sel As New List(Of String)
            ' Collects the selected item texts as a List(Of String), the only type
            ' ControlAdr_DragEnter accepts. DoDragDrop returns when the drop ends, and its result
            ' is not used, so the addresses stay in ListViewAdr.
            Dim si As ListView.SelectedListViewItemCollection = Me.ListViewAdr.SelectedItems
            For i As Integer = 0 To si.Count - 1
                sel.Add(si.Item(i).Text)
            Next

            'ドラッグ開始
            Me.ListViewAdr.DoDragDrop(sel, DragDropEffects.All)

            'Cursor変更
            Cursor.Current = Cursors.Default

            'マウスが押されていることを忘れる
            Me.ListViewMouseDownPoint = Point.Empty
        End If
    End Sub
    ''' <summary>
    ''' Empty means no press is being tracked. It is set on a press over an item and cleared when a
    ''' drag ends or the button is up.
    ''' </summary>
    Private ListViewMouseDownPoint As Point = Point.Empty

    '@ListViewAdrの操作
    '@マウス Down Move Drop
    '@ListViewAdr_MouseMove
    '@ドラッグ操作中

    Private Sub ListViewAdr_GiveFeedback(ByVal sender As Object _
      , ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) _
      Handles ListViewAdr.GiveFeedback

        ' Replaces the default drag cursor with the hand cursor for the whole drag.
        e.UseDefaultCursors = False
        Cursor.Current = Cursors.Hand
    End Sub

    Private Sub ListViewAdr_QueryContinueDrag(ByVal sender As Object _
      , ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) _
      Handles ListViewAdr.QueryContinueDrag

        ' Esc cancels the drag; otherwise the default action continues.
        If e.EscapePressed = True Then
            'Escがおされたら、ドラッグ中止
            e.Action = DragAction.Cancel
        End If
    End Sub

    '@ListViewAdrの操作
    '@マウス Down Move Drop

    '//TextConAdr.Drop受付
    Private Sub ControlAdr_DragEnter(ByVal sender As Object _
      , ByVal e As System.Windows.Forms.DragEventArgs)

        ' Only a List(Of String), as produced by dragging from ListViewAdr, can be dropped. Move
        ' is shown, but the source list is not changed.
        If e.Data.GetDataPresent(GetType(List(Of String))) Then
            'string型の時は、ドロップを許可する
            e.Effect = DragDropEffects.Move
        Else
            'string型以外の時は、ドロップを許可しない
            e.Effect = DragDropEffects.None
        End If
    End Sub

    '//TextConAdr.Drop処理
    Private Sub TextConnectMail_DragDrop(ByVal sender As Object _
      , ByVal e As System.Windows.Forms.DragEventArgs)

        ' Each dropped address goes into the first empty box unless some box already holds it.
        ' With boxes "a", "", "b", "" and a drop of "c", "d", "e", c fills box 2 and d fills box
        ' 4. Then e shows the full message and ends the handler, while c and d stay.
        If e.Data.GetDataPresent(GetType(List(Of String))) Then
            Dim s As List(Of String) = CType(e.Data.GetData(GetType(List(Of String))), List(Of String))

            For Each str As String In s
                '//同じメールアドレスがあったかを検索
                For Each c In Me.TextConnectMail
                    If str = c.Text Then
                        ModuleSystem.AppMsgBox(str + My.Resources.FormMail_Res.Res_AdrDragDropError, MsgBoxStyle.Information)
                        GoTo NextAddress
                    End If
                Next
                '//同じメールアドレスがなければ、空へセット
                For Each c In Me.TextConnectMail
                    If c.Text = "" Then
                        c.Text = str
                        GoTo NextAddress
                    End If
                Next
                '//空が見つからなかったらエラー
                ModuleSystem.AppMsgBox(My.Resources.FormMail_Res.Res_AdrDragDropError1 + vbCrLf + My.Resources.FormMail_Res.Res_AdrDragDropError2, MsgBoxStyle.Information)
                Exit Sub
NextAddress:
            Next
        End If

    End Sub

    ''' <summary>
    ''' Authentication radio buttons in AuthType order, built in the constructor.
    ''' </summary>
    Private RadioAuth() As RadioButton

    Private Sub RadioAuth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
      Handles RadioAuthOff.CheckedChanged, RadioAuthSmtp.CheckedChanged, RadioAuthPopBefore.CheckedChanged

        ' User name and password apply to both authentication types; the POP panel applies only to
        ' POP before SMTP.
        Me.PanelUserPassword.Enabled = Not Me.RadioAuthOff.Checked
        Me.PanelPop.Enabled = Me.RadioAuthPopBefore.Checked
    End Sub

    '//設定保存のOK送信
    Private Function SaveSetting() As Boolean
        '// アラーム内容セットアップ
        If Not Me.Control2300Mail1.CheckSetting Then
            Return False
        End If

        ' Only entries that have a measurement member are saved.
        Dim NotNullList As New List(Of ClassMailMemberSetting)
        '// 測定によるアラーム内容抽出
        For Each v As ClassMailMemberSetting In Me.AlarmList
            If v.MeasMemberTemp IsNot Nothing Then
                NotNullList.Add(v)

                '// 最適模索のキャッシュ
                With v.MeasMemberTemp.Parent
                    ' Copies the member's module ID, module type and member index into the entry
                    ' before saving. The parent is cast to Class2300MeasModule to read
                    ' MonitorClassID.
                    v.ModuleID = .ModuleID
                    v.ModuleType = .ModuleType
                    v.MemberIndex = v.MeasMemberTemp.MeasMemberIndex
                    v.MonitorClassID = CType(v.MeasMemberTemp.Parent, Class2300MeasModule).MonitorClassID
                End With
            End If
        Next


        '//メールアドレスリストを作成
        Dim fMailSend As Boolean = False
        ' The saved address list is the list view's addresses plus each alarm address not yet in
        ' it. A list "a" with alarms using "a" and "b" gives "a", "b".
        Dim MailAdrList As New List(Of String)
        MailAdrList.Clear()
        For Each Item As ListViewItem In Me.ListViewAdr.Items
            MailAdrList.Add(Item.Text)
        Next

        '//お使いのメールサーバの1通の最大送信通数：20通 を越えていないか
        For Each v As ClassMailMemberSetting In NotNullList
            If v.MeasMemberTemp IsNot Nothing Then
                '/メールアドレス：全部=存在しないが一部分を取得して、なおかつその一部分が存在しているか
                '// 存在している場合は、データメールにも送信
                For i As Integer = 0 To v.MailAdrList.Count - 1
                    If Not ModuleString.IsNullOrEmpty(v.MailAdrList(i)) Then
                        ' Any non-empty alarm address means mail will be sent. SaveMailStandard
                        ' then requires the SMTP settings instead of accepting an empty server.
                        fMailSend = True
                        If MailAdrList.IndexOf(v.MailAdrList(i)) < 0 Then
                            MailAdrList.Add(v.MailAdrList(i))
                        End If
                    End If
                Next
            End If
        Next


        '// メール基本設定の変数セットアップとエラーチェック
        If Not SaveMailStandard(fMailSend) Then
            Return False
        End If
        ' When MakeAdrListForSend returns Nothing, the save stops with a message naming a limit of
        ' 20, before anything reaches SetMailSetting.
        If Me.ComModule.MakeAdrListForSend(Me.MailSetting, NotNullList) Is Nothing Then
            ModuleSystem.AppMsgBox(My.Resources.FormMail_Res.Res_AdrListForSendError1 _
              + vbCrLf _
              + String.Format(My.Resources.FormMail_Res.Res_AdrListForSendError2, (20).ToString))
            Return False
        End If

        ' Reached only after every check has passed.
        Me.ComModule.SetMailSetting(MailAdrList, Me.MailSetting, NotNullList, Me.ControlGateway.ToString)

        Return True
    End Function

    Private Function SaveMailStandard(ByVal fMailSend As Boolean) As Boolean
        ' Init runs before any check. When no alarm sends mail and the SMTP server is empty, the
        ' early return leaves MailSetting as Init left it.
        Me.MailSetting.Init()
        If Not fMailSend Then
            If ModuleString.IsNullOrEmpty(Me.TextSmtpServer.Text) Then
                Return True
            End If
        End If

        Dim fNeedDNSServer As Boolean = False
        If Me.TextSmtpServer.Text = "" Then
            Me.ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError1 _
              , Me.TextSmtpServer)
            'gサーバーアドレス
            Return False

        Else
            ' A server given as a name rather than an IP address means a DNS server is needed.
            If Not ModuleString.CheckIpAddress(Me.TextSmtpServer.Text, False) Then
                fNeedDNSServer = True
            End If
        End If

        If Me.TextMailAdr2353.Text = "" Then
            Me.ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError2 _
              , Me.TextMailAdr2353)
            'g自局メールアドレス
            Return False
        End If

        ' Credentials are checked for both authentication types; the POP server is checked only
        ' for POP before SMTP.
        If Not Me.RadioAuthOff.Checked Then
            If Me.TextUserName.Text = "" Then
                Me.ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError4 _
                  , Me.TextUserName)
                'gユーザー名
                Return False
            End If
            If Me.TextPassword.Text = "" Then
                Me.ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError5 _
                  , Me.TextPassword)
                'gパスワード
                Return False
            End If
            If Me.RadioAuthPopBefore.Checked Then
                If Me.TextPopServer.Text = "" Then
                    Me.ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError3 _
                  , Me.TextPopServer)
                    'gPOPサーバーアドレス
                    Return False
                End If
                If Not ModuleString.CheckIpAddress(Me.TextPopServer.Text, False) Then
                    fNeedDNSServer = True
                End If
            End If
        End If

        ' The first argument is True only when every server checked above is an IP address, so the
        ' DNS check depends on the server entries.
        If Not Me.ControlDNS.CheckValue(Not fNeedDNSServer, False, Nothing) Then
            Me.ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError6 _
              , Me.ControlDNS)
            'gDNS
            Return False
        End If

        ' StrLenB counts single-byte characters as 1 and others as 2. The title may therefore be
        ' 23 single-byte characters, or 11 double-byte ones plus one single-byte.
        If StrLenB(Me.TextMailTitle.Text) > 23 Then
            Me.ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError7 _
              , Me.TextMailTitle)
            'gメールタイトル
            Return False
        End If

        ' An invalid gateway stops the save; an empty one needs the user's Yes to continue.
        If Not Me.ControlGateway.CheckValue(True, False, Nothing) Then
            Me.ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError8 _
              , Me.ControlGateway)
            'gGateway
            Return False
        ElseIf Me.ControlGateway.ToString = "" Then
            If ModuleSystem.AppMsgBox(My.Resources.FormMail_Res.Res_MailStandardError9 _
                                      + vbCrLf _
                                      + My.Resources.FormMail_Res.Res_MailStandardError10 _
                                      , MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                Return False
            End If

        End If

        '//共通セットアップ
        With Me.MailSetting
            .SmtpServer = Me.TextSmtpServer.Text
            .SmtpPortNo = CInt(Me.NumSmtpPortNo.Value)
            .MailAdr2353 = Me.TextMailAdr2353.Text
            .MailTitle = Me.TextMailTitle.Text

            .DNSServer = Me.ControlDNS.ToString
            ' AuthType becomes the index of the checked radio button in RadioAuth.
            For i As Integer = 0 To Me.RadioAuth.GetUpperBound(0)
                If Me.RadioAuth(i).Checked Then
                    .AuthType = i
                    Exit For
                End If
            Next
            ' Credentials are copied only when authentication is on, and the POP settings only for
            ' type 2. Otherwise those fields keep what Init left.
            If .AuthType <> 0 Then
                .UserName = Me.TextUserName.Text
                .Password = Me.TextPassword.Text
            End If
            If .AuthType = 2 Then
                .PopServer = Me.TextPopServer.Text
                .PopPortNo = CInt(Me.NumPopPortNo.Value)
            End If

            '// 送信先メールアドレス配列を空にする
            For i As Integer = 0 To .ConnectMailAdrList.GetUpperBound(0)
                .ConnectMailAdrList(i) = ""
            Next
            '// 送信先メールアドレス配列設定
            Dim idx As Integer = 0
            For Each c As TextBox In Me.TextConnectMail
                If c.Text <> "" Then
                    .ConnectMailAdrList(idx) = c.Text
                    idx = idx + 1
                End If
            Next

            '//データ送信設定
            .DataMailInterval = CInt(Me.ComboInterval.SelectedValue)
            ' The interval is the combo's bound IntervalMin value and the offset is in minutes, so
            ' 01:30 saves 90.
            .DataMailOffset = Me.OffsetMinute
        End With

        Return True
    End Function
    ''' <summary>
    ''' Switches to the standard tab first, so the control is visible when it gets the focus; text
    ''' boxes are also passed to FocusTextBox.
    ''' </summary>
    Private Sub ErrorMailStandard(ByVal ErrMsg As String, ByVal c As Control)
        Me.TabControl1.SelectedTab = Me.TabPageStandard
        ModuleSystem.AppMsgBox(ErrMsg, MsgBoxStyle.Exclamation)
        c.Focus()
        If TypeOf c Is TextBox Then
            ModuleString.FocusTextBox(CType(c, TextBox))
        End If
    End Sub

    ''' <summary>
    ''' Counts characters whose Asc code is 0 to 255 as 1 and any other code as 2. "AB" plus one
    ''' character outside that range gives 4.
    ''' </summary>
    Private Function StrLenB(ByVal s As String) As Integer
        Dim lenTemp As Integer = 0
        For i As Integer = 0 To s.Length - 1
            Dim c As Integer = Asc(s(i))
            If 0 <= c And c <= 255 Then
                lenTemp = lenTemp + 1
            Else
                lenTemp = lenTemp + 2
            End If
        Next
        Return lenTemp
    End Function

    '//キャンセル
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object _
      , ByVal eventArgs As System.EventArgs) _
      Handles CmdCancel.Click

        ' Closes with a Cancel result without saving.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves only when every check passes, then starts the transfer in the background. The controls
    ''' stay disabled until SendCompleted runs.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal eventSender As System.Object _
      , ByVal eventArgs As System.EventArgs) _
      Handles CmdOk.Click

        '//設定保存
        '//設定の保存が可能な場合
        If Me.SaveSetting Then
            '//送信を行う
            Dim s As New ClassSend(Me, Me.ComModule)
            ' SendCompleted removes this handler again.
            AddHandler s.SendCompleted, AddressOf SendCompleted

            Application.UseWaitCursor = True
            Call Me.ControlEnabled(False)
            s.Start()
        End If

    End Sub

    ''' <summary>
    ''' Runs the send on its own thread and raises SendCompleted on the main thread with the
    ''' version-update flag and the communication status.
    ''' </summary>
    Private Class ClassSend
        Event SendCompleted(ByVal sender As ClassSend, ByVal fNeedVerup As Boolean, ByVal Status As Integer)
        Private ComModule As Class235x
        Sub New(ByVal Obj As FormMail2, ByVal a_ComModule As Class235x)
            ComModule = a_ComModule
        End Sub

        Sub Start()
            Dim th As New Threading.Thread(AddressOf ThreadSend)
            th.Start()
        End Sub

        Private Sub ThreadSend()
            ' Opens the link, sends, and closes it before reporting back.
            Dim CommObject As Object = ComModule.OpenComm(Nothing)
            Dim fNeedVerup As Boolean = False
            Dim Status As Integer = ComModule.SendMailSetting(CommObject, fNeedVerup)

            ' The result goes to the main thread through ExecMainThread, whose Nothing argument
            ' fills the Dummy parameter.
            Call ComModule.CloseComm(CommObject)
            '//メール基本設定を送信する
            Call ModuleSystem.ExecMainThread(AddressOf RaiseEventSendCompleted _
              , Nothing, fNeedVerup, Status, True)
        End Sub
        ''' <summary>
        ''' The parameter list must match the arguments ExecMainThread passes.
        ''' </summary>
        Private Sub RaiseEventSendCompleted(ByVal Dummy As String, ByVal fNeedVerup As Boolean, ByVal Status As Integer)
            RaiseEvent SendCompleted(Me, fNeedVerup, Status)
        End Sub
    End Class
    ''' <summary>
    ''' With no version update needed, shows the status text and re-enables the form. Otherwise it
    ''' shows the version, divided by 100 with two decimals (123 shows as 1.23), and asks twice. It
    ''' then runs the version-up dialog and, after success, holds the form for 60 seconds.
    ''' </summary>
    Private Sub SendCompleted(ByVal sender As ClassSend, ByVal fNeedVerup As Boolean, ByVal Status As Integer)
        RemoveHandler sender.SendCompleted, AddressOf SendCompleted
        Application.UseWaitCursor = False

        If fNeedVerup = False Then
            ModuleSystem.AppMsgBox(CommDriver.GetCommStatusMessage(Status))
            Call Me.ControlEnabled(True)
            Exit Sub
        End If
        'ファームバージョンが移っていないとき

        If ModuleSystem.AppMsgBox(My.Resources.FormMail_Res.Res_VerUpMsg1 + (Me.ComModule.Version / 100).ToString("0.00") + ")" + vbCrLf _
    + My.Resources.FormMail_Res.Res_VerUpMsg2 + vbCrLf + vbCrLf _
    + My.Resources.FormMail_Res.Res_VerUpMsg3 + vbCrLf _
    + My.Resources.FormMail_Res.Res_VerUpMsg4 + vbCrLf _
    + My.Resources.FormMail_Res.Res_VerUpMsg5 + vbCrLf + vbCrLf + My.Resources.FormMail_Res.Res_VerUpMsg6 _
    , MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 _
    ) = MsgBoxResult.Yes Then
            If ModuleSystem.AppMsgBox(My.Resources.FormMail_Res.Res_VerUpMsg7 _
                               , MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2 _
                               ) = MsgBoxResult.Ok Then

                Dim Dlg As New DialogVersionUp(SysMain.GetCurrentSystemManager, Me.ComModule, True)
                Dim DlgResult As Boolean = (Dlg.ShowDialog = DialogResult.OK)
                Dlg.Dispose()
                If DlgResult Then

                    ' Start of the 60-second wait; the message shows the end time, so a start at
                    ' 10:00:00 shows 10:01:00.
                    Dim This As Date = Now
                    ModuleSystem.AppMsgBox(My.Resources.FormMail_Res.Res_VerUpSuccess1 + vbCrLf + String.Format(My.Resources.FormMail_Res.Res_VerUpSuccess2, (60).ToString) + vbCrLf + vbCrLf + String.Format(My.Resources.FormMail_Res.Res_VerUpSuccess3, This.AddSeconds(60).ToString("HH:mm:ss")) + vbCrLf + vbCrLf + My.Resources.FormMail_Res.Res_VerUpSuccess4 _
                                                        , MsgBoxStyle.Information)
                    'この時間まで管理ソフトの操作を決してしないください
                    While (Now - This).TotalSeconds < 60
                        ' Each closing of this message checks the time again, so messages keep
                        ' appearing until the 60 seconds are over.
                        ModuleSystem.AppMsgBox(String.Format(My.Resources.FormMail_Res.Res_VerUpWait, This.AddSeconds(60).ToString("HH:mm:ss")), MsgBoxStyle.Information)
                    End While

                Else
                    ModuleSystem.AppMsgBox(My.Resources.FormMail_Res.Res_VerUpError, MsgBoxStyle.Exclamation)
                End If
            End If
        End If
        Call Me.ControlEnabled(True)

    End Sub

    ''' <summary>
    ''' Must be called with False before True. False saves each top-level control's Enabled state in
    ''' y and disables the control; True restores those states and clears y. Each call also sets or
    ''' clears DisableFormClose.
    ''' </summary>
    Private Sub ControlEnabled(ByVal b As Boolean)
        Me.SuspendLayout()
        If b = False Then
            Me.DisableFormClose = True
            ReDim y(Me.Controls.Count - 1)
            For i As Integer = 0 To y.GetUpperBound(0)
                y(i) = Me.Controls(i).Enabled
                Me.Controls(i).Enabled = False
            Next
        Else
            For i As Integer = 0 To y.GetUpperBound(0)
                Me.Controls(i).Enabled = y(i)
            Next
            y = Nothing
            Me.DisableFormClose = False
        End If
        Me.ResumeLayout()

    End Sub
    ''' <summary>
    ''' Saved Enabled states, by index in Me.Controls, kept between the two ControlEnabled calls.
    ''' </summary>
    Private y() As Boolean

    Private Sub CmdTest_Click(ByVal eventSender As System.Object _
      , ByVal eventArgs As System.EventArgs) _
      Handles CmdTest.Click

        ' Asks for confirmation, then for the target address, with the first listed address as the
        ' default.
        If Not ModuleSystem.AppMsgBox(My.Resources.FormMail_Res.Res_MailTest1 + vbCrLf + My.Resources.FormMail_Res.Res_MailTest2 + vbCrLf + vbCrLf + My.Resources.FormMail_Res.Res_MailTest3, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Exit Sub
        End If

        '// 送信先メールアドレス
        If Me.ListViewAdr.Items.Count = 0 Then
            Me.TestMailAdr = ""
        Else
            Me.TestMailAdr = Me.ListViewAdr.Items(0).Text
        End If
        Me.TestMailAdr = InputBox(My.Resources.FormMail_Res.Res_MailTestAdrMsg _
                                  , My.Resources.FormMail_Res.Res_MailTestAdrTitle _
                                  , Me.TestMailAdr)
        If Me.TestMailAdr = "" Then Exit Sub

        ' The test runs on a worker thread while this loop keeps the form responsive with
        ' DoEvents. This also lets the thread's Invoke calls run, because the UI thread is not
        ' blocked.
        Dim th As New Threading.Thread(AddressOf ThreadMailTest)
        Call Me.ControlEnabled(False)
        th.Start()
        Do
            If Not th.IsAlive Then Exit Do
            Application.DoEvents()
        Loop
        Call Me.ControlEnabled(True)
    End Sub
    ''' <summary>
    ''' Passes the address to ThreadMailTest.
    ''' </summary>
    Private TestMailAdr As String

    Private Sub ThreadMailTest()
        Dim mailAdr As String = TestMailAdr
        If mailAdr = "" Then Exit Sub
        ' Builds the command text: an address a@b gives :TESTMAIL "a@b".
        mailAdr = ":TESTMAIL """ + mailAdr + """"

        Dim CommObject As Object = Me.ComModule.OpenComm(Nothing)

        '// メール送信ユーザー応答をさせる
        'TESTMAIL 専用応答

        Dim wInfo As String = ""
        Dim wData As String = Nothing

        ' Invoke runs the UI work on the UI thread; this and the later message boxes rely on the
        ' DoEvents loop in CmdTest_Click.
        Me.Invoke(New MethodInvoker(Sub() Application.UseWaitCursor = True))

        Dim WaitResult As Integer

        '//モジュール情報を得る
        Dim TempInt As Integer = Me.ComModule.RetryCount
        ' RetryCount is 0 only for the identity request and is restored right after, so that
        ' request gets no retries.
        Me.ComModule.RetryCount = 0
        Me.ComModule.RecvFrom2300_ModuleIdentity(CommObject, False)
        Me.ComModule.RetryCount = TempInt

        ' Only a result of 1 counts as a completed exchange; the reply text arrives in wData.
        WaitResult = Me.ComModule.GetAsciiCommand(CommObject _
          , mailAdr, wData, 0, 92000, 0, True)

        Me.Invoke(New MethodInvoker(Sub() Application.UseWaitCursor = False))

        Call Me.ComModule.CloseComm(CommObject)
        ' In simulation mode the reply is forced to the success text.
        If ModuleSystem.SIMULATION Then
            wData = "SERVER_ACCESS_OK"
        End If
        If WaitResult <> 1 Then
            Me.Invoke(New MethodInvoker(Sub() ModuleSystem.AppMsgBox(CommDriver.GetCommStatusMessage(WaitResult), MsgBoxStyle.Exclamation)))
            Exit Sub
        End If

        ' On success only the OK message is shown.
        If wData = "SERVER_ACCESS_OK" Then
            Me.Invoke(New MethodInvoker(Sub() ModuleSystem.AppMsgBox(My.Resources.FormMail_Res.Res_SERVER_ACCESS_OK, MsgBoxStyle.OkOnly)))
            Exit Sub
        End If

        Dim MailServerStatus As String = ""
        ' Parallel to Description: 10 to 17 map to the POP error texts and 30 to 39 to the SMTP
        ' ones. A reply of 32 is at index 10, so the text is Res_ERR_SMTP_CONNECT.
        Dim Code() As Integer = {10, 11, 12, 13, 14, 15, 16, 17 _
        , 30, 31, 32, 33, 34, 35, 36, 37, 38, 39}
        Dim Description() As String = {My.Resources.FormMail_Res.Res_ERR_POP_SOCKET, My.Resources.FormMail_Res.Res_ERR_POP_IP, My.Resources.FormMail_Res.Res_ERR_POP_CONNECT, My.Resources.FormMail_Res.Res_ERR_POP_TMOUT, My.Resources.FormMail_Res.Res_ERR_POP_SEND, My.Resources.FormMail_Res.Res_ERR_POP_USER, My.Resources.FormMail_Res.Res_ERR_POP_PASSW, My.Resources.FormMail_Res.Res_ERR_POP_QUIT _
          , My.Resources.FormMail_Res.Res_ERR_SMTP_SOCKET, My.Resources.FormMail_Res.Res_ERR_SMTP_IP, My.Resources.FormMail_Res.Res_ERR_SMTP_CONNECT, My.Resources.FormMail_Res.Res_ERR_SMTP_TMOUT, My.Resources.FormMail_Res.Res_ERR_SMTP_SEND, My.Resources.FormMail_Res.Res_ERR_SMTP_HELO, My.Resources.FormMail_Res.Res_ERR_SMTP_MAIL, My.Resources.FormMail_Res.Res_ERR_SMTP_RCPTTO, My.Resources.FormMail_Res.Res_ERR_SMTP_DATA, My.Resources.FormMail_Res.Res_ERR_SMTP_QUIT}
        ' A non-numeric reply, or a number not in Code, leaves MailServerStatus empty, and only
        ' the general error message is shown.
        If IsNumeric(wData) Then
            Dim ErrCode As Integer
            Try
                ErrCode = CInt(wData)
                For i As Integer = 0 To Code.GetUpperBound(0)
                    If Code(i) = ErrCode Then
                        MailServerStatus = Description(i)
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try
        End If

        wInfo = My.Resources.FormMail_Res.Res_MailTestError
        If MailServerStatus <> "" Then
            wInfo = wInfo + vbCrLf + vbCrLf + MailServerStatus
        End If
        Me.Invoke(New MethodInvoker(Sub() ModuleSystem.AppMsgBox(wInfo, MsgBoxStyle.Exclamation)))

    End Sub

    '//メール基本設定 定数

    Private Sub InitResources()


        ' Sets the localised captions of the tab, frames, labels and buttons from the form's
        ' resources.
        Me.TabPageStandard.Text = My.Resources.FormMail_Res.Res_MailBasicSet

        '//送信先メールアドレス
        Me._Frame1_3.Text = My.Resources.FormMail_Res.Res_ModChangeMailAddr
        Me._Label1_9.Text = My.Resources.FormMail_Res.Res_DragDrop

        'Gateway / DNS
        Me.GroupDNS.Text = My.Resources.FormMail_Res.Res_GateWayDNSSet
        Me.Label4.Text = My.Resources.FormMail_Res.Res_DNSAddrRemark1 + vbCrLf + My.Resources.FormMail_Res.Res_DNSAddrRemark2
        Me.Label3.Text = My.Resources.FormMail_Res.Res_DafaultGateWay
        Me._Label1_4.Text = My.Resources.FormMail_Res.Res_DNSAddr

        '// 認証設定
        Me._Label1_8.Text = My.Resources.FormMail_Res.Res_Password
        Me._Label1_7.Text = My.Resources.FormMail_Res.Res_UserName
        Me.LabelPopPortNo.Text = My.Resources.FormMail_Res.Res_PopPortNo
        Me._Label1_5.Text = My.Resources.FormMail_Res.Res_MailSVName

        Me._Frame1_0.Text = My.Resources.FormMail_Res.Res_SendSetting
        Me._Label1_3.Text = My.Resources.FormMail_Res.Res_MailTitle
        Me._Label1_2.Text = My.Resources.FormMail_Res.Res_ComModuleMailAddr
        Me.LabelSmtpPortNo.Text = My.Resources.FormMail_Res.Res_SmtpPortNo
        Me._Label1_0.Text = My.Resources.FormMail_Res.Res_SMTPSV

        Me.CmdTest.Text = My.Resources.FormMail_Res.Res_Test

        '//メールアドレスリスト操作
        Me.FrameMailAdr.Text = My.Resources.FormMail_Res.Res_MailAdrList + " (Drag && Drop可能)"
        Me.CmdDeleteMailAdr.Text = My.Resources.FormMail_Res.Res_DeleteMailAdr
        Me.CmdAddMailAdr.Text = My.Resources.FormMail_Res.Res_AddMailAdr

        Me.CmdCancel.Text = My.Resources.FormMail_Res.Res_Cancel
        Me.CmdOk.Text = My.Resources.FormMail_Res.Res_Ok

        Me.Text = My.Resources.FormMail_Res.Res_Title

    End Sub


End Class
