Option Strict On
Option Explicit On

''' <summary>
''' A layout button that carries two strings: its caption and LinkName, the name of the layout it
''' opens when clicked. It also has an optional password that guards the click and the edit menus
''' when IsOptionLockedLinkButton is set.
''' </summary>
Public Class ClassButton
    Inherits ClassFormControl

    ''' <summary>
    ''' With no SaveData, the button is built from CreateData, which becomes both the caption and
    ''' the link target. With SaveData, the link and password are restored from the saved record
    ''' instead.
    ''' </summary>
    Public Sub New(ByVal CreateData As String, ByVal SaveData As ControlSave, ByVal Pos As Point, ByVal a_Parent As Control, ByVal LayoutManager As ClassLayoutManager)
        MyBase.New(LayoutManager)
        'Button1作成
        If SaveData IsNot Nothing Then
            With SaveData

                '互換対応
                If .LinkButton IsNot Nothing AndAlso .LinkButton.ButtonText <> "" Then
                    ' LinkName must be read before the next line, which overwrites
                    ' SaveData.LinkName with the saved caption; Init later receives this altered
                    ' SaveData.
                    LinkName = .LinkName
                    .LinkName = .LinkButton.ButtonText
                Else
                    LinkName = .LinkName
                End If

                ' A missing password becomes the empty string, which CheckPassword treats as
                ' unlocked.
                If .LinkButton IsNot Nothing AndAlso .LinkButton.Password IsNot Nothing Then
                    Password = .LinkButton.Password
                Else
                    Password = ""
                End If

            End With
        Else
            With Button1
                .Size = New Size(32, 12)
                .Location = Pos
                .Text = CreateData
                LinkName = .Text
                Password = ""
            End With

        End If
        ' Forms.Controlsにadd
        a_Parent.Controls.Add(Button1)
        'LayoutControlプロパティに設定
        Call Init(Button1, EnumLayoutPartsType.Button, CreateData, SaveData, EnumAttribute.EnableClickEvent)

        ' Items are inserted at indices 0 to 2, so they appear ahead of the inherited context menu
        ' entries.
        MenuLink = New System.Windows.Forms.MenuItem(My.Resources.Res_ClassLayout.Res_ChangeLink, AddressOf ChangeLink_Click)
        Me.Context.MenuItems.Add(0, MenuLink)

        Context.MenuItems.Add(1, New System.Windows.Forms.MenuItem(My.Resources.Res_ClassLayout.Res_ChangeCaption, AddressOf ChangeName_Click))
        If [Lib].Module9768Option.IsOptionLockedLinkButton Then       '9768用：リンクボタンのパスワードが指定できます
            Context.MenuItems.Add(2, New System.Windows.Forms.MenuItem("パスワードの変更...", AddressOf ChangePassword_Click))
        End If
    End Sub

    Protected Overrides Sub DisposeFunc()
        Button1.Dispose()
    End Sub

    Private Button1 As Button = New Button
    Private LinkName As String
    Private Password As String
    Private MenuLink As MenuItem


    ' ############### MenuItem処理 ###############
    Private Sub ChangeLink_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        ' Choosing a layout sets both the link target and the caption to that layout name, which
        ' replaces any custom caption.
        If CheckPassword() = False Then Exit Sub '/// 9768
        Dim LayoutNameList As String() = LayManager.GetAllLayoutName
        Dim MyDialog As New DialogLayoutButton(LayoutNameList, Nothing, Button1.Text)
        MyDialog.ShowDialog()
        If MyDialog.DialogResult = Windows.Forms.DialogResult.OK Then
            LinkName = MyDialog.ItemList.Text
            Button1.Text = LinkName
        End If
        MyDialog.Dispose()
    End Sub

    Private Sub ChangeName_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        If CheckPassword() = False Then Exit Sub '/// 9768
        Dim res As String = InputBox(My.Resources.Res_ClassLayout.Res_InputComment, My.Resources.Res_ClassLayout.Res_Comment, Me.LayoutControl.Text)
        ' InputBox returns an empty string on Cancel, so cancelling or clearing the text keeps the
        ' current caption.
        If res <> "" Then
            Button1.Text = res
        End If
    End Sub
    Private Sub ChangePassword_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        If CheckPassword() = False Then Exit Sub '/// 9768
        Dim p As New DialogInputPassword
        If p.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Password = p.Password
            System.Windows.Forms.MessageBox.Show("パスワードを変更しました", "パスワードの変更", System.Windows.Forms.MessageBoxButtons.OK)
        End If
        p.Dispose()
    End Sub

    ''' <summary>
    ''' Mirrors the constructor: the caption goes to LinkButton.ButtonText and the target goes to
    ''' LinkName, and the constructor reads both back from there.
    ''' </summary>
    Protected Overrides Sub ToControlSaveEach(ByVal c As ControlSave)
        c.LinkButton = New LinkButtonItem
        c.LinkButton.ButtonText = Button1.Text
        c.LinkButton.Password = Password
        c.LinkName = LinkName
    End Sub


    ' ############### コントロールイベント処理 ###############
    Protected Overrides Sub ControlClickFunc()
        If CheckPassword() = False Then Exit Sub  '/// 9768 
        ' In manage mode with moving enabled, a click only navigates after OK is pressed on a
        ' confirmation whose default button is Cancel. AndAlso keeps the box from showing in any
        ' other case, and then the click loads the linked layout directly.
        If MoveEnabled AndAlso MainObject.ModuleAppSetting.IsManageMode AndAlso _
           [Lib].ModuleSystem.AppMsgBox(String.Format(My.Resources.Res_ClassLayout.Res_MoveEnabled1, Me.LayoutControl.Text & "(" & LinkName & ")") & vbCrLf & vbCrLf & My.Resources.Res_ClassLayout.Res_MoveEnabled2, MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Ok Then
            '管理モードで「バックスペース」を連続クリックさせないようにする       '/// 6809

        Else
            'Button1クリック
            LayManager.LoadLayout(LinkName, False)
        End If

    End Sub

    ''' <summary>
    ''' Passes when the lock option is off or no password is set. Otherwise it prompts: an empty
    ''' entry or Cancel is rejected silently and a mismatch shows an error box. For example, with
    ''' password abc, entering abc returns True and entering ab returns False.
    ''' </summary>
    Private Function CheckPassword() As Boolean

        'パスワード確認(9768でのみ有効)
        If Not [Lib].Module9768Option.IsOptionLockedLinkButton OrElse Password = "" Then Return True
        Dim res As String = InputBox("パスワードを入力してください", "パスワード確認", "")
        If res = String.Empty OrElse res = "" Then
            Return False
        ElseIf Password = res Then
            Return True
        End If
        System.Windows.Forms.MessageBox.Show("パスワードが一致しませんでした", "認証エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Hand)
        Return False

    End Function
End Class
