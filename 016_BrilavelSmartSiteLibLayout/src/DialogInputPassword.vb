''' <summary>
''' Modal dialog that asks for a new password twice and closes with OK only when both entries match.
''' On a mismatch, the OK handler shows the warning label and leaves the dialog open. Cancel always
''' closes with DialogResult.Cancel. Both boxes show asterisks, and their KeyPress handlers discard
''' typed characters other than ASCII letters, digits and Backspace. The Password and
''' ConfirmPassword properties read and write the box text directly, and InitResource sets the
''' Japanese captions after InitializeComponent. Two empty entries count as a match and return OK,
''' which the message label describes as cancelling the password.
''' </summary>
Public Class DialogInputPassword
    Public Sub New()
        InitializeComponent()
        NewPasswordTextBox.PasswordChar = "*"c
        ConfirmTextBox.PasswordChar = "*"c
        InitResource()
    End Sub

    Public Property Password As String
        Get
            Return NewPasswordTextBox.Text
        End Get
        Set(value As String)
            NewPasswordTextBox.Text = value
        End Set
    End Property

    Public Property ConfirmPassword As String
        Get
            Return ConfirmTextBox.Text
        End Get
        Set(value As String)
            ConfirmTextBox.Text = value
        End Set
    End Property

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        If Not Password = ConfirmPassword Then
            NotifyLabel.Visible = True
        Else
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub NewPasswordTextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles NewPasswordTextBox.KeyPress
        '数値とアルファベットと制御キー以外の時は、イベントをキャンセルする
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso
           (e.KeyChar < "A"c OrElse "Z"c < e.KeyChar) AndAlso
           (e.KeyChar < "a"c OrElse "z"c < e.KeyChar) AndAlso
            e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub ConfirmTextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ConfirmTextBox.KeyPress
        '数値とアルファベットと制御キー以外の時は、イベントをキャンセルする
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso
           (e.KeyChar < "A"c OrElse "Z"c < e.KeyChar) AndAlso
           (e.KeyChar < "a"c OrElse "z"c < e.KeyChar) AndAlso
            e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub InitResource()
        me.Text = "パスワードの設定"
        Me.MessageLabel.Text = "パスワードを入力してください。" & vbCrLf & "※無入力でパスワードをキャンセルします。"
        Me.NewPassLabel.Text = "新しいパスワードを入力してください"
        Me.ConfirmLabel.Text = "新しいパスワードを再度入力してください (確認用)"
        Me.NotifyLabel.Text = "パスワードが一致していません。" & vbCrLf & "入力内容を確認してください。"
        Me.OK_Button.Text = "OK"
        Me.Cancel_Button.Text = "キャンセル"
    End Sub

End Class
