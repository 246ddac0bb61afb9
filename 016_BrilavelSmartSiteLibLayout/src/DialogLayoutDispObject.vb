' Dialog that creates or edits one display-object setting: the user picks a display object, one of
' its items, a display format (text, color or button), a border style and a button caption. The
' constructor fills the object list from the system manager, then either applies defaults or loads
' the passed setting. Changing the object refills the item list, and changing the item resets the
' caption. On OK, CheckSetting validates and the caller reads the result through GetSetting.
' RadioFormat fixes the index order 0 text, 1 color, 2 button, which both loading and saving use
' as ControlType.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibLayout.My.Resources
Imports Res_Common = Brilavel.SmartSite.MainObject.My.Resources.Res_Common
Imports Brilavel.SmartSite.LibLayout.My.Resources.Res_DialogLayoutDispObject

Friend Class DialogLayoutDispObject

	'システム管理リソース
	Private SysManager As MainObject.ClassSystemManager

	'表示形式ラジオボタン参照リスト
	Private RadioFormat() As RadioButton

#Region " コンストラクタ"
	''' <summary>コンストラクタ</summary>
	''' <param name="aSysManager">システムリソース群</param>
	''' <param name="Setting">表示オブジェクト設定。新規作成時 null</param>
	''' <remarks></remarks>
	Public Sub New(ByVal aSysManager As MainObject.ClassSystemManager, _
					ByVal Setting As DispObjectItem)

		' Scaling is set before the controls are built, the font after, and the localized text
		' only once the controls exist.
		ModuleFormTool.AutoScaleModeSetting(Me)
		InitializeComponent()
		ModuleFormTool.DefaultFontSetting(Me)
		InitResources()

		Me.SysManager = aSysManager

		'ラジオボタンコントロール配列
		RadioFormat = New RadioButton() {RadioText, RadioColor, RadioButton}

		'表示オブジェクトコンボボックス設定
		With ComboObject
			.DisplayMember = "ObjectName"
			' OK is disabled just below when this list is empty.
			.DataSource = SysManager.GetAllDispObject()
		End With

		'境界線スタイルコンボボックス設定
		ComboBorderStyle.Items.AddRange(New String() {Res_None, Res_SolidLine, "3D"})

		'OKボタン
		OK_Button.Enabled = (ComboObject.Items.Count > 0)

		'表示形式設定可否
		PanelFormat.Enabled = (Setting Is Nothing)

		'設定が空の場合デフォルト値を設定
		If (Setting Is Nothing) Then
			'表示オブジェクトが選択可能の場合選択
			If ComboObject.Items.Count > 0 Then
				ComboObject.SelectedIndex = 0
				' Needed because an item refill keeps the previous index, which is -1 on the first
				' fill, and -1 leaves the item list unselected.
				If ComboItem.Items.Count > 0 Then ComboItem.SelectedIndex = 0
			End If
			'表示形式初期値
			RadioFormat(0).Checked = True
			'境界線スタイル初期値
			ComboBorderStyle.SelectedIndex = 0
			'ボタンキャプション初期値
			TextBtnCaption.Text = ComboItem.Text
			' Defaults done; the loading steps below run only when editing.
			Return
		End If

		'表示オブジェクト
		ComboObject.SelectedItem = SysManager.GetDispObject(Setting.ObjectID)

		'表示項目
		Try
			' An out-of-range stored index throws; the catch keeps whatever selection the object
			' refill produced.
			ComboItem.SelectedIndex = Setting.ItemIndex
		Catch ex As Exception
			'NOP
		End Try

		'表示形式
		Try
			' A ControlType outside 0 to 2 throws IndexOutOfRangeException and falls back to text.
			RadioFormat(Setting.ControlType).Checked = True
		Catch ex As Exception
			RadioFormat(0).Checked = True
		End Try

		'境界線のスタイル
		Try
			ComboBorderStyle.SelectedIndex = Setting.BorderStyle
		Catch ex As Exception
			ComboBorderStyle.SelectedIndex = 0
		End Try

		'ボタンキャプション
		If ModuleString.IsNullOrEmpty(Setting.Text) Then
			' An empty stored caption falls back to the item name, matching the default for new
			' settings.
			TextBtnCaption.Text = ComboItem.Text
		Else
			TextBtnCaption.Text = Setting.Text
		End If

		' Set directly so caption enablement matches the loaded format even if no checked-change
		' event ran.
		LabelBtnCaption.Enabled = RadioButton.Checked
		TextBtnCaption.Enabled = RadioButton.Checked

	End Sub
#End Region

