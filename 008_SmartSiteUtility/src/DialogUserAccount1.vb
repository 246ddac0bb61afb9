Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

''' <summary>
''' ユーザー登録ダイアログ(ログインユーザーの一覧・追加・変更・削除)
''' 1件の入力は DialogUserAccount2、OKで ClassLoginUser.SetLoginUserSetting に保存する
''' </summary>
Public Class DialogUserAccount1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Captions are fixed strings in this dialog instead of resources.
    ''' </summary>
    Private Const Res_Title As String = "ユーザー登録"
    Private Const Res_User As String = "ユーザー名"
    Private Const Res_Mode As String = "権限モード"
    Private Const Res_Add As String = "追加..."
    Private Const Res_Edit As String = "変更..."
    Private Const Res_Delete As String = "削除"
    Private Const Res_Cancel As String = "キャンセル"

    Private WithEvents ListUser As New ListView
    Private WithEvents ButtonAdd As New Button
    Private WithEvents ButtonEdit As New Button
    Private WithEvents ButtonDelete As New Button
    Private WithEvents OK_Button As New Button
    Private WithEvents Cancel_Button As New Button

    ''' <summary>
    ''' Add, edit and delete change this list only. It reaches the stored setting only through
    ''' OK_Button_Click.
    ''' </summary>
    Private UserList As List(Of ClassLoginUser)

    Public Sub New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        Me.Text = Res_Title
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(420, 250)
        With ListUser
            .SetBounds(12, 12, 300, 226)
            .View = View.Details
            .FullRowSelect = True
            .HideSelection = False
            ' With single selection, SelectedIndices(0) is the only selected row.
            .MultiSelect = False
            .Columns.Add(Res_User, 170)
            .Columns.Add(Res_Mode, 110)
        End With
        ButtonAdd.Text = Res_Add
        ButtonAdd.SetBounds(324, 12, 84, 25)
        ButtonEdit.Text = Res_Edit
        ButtonEdit.SetBounds(324, 43, 84, 25)
        ButtonDelete.Text = Res_Delete
        ButtonDelete.SetBounds(324, 74, 84, 25)
        OK_Button.Text = "OK"
        OK_Button.SetBounds(324, 182, 84, 25)
        Cancel_Button.Text = Res_Cancel
        Cancel_Button.SetBounds(324, 213, 84, 25)
        Cancel_Button.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Controls.AddRange(New Control() {ListUser, ButtonAdd, ButtonEdit, ButtonDelete, OK_Button, Cancel_Button})
        Me.CancelButton = Cancel_Button
        ModuleFormTool.DefaultFontSetting(Me)

        UserList = ClassLoginUser.GetLoginUserSetting()
        ' The list is shown as soon as it is loaded, which sets the initial state of the edit and
        ' delete buttons.
        DisplayList()
    End Sub

    Private Sub DisplayList()
        ' Rows are rebuilt in UserList order, so a row index is also the list index that EditUser
        ' and ButtonDelete_Click rely on.
        ListUser.Items.Clear()
        For Each u As ClassLoginUser In UserList
            ' Mode is cast to EnumLoginMode so ModeString can give its display text.
            ListUser.Items.Add(u.User).SubItems.Add(ClassLoginUser.ModeString(DirectCast(u.Mode, ClassLoginUser.EnumLoginMode)))
        Next
        ' Clearing the rows also clears the selection, so the buttons only show whether any user
        ' exists.
        ButtonEdit.Enabled = ListUser.Items.Count > 0
        ButtonDelete.Enabled = ButtonEdit.Enabled
    End Sub

    ''' <summary>
    ''' 選択中の行(無ければ -1)
    ''' </summary>
    Private Function SelectedIndex() As Integer
        If ListUser.SelectedIndices.Count = 0 Then Return -1
        ' The ListView index can be used directly because the rows match UserList order.
        Return ListUser.SelectedIndices(0)
    End Function

    ''' <summary>
    ''' DialogUserAccount2 で1件入力する。EditIndex = -1 は追加
    ''' </summary>
    Private Sub EditUser(ByVal EditIndex As Integer)
        Dim d As New DialogUserAccount2
        ' For an edit, the sub-dialog is prefilled from the chosen user. For an add, it starts
        ' empty.
        If EditIndex >= 0 Then
            d.User = UserList(EditIndex).User
            d.Password = UserList(EditIndex).Password
            d.Mode = UserList(EditIndex).Mode
        End If
        If d.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' A new object replaces the old one instead of changing it in place, so a cancelled
            ' edit leaves the entry as it was.
            Dim u As New ClassLoginUser
            u.User = d.User
            u.Password = d.Password
            u.Mode = d.Mode
            If EditIndex >= 0 Then UserList(EditIndex) = u Else UserList.Add(u)
            DisplayList()
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' after its values are read.
        d.Dispose()
    End Sub

    Private Sub ButtonAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAdd.Click
        EditUser(-1)
    End Sub

    ''' <summary>
    ''' A double-click on a row does the same as the edit button, and does nothing when no row is
    ''' selected.
    ''' </summary>
    Private Sub ButtonEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonEdit.Click, ListUser.DoubleClick
        If SelectedIndex() >= 0 Then EditUser(SelectedIndex())
    End Sub

    Private Sub ButtonDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonDelete.Click
        If SelectedIndex() < 0 Then Exit Sub
        ' DisplayList then clears the selection, so each delete needs a new selection.
        UserList.RemoveAt(SelectedIndex())
        DisplayList()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        ' The whole list, with all adds, edits and deletes, is stored in one call.
        ClassLoginUser.SetLoginUserSetting(UserList)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
