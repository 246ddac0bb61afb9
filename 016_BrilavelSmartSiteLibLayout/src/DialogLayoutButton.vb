' A selection dialog that runs in one of two modes chosen by the constructor: picking a button
' string, or picking a measurement member shown by its full name. The constructor stores the prior
' selection, picks the mode and fills ItemList through the matching init routine. The caller reads
' GetSelectMember after an OK close. In measurement mode the clear button also closes with OK but
' leaves no selection, so the property returns Nothing.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibLayout.My.Resources

Friend Class DialogLayoutButton
    ''' <summary>
    ''' ボタン
    ''' </summary>
    ''' <remarks></remarks>
    Const BUTTON As Integer = 0
    ''' <summary>
    ''' 測定項目
    ''' </summary>
    ''' <remarks></remarks>
    Const MEASLABEL As Integer = 1

    ''' <summary>
    ''' 選択用のボタンリスト
    ''' </summary>
    ''' <remarks></remarks>
    Private ButtonList As List(Of String)
    ''' <summary>
    ''' 選択用の測定項目リスト
    ''' </summary>
    ''' <remarks></remarks>
    Private MeasList As List(Of ClassMeasMember)

    Private Type As Integer
    ''' <summary>
    ''' 元の選択項目
    ''' </summary>
    ''' <remarks></remarks>
    Private SelectedObject As Object


    ''' <summary>
    ''' コンストラクタ（ボタン表示）
    ''' </summary>
    ''' <param name="ButtonData">ボタンに表示する文字列配列</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal ButtonData() As String, _
                   Optional ByVal MeasData As List(Of ClassMeasMember) = Nothing, _
                   Optional ByVal a_SelectedObject As Object = Nothing)

        MyBase.New

        Call AutoScaleModeSetting(Me)
        InitializeComponent()
        Call DefaultFontSetting(Me)

        Me.SelectedObject = a_SelectedObject

        ' ButtonData wins when both lists are given; MeasData is used only when ButtonData is
        ' Nothing, and with neither the list stays empty.
        If (Not ButtonData Is Nothing) Then
            ' The strings are copied into a new list, whereas MeasData below is kept as the
            ' caller's own list.
            Me.ButtonList = New List(Of String)(ButtonData)
            Me.Type = BUTTON
            Call ButtonInit()
        Else
            If (Not MeasData Is Nothing) Then
                Me.MeasList = MeasData
                Me.Type = MEASLABEL

                Call MeasLabelInit()
            End If
        End If
    End Sub

    ''' <summary>
    ''' ボタンコンボボックス初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ButtonInit()

        Me.Text = DialogLayoutButton_Res.Res_LayoutLinkBtn
        Me.Label.Text = DialogLayoutButton_Res.Res_LayoutLink

        For i As Integer = 0 To Me.ButtonList.Count - 1
            Me.ItemList.Items.Add(Me.ButtonList(i))
        Next

        If (Not Me.SelectedObject Is Nothing) Then
            Try
                ' A prior selection that is not a String makes DirectCast throw; the empty catch
                ' leaves the combo text as it was.
                Me.ItemList.Text = DirectCast(Me.SelectedObject, String)
            Catch ex As Exception

            End Try
        Else
            Me.ItemList.Text = Me.ItemList.Items(0)
        End If
    End Sub

    ''' <summary>
    ''' テキストボックス初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MeasLabelInit()
        Me.Text = DialogLayoutButton_Res.Res_MeasItemSetting
        Me.Label.Text = DialogLayoutButton_Res.Res_DispMeasItem
        Me.ButtonMemberClear.Text = DialogLayoutButton_Res.Res_MemberClear
        ' 選択項目が無い場合（新規の場合）はクリアーは操作不能
        Me.ButtonMemberClear.Visible = (Not Me.SelectedObject Is Nothing)

        ' Items are added in MeasList order, so a combo index equals a MeasList index, which
        ' GetSelectMember relies on.
        For Each obj As ClassMeasMember In Me.MeasList
            Me.ItemList.Items.Add(obj.FullName)
        Next

        If (Not Me.SelectedObject Is Nothing) Then
            Try
                ' IndexOf returns -1 when the prior member is not in the list, leaving nothing
                ' selected.
                Me.ItemList.SelectedIndex = Me.MeasList.IndexOf(Me.SelectedObject)
            Catch ex As Exception

            End Try
        Else
            Me.ItemList.SelectedIndex = 0
        End If

        ' The list and the form each grow by 46 pixels while the form moves left by half of that,
        ' 23, so its center stays put.
        Me.ItemList.Width += 46
        Me.Width += 46
        Me.Left -= 23
    End Sub

    ''' <summary>
    ''' 選択された測定項目を返す
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GetSelectMember() As ClassMeasMember
        Get
            ' -1 comes from the clear button or an unmatched prior member.
            If (Me.ItemList.SelectedIndex < 0) Then
                Return Nothing
            Else
                Return Me.MeasList(Me.ItemList.SelectedIndex)
            End If
        End Get
    End Property

    Protected Overrides Sub OK_Click()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ButtonMemberClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMemberClear.Click
        ' Clearing the index before closing with OK makes GetSelectMember return Nothing.
        Me.ItemList.SelectedIndex = -1
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