#Region " 設定初期化メソッド"
	''' <summary>ComboObject.SelectedIndexChanged</summary>
	''' <remarks></remarks>
	Private Sub ComboObject_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboObject.SelectedIndexChanged


		' Saved before the clear resets it, so the same position is kept when switching objects.
		' For example, index 2 stays 2 if the new object has at least 3 items. Otherwise the throw
		' selects 0.
		Dim ItemIndex As Integer = ComboItem.SelectedIndex

		'項目リストのクリア
		ComboItem.Items.Clear()

		Dim IDispObject As MainObject.IDispObject = TryCast(ComboObject.SelectedItem, MainObject.IDispObject)

		' An object with no items leaves the list empty, and CheckSetting then rejects the dialog.
		If IDispObject Is Nothing OrElse IDispObject.ItemCount = 0 Then Return

		'表示項目リストを展開する
		For i As Integer = 0 To IDispObject.ItemCount - 1
			ComboItem.Items.Add(IDispObject.ItemName(i))
		Next

		'ユーザーの選択した項目が選択可能な場合、選択を継続
		Try
			ComboItem.SelectedIndex = ItemIndex
		Catch ex As Exception
			ComboItem.SelectedIndex = 0
		End Try

	End Sub
#End Region

#Region " 設定取得メソッド"
	''' <summary>設定取得メソッド</summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function GetSetting() As DispObjectItem

		'表示オブジェクト取得
		Dim Setting As New DispObjectItem
		Dim IDispObject As MainObject.IDispObject = TryCast(ComboObject.SelectedItem, MainObject.IDispObject)

		' With no object selected, the setting is returned with its default field values.
		If IDispObject IsNot Nothing Then
			With Setting
				.ObjectID = IDispObject.ObjectID
				.ItemIndex = ComboItem.SelectedIndex
				'Index=0:[No Select]なのでフォローする
				If .ItemIndex < 0 Then .ItemIndex = 0
				' The first checked radio gives ControlType; if none is checked the default stays.
				For i As Integer = 0 To RadioFormat.GetUpperBound(0)
					If RadioFormat(i).Checked Then
						.ControlType = i
						Exit For
					End If
				Next
				' Border index follows the list order: 0 none, 1 solid line, 2 3D.
				.BorderStyle = ComboBorderStyle.SelectedIndex
				.Text = TextBtnCaption.Text
			End With
		End If

		Return Setting
		
	End Function
#End Region

#Region " チェックメソッド"
	''' <summary>設定チェックメソッド</summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function CheckSetting() As Boolean

		Dim Control As Control = Nothing
		Dim Message As String = Nothing

		' The checks run in order, so only the first missing input is reported and focused.
		If ComboObject.SelectedIndex < 0 Then
			Control = ComboObject
			Message = Res_SetObject
		ElseIf ComboItem.SelectedIndex < 0 Then
			Control = ComboItem
			Message = Res_SetItem
		ElseIf RadioButton.Checked AndAlso _
		  ModuleString.IsNullOrEmpty(TextBtnCaption.Text) Then
			Control = TextBtnCaption
			Message = Res_Note1 + ControlChars.CrLf + Res_Note2
		Else
			Return True
		End If

		MsgBox(Message, MsgBoxStyle.Exclamation)

		If Control IsNot Nothing Then Control.Focus()

		Return False
		
	End Function
#End Region

#Region " OKボタンイベント"
	Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click

		' On a failed check the dialog stays open with focus on the offending control.
		If CheckSetting() = False Then Return

		Me.DialogResult = Windows.Forms.DialogResult.OK
		Me.Close()

	End Sub
#End Region

#Region " キャンセルボタンイベント"
	Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

		Me.DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Close()

	End Sub
#End Region

#Region " ラジオボタンチェンジイベント"
	''' <summary>
	''' Border style applies only to text and color formats, and the caption only to the button
	''' format.
	''' </summary>
	Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioColor.CheckedChanged, RadioButton.CheckedChanged, RadioText.CheckedChanged

		PanelBorderStyle.Enabled = RadioButton.Checked = False
		LabelBtnCaption.Enabled = RadioButton.Checked
		TextBtnCaption.Enabled = RadioButton.Checked

	End Sub
#End Region

#Region " 表示項目選択変更イベント"
	Private Sub ComboItem_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboItem.SelectedIndexChanged

		' Also runs during object refills, so any caption typed earlier is replaced by the item
		' name.
		TextBtnCaption.Text = ComboItem.Text

	End Sub
#End Region

#Region " リソース設定"
	'ここから下はダイアログボックスのコードになります

#Region " ローカライズ用ファイル操作"
	''' <summary>
	'''表示文字の解決およびコントロール初期化処理
	''' </summary>
	''' <remarks></remarks>
	Private Sub InitResources()

		'リソースデータの割り当て
		GroupItem.Text = Res_ItemSetting
		GroupFormat.Text = Res_Format
		LabelObject.Text = Res_Object
		LabelItem.Text = Res_Item
		LabelBtnCaption.Text = Res_BtnCaption
		RadioText.Text = Res_Text
		RadioColor.Text = Res_Color
		RadioButton.Text = Res_Button
		LabelBorderStyle.Text = Res_BorderStyle

		Cancel_Button.Text = Res_Common.Res_Cancel
		'メインタイトル
		Me.Text = Res_Title

	End Sub

#End Region

#End Region

End Class
