' A dialog that shows the given title and joins the message list into its text box, one entry per
' line, and closes with an OK result.
Option Strict On

''' <summary>
''' 複数行のメッセージを表示する画面
''' </summary>
Public Class DialogMultiLineMessage

    Sub New(Title As String, MsgList As List(Of String))

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.Text = Title

        ' A Nothing list leaves the text box empty; every entry, the last one included, is
        ' followed by CRLF.
        If MsgList IsNot Nothing Then
            Dim sb As New System.Text.StringBuilder
            For i = 0 To MsgList.Count - 1
                sb.Append(MsgList.Item(i))
                sb.Append(vbCrLf)
            Next
            Me.TextBox1.Text = sb.ToString()
        End If

    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
