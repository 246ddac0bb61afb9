' Shows a dialog for saving a layout under a name, with an optional F1–F8 shortcut, and checks the
' choice before closing with OK. The constructor fills the list of existing names and the shortcut
' list. It also keeps the upper-cased previous name and its shortcut number for later comparison.
' Picking an existing name copies it into the name box and selects that name's current shortcut.
' OK, or Enter in the name box, runs Check. Check rejects empty, reserved or invalid names and
' asks before overwriting a layout or reassigning a taken key; the caller then reads LayoutName
' and FunctionKeyNumber.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

Imports SmartSiteUtility
Imports Brilavel.SmartSite.LibLayout.My.Resources
Imports Res_Common = Brilavel.SmartSite.MainObject.My.Resources.Res_Common

Friend Class DialogLayoutSave
#Region "レイアウト保存名の取得"
    ''' <summary>
    ''' レイアウト保存名
    ''' </summary>
    Public ReadOnly Property LayoutName() As String
        Get
            ' Returns the text as typed, because Check trims and upper-cases only its own copy, so
            ' surrounding spaces and letter case reach the caller unchanged.
            Return NowInput.Text
        End Get
    End Property
#End Region

#Region "選択ファンクションキーの番号の取得"
    ''' <summary>
    ''' ファンクションキーボタンの番号
    ''' </summary>
    Public ReadOnly Property FunctionKeyNumber() As Integer
        Get
            ' 0 means no shortcut, and 1 to 8 mean F1 to F8, following the item order built in the
            ' constructor.
            Return Key.SelectedIndex
        End Get
    End Property
#End Region

#Region "データ構造＆定数の定義"
    'レイアウト管理クラス
    Private LayoutManager As ClassLayoutManager             'レイアウトマネジャー

    'ダイアログの内容
    Private LayoutArray As String()                         'レイアウトリスト
    ''' <summary>
    ''' Holds the upper-cased layout name for each shortcut slot, with index 0 being F1; Nothing
    ''' entries are kept so each index stays aligned with its key.
    ''' </summary>
    Private KeyList As New List(Of String)                  'ショートカットキーリスト
    Private PrevName As String                              'もともとのレイアウト名
    ''' <summary>
    ''' Holds the previous name's shortcut in the Key list's numbering, or 0 when it has none.
    ''' </summary>
    Private PrevKeyNumber As Integer                        'もともとのショートカットキー
#End Region

#Region "フォームロード"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="Layout_Manager">レイアウトマネジャー</param>
    ''' <param name="a_LayoutArray">既存のレイアウト名</param>
    ''' <param name="ShortCutKey">ショートカットキー</param>
    ''' <param name="a_PrevName">使用するレイアウト名</param>
    Sub New(ByVal Layout_Manager As ClassLayoutManager, ByVal a_LayoutArray As String(), ByVal ShortCutKey As String(), ByVal a_PrevName As String, Optional ByVal IsNewLayout As Boolean = False)
        ModuleFormTool.AutoScaleModeSetting(Me)     ' DPI設定

        InitializeComponent()

        ModuleFormTool.DefaultFontSetting(Me)
        InitResources()

        If IsNewLayout Then
            Text = DialogLayoutSave_Res.Res_NewLayout
            Label1.Text = DialogLayoutSave_Res.Res_CreateNewLayout
            Label2.Enabled = False
            OldInput.Enabled = False
        End If

        LayoutManager = Layout_Manager
        LayoutArray = a_LayoutArray

        Dim I As Integer
        Dim str As String
        For I = 0 To ShortCutKey.GetUpperBound(0)
            str = ShortCutKey(I)
            If str IsNot Nothing Then str = str.ToUpper
            KeyList.Add(str)
        Next I

        PrevName = a_PrevName.ToUpper

        ' IndexOf returns -1 when the name owns no key, which gives 0; for example, with KeyList
        ' {Nothing, "MAIN"} and a previous name of "main", the result is 2, meaning F2.
        PrevKeyNumber = KeyList.IndexOf(PrevName) + 1

        'ショートカットキー一覧
        Key.Items.Add(DialogLayoutSave_Res.Res_Nothing)
        For I = 1 To 8
            Key.Items.Add("F" & I.ToString)
        Next I
        Key.SelectedIndex = 0

        '既存のレイアウト一覧
        For I = 0 To a_LayoutArray.GetUpperBound(0)
            OldInput.Items.Add(a_LayoutArray(I))
        Next I

        'デフォルトのレイアウト名
        OldInput.Text = PrevName
    End Sub

    Private Sub DialogLayoutSave_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        NowInput.Focus()
    End Sub
