''' <summary>
''' Lets the user choose whether to run an external program and enter its path and argument, with a
''' file browser to pick the path. The caller can override the title and check box caption through
''' write-only properties after construction. After an OK result it reads ExecExtApp, ExtAppName and
''' ExtAppArgument. The check box drives whether Panel1 is enabled. OK insists on a non-blank
''' trimmed path only while the check box is ticked.
''' </summary>
Public Class DialogExtApp

    ' *************************************************************************************************
    '       実行する外部プログラムのフルパス名を返す 標準ではブランク
    '
    '       txtCheckBox: テキスト メイン チェックボックスに表示される文字列
    '           title: 画面タイトル 標準「外部プログラムの選択」
    ' *************************************************************************************************
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Brilavel.SmartSite.Lib.ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        ' Fonts are applied after InitializeComponent so they reach the controls it created.
        Brilavel.SmartSite.Lib.ModuleFormTool.DefaultFontSetting(Me)
        ' InitResources replaces the designer captions, including the form title and check box
        ' text. Title and CheckBoxTitle must therefore be set after construction for their values
        ' to show.
        InitResources()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Public WriteOnly Property CheckBoxTitle() As String
        Set(ByVal value As String)
            CheckBox1.Text = value
        End Set
    End Property
    Public WriteOnly Property Title() As String
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property
    Public Property ExecExtApp() As Boolean
        Get
            Return CheckBox1.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBox1.Checked = value
        End Set
    End Property
    Public Property ExtAppName() As String  '実行する外部プログラムのフルパス名 標準ではブランク
        Get
            Return TextExtAppName.Text
        End Get
        Set(ByVal value As String)
            ' A Nothing value is stored as an empty string, so the text box always receives a
            ' string.
            If (value Is Nothing) Then value = ""
            TextExtAppName.Text = value
        End Set
    End Property
    Public Property ExtAppArgument() As String '外部プログラムの実行時に渡す引数
        Get
            Return TextArgument.Text
        End Get
        Set(ByVal value As String)
            ' Same Nothing-to-empty rule as ExtAppName, applied to the argument.
            If (value Is Nothing) Then value = ""
            TextArgument.Text = value
        End Set
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        If (CheckBox1.Checked) Then
            ' The trimmed path is written back, so ExtAppName returns it without surrounding
            ' spaces after OK. When the box is unchecked, the path is neither trimmed nor checked.
            TextExtAppName.Text = Trim(TextExtAppName.Text)
            If (TextExtAppName.Text = "") Then
                MsgBox(My.Resources.DialogExtApp_Res.Res_ExtAppNameError, MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim d As New OpenFileDialog()
        '[ファイルの種類]に表示される選択肢を指定する
        d.Filter = My.Resources.DialogExtApp_Res.Res_Filter
        'タイトルを設定する
        d.ShowHelp = False
        d.Title = My.Resources.DialogExtApp_Res.Res_FilterTitle
        'ダイアログを表示する
        d.Multiselect = False
        ' The path changes only when a file is confirmed. Cancelling the browser keeps the text
        ' already entered.
        If d.ShowDialog() = DialogResult.OK Then
            'OKボタンがクリックされたとき、選択されたファイル名を表示する
            TextExtAppName.Text = d.FileName
        End If
        ' The OpenFileDialog is created anew on each click and disposed here once the choice is
        ' read.
        d.Dispose()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' This also runs when ExecExtApp is set from code and changes the tick state, keeping
        ' Panel1 in step.
        Panel1.Enabled = CheckBox1.Checked
    End Sub

#Region "リソースファイル文字列反映"

    Private Sub InitResources()
        ' The Cancel caption comes from a shared common resource, while the other captions come
        ' from this dialog's own resources.
        Cancel_Button.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel
        Button1.Text = My.Resources.DialogExtApp_Res.Res_Ref
        Label1.Text = My.Resources.DialogExtApp_Res.Res_ExecPrg
        Label2.Text = My.Resources.DialogExtApp_Res.Res_Parameter
        CheckBox1.Text = My.Resources.DialogExtApp_Res.Res_EndCollectExecPrg
        Me.Text = My.Resources.DialogExtApp_Res.Res_Title
    End Sub

#End Region


End Class
