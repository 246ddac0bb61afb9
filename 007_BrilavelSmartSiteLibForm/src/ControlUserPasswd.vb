' A user control wrapping one text box for password entry, exposing its text, masking, width and
' maximum length as its own properties. Key events filter typing: KeyDown sets the shared fCtrlV
' flag, which the following KeyPress for the same key reads before accepting a character. A
' right-button press clears the undo buffer and the release calls Undo.
Imports Brilavel.SmartSite.Lib

Public Class ControlUserPasswd

    ''' <summary>
    ''' Starts True and is overwritten by every KeyDown, which fires before KeyPress for the same
    ''' key.
    ''' </summary>
    Private fCtrlV As Boolean = True

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ModuleFormTool.DefaultFontSetting(Me)
    End Sub

    '****************************************************************
    '■　パスワード表示
    '****************************************************************
    Public Property ShowPassword() As Boolean
        Get
            ' Inverted, because the text box stores whether to mask, not whether to show.
            Return Not (TextUserPasswd.UseSystemPasswordChar)
        End Get
        Set(ByVal value As Boolean)
            TextUserPasswd.UseSystemPasswordChar = Not (value)
        End Set
    End Property

    '****************************************************************
    '■　テキスト
    '****************************************************************
    Public Overrides Property Text() As String
        Get
            ' Forwards to the inner text box rather than the control's own Text.
            Return TextUserPasswd.Text
        End Get
        Set(ByVal value As String)
            TextUserPasswd.Text = value
        End Set
    End Property

    '****************************************************************
    '■　コントロールの幅のみセットさせたい場合
    '　基本使用不可
    '****************************************************************
    Public Property SizeWidth() As Integer
        Get
            Return TextUserPasswd.Width
        End Get
        Set(ByVal value As Integer)
            ' Resizes only the inner text box; the user control's own size is unchanged.
            TextUserPasswd.Width = value
        End Set
    End Property
    Public Property MaxLength() As Integer
        Get
            Return TextUserPasswd.MaxLength
        End Get
        Set(ByVal value As Integer)
            TextUserPasswd.MaxLength = value
        End Set
    End Property

    '****************************************************************
    '■　KeyDown
    '　Ctrl＋Vが押されたかを記録
    '****************************************************************
    Private Sub TextUserPasswd_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextUserPasswd.KeyDown
        Dim keyctrlv As Integer = Keys.Control Or Keys.V

        If e.KeyCode = keyctrlv Then
            fCtrlV = True
        Else
            fCtrlV = False
        End If

    End Sub

    '****************************************************************
    '■　KeyPress
    '　入力を英数字記号に限定
    '****************************************************************
    Private Sub TextUserPasswd_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextUserPasswd.KeyPress

        'Ctrl＋Vのキーを押したとき、または半角英数字記号と、バックスペース　以外のときは、イベントをキャンセルする
        If fCtrlV = True OrElse (e.KeyChar <> ControlChars.Back And (e.KeyChar < "!"c Or _
                               e.KeyChar > "~"c)) Then
            'イベントをキャンセルする
            e.Handled = True
        End If

    End Sub

    '****************************************************************
    '■　TextUserPasswdを右クリックしたらアンドゥをクリア
    '****************************************************************
    Private Sub TextUserPasswd_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles TextUserPasswd.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Clearing on press leaves the Undo on release with nothing from before the press to
            ' restore.
            TextUserPasswd.ClearUndo()
        End If

    End Sub

    '****************************************************************
    '■　TextUserPasswdを右クリックを離したらUndoを実行
    '****************************************************************
    Private Sub TextUserPasswd_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles TextUserPasswd.MouseUp

        If e.Button = Windows.Forms.MouseButtons.Right Then

            TextUserPasswd.Undo()

        End If

    End Sub

End Class
