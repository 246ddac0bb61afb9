' Dialog for editing a command button's caption, the file it runs, an option string and a
' show-message flag. The constructor fills the fields from its arguments, turning Nothing into
' empty text. The browse button can replace the path with one picked from a file dialog. OK closes
' with DialogResult.OK only when caption and path are non-empty; Cancel closes with
' DialogResult.Cancel.
Imports Brilavel.SmartSite.Lib
Public Class DialogLayoutCommandButton
    Public Sub New(ByVal buttonName As String, ByVal filePath As String, ByVal commandOption As String, ByVal dispMessage As Boolean)
        'デザイナでフォームの Auto Scale Mode が Font に設定されていると、
        'このコンストラクターの処理は何も行われません。
        'ダイアログの Auto Scale Mode を DPI に設定します。
        ModuleFormTool.AutoScaleModeSetting(Me)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'ダイアログのデフォルトフォント設定
        ModuleFormTool.DefaultFontSetting(Me)

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.TextName.Text = CType(IIf(buttonName Is Nothing, "", buttonName), String)             'IFがNULLを返すため
        ' As with the caption, a Nothing path starts blank, so OK will insist that one is entered.
        Me.TextFile.Text = CType(IIf(filePath Is Nothing, "", filePath), String)
        Me.ChkDisp.Checked = dispMessage
        Me.txtOption.Text = CType(IIf(commandOption Is Nothing, "", commandOption), String)

    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        ' Caption is checked before path, so with both blank only the caption warning shows;
        ' exiting leaves the dialog open and DialogResult unset. Text of only spaces passes.
        If Me.TextName.Text.Equals("") Then
            MsgBox("ボタン表示名称　を入力してください", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If Me.TextFile.Text.Equals("") Then
            MsgBox("実行するファイル　を指定してください。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ButtonRefFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonRefFile.Click
        Dim f As New System.Windows.Forms.OpenFileDialog()
        f.CheckPathExists = True
        f.Multiselect = False
        ' Seeding the current path lets the picker open on the existing file; cancelling the
        ' picker leaves the text unchanged.
        f.FileName = Me.TextFile.Text
        f.Filter = "all files (*.*)|*.*"
        f.RestoreDirectory = True
        f.Title = "実行するファイル名を指定してください。"

        If (f.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            Me.TextFile.Text = f.FileName
        End If

        ' A new picker is created on every click, so each one is disposed here.
        f.Dispose()

    End Sub

End Class