#End Region

#Region "レイアウトを選択"
    Private Sub OldInput_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OldInput.SelectedIndexChanged
        NowInput.Text = OldInput.Text
        ' Uses the same +1 mapping as the constructor, so a name without a key selects the
        ' no-shortcut entry.
        Key.SelectedIndex = KeyList.IndexOf(OldInput.Text.ToUpper) + 1
    End Sub
#End Region

#Region "レイアウト名をチェック"
    ''' <summary>
    ''' レイアウト名のチェック
    ''' </summary>
    Private Function Check(ByVal Name As String, ByVal KeyNumber As Integer) As Boolean
        Name = Trim(Name).ToUpper

        If Name = "" Then
            MsgBox(DialogLayoutSave_Res.Res_NameError)
            Return False
        End If

        '予約済みのレイアウト名かチェック
        If LayoutManager.IsReservedName(Name) Then
            MsgBox(Name & DialogLayoutSave_Res.Res_ReservedNameError)
            Return False
        End If

        'レイアウト名の文字列チェック
        If ModuleString.CheckFileNameString(Name, True) = False Then
            Return False
        End If

        ' Duplicate checking is skipped when saving again under the previous name, so overwriting
        ' the current layout needs no confirmation.
        If PrevName <> Name Then
            'レイアウト名重複チェック

            Dim lname As String

            For I As Integer = 0 To LayoutArray.GetUpperBound(0)

                lname = LayoutArray(I).ToUpper

                If Name = lname Then
                    ' While the top view layout has not been saved yet, a name matching it is
                    ' treated as new and no prompt is shown.
                    If lname = ClassLayoutManager.TOP_LAYOUT_VIEW Then
                        '"TopVIew"は無条件で重複。
                        If LayoutManager.IsTopViewSaved() = False Then
                            Exit For
                        End If
                    End If

                    ' OK accepts the overwrite and ends the search; Cancel rejects the whole save.
                    If MsgBox(LayoutArray(I) & DialogLayoutSave_Res.Res_AlreadyExist, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then

                        Exit For
                    Else
                        Return False
                    End If
                End If
            Next
        End If


        If KeyNumber = 0 Then
            Return True
        End If

        ' Keeping the previous name with its own key asks no question.
        If (PrevName = Name And PrevKeyNumber = KeyNumber) Then
            Return True
        End If

        'ショートカットキーがすでに登録されている？
        If (Not String.IsNullOrEmpty(KeyList.Item(KeyNumber - 1))) Then
            Return MsgBox(String.Format(DialogLayoutSave_Res.Res_ShortCutKeyReplace, KeyList.Item(KeyNumber - 1)), MsgBoxStyle.OkCancel) = MsgBoxResult.Ok
        End If
        Return True

    End Function
#End Region

#Region "OKボタン"
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click

        If Check(NowInput.Text, Key.SelectedIndex) = False Then
            Exit Sub
        End If

        ' Setting DialogResult before Close lets ShowDialog callers see OK; when the check fails,
        ' the dialog stays open for correction.
        DialogResult = Windows.Forms.DialogResult.OK

        'フォームを閉じる
        Close()

    End Sub
#End Region

#Region "キャンセル"
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click

        DialogResult = Windows.Forms.DialogResult.Cancel

        Close()

    End Sub
#End Region

#Region "エンター押すと確認なしでOK"
    Private Sub NowInput_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NowInput.KeyPress
        ' Enter runs the same validation as the OK button, and marking the key handled stops it
        ' from reaching the text box.
        If e.KeyChar = Chr(Keys.Enter) Then
            OK_Button_Click(Nothing, Nothing)
            e.Handled = True
        End If
    End Sub
#End Region

#Region "リソース"
    ''' <summary>
    ''' リソースメッセージ
    ''' </summary>
    Private Sub InitResources()
        OK_Button.Text = DialogLayoutSave_Res.Res_OK
        Cancel_Button.Text = Res_Common.Res_Cancel
        Label1.Text = DialogLayoutSave_Res.Res_SaveAs
        Label2.Text = DialogLayoutSave_Res.Res_NameList
        Label4.Text = DialogLayoutSave_Res.Res_ShortCut
        Label3.Text = DialogLayoutSave_Res.Res_SaveName
        Me.Text = DialogLayoutSave_Res.Res_Title
    End Sub
#End Region

End Class
