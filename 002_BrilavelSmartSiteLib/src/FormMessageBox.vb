Option Strict On

''' <summary>
''' 親フォームの中央に出すメッセージ画面 (OKで閉じる)。DialogMultiLineMessageの画面を使う。
''' </summary>
Public Class FormMessageBox
    Inherits DialogMultiLineMessage

    Public Sub New(ByVal ParentForm As Form, ByVal Message As String)
        ' The title is the parent form's caption, and Owner with CenterParent places the box over
        ' that form.
        MyBase.New(ParentForm.Text, Nothing)
        Me.Owner = ParentForm
        Me.StartPosition = FormStartPosition.CenterParent
        ' ReadOnly lets the user select and copy the message but not edit it.
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Text = Message
    End Sub

End Class
