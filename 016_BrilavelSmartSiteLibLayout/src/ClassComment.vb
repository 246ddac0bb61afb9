''' <summary>
''' Places a plain text label on the parent at Pos, centred and showing CreateData, and registers it
''' through Init as a Comment part with no attributes. Its text is edited with an input box reached
''' either from a context menu item inserted first or by double-clicking the label. An empty entry
''' or Cancel leaves the old text in place.
''' </summary>
Public Class ClassComment
    Inherits ClassFormControl

    Public Sub New(ByVal CreateData As String, ByVal SaveData As ControlSave, ByVal Pos As Point, ByVal a_Parent As Control, ByVal LayoutManager As ClassLayoutManager)
        MyBase.New(LayoutManager)
        ' Label1作成
        With Label1
            .Size = New Size(32, 12)
            .Location = Pos
            .Text = CreateData
            .TextAlign = ContentAlignment.MiddleCenter
            AddHandler .DoubleClick, AddressOf Me.Control_DoubleClick
        End With
        ' Forms.Controlsにadd
        a_Parent.Controls.Add(Label1)
        ' 基本設定 LayoutControlプロパティに設定
        Call Init(Label1, EnumLayoutPartsType.Comment, CreateData, SaveData, EnumAttribute.NA) '空のEnumを指定するとcompile errorになったので暫定対応 2012/08/16

        MenuChange = New System.Windows.Forms.MenuItem(My.Resources.Res_ClassLayout.Res_ChangeComment, AddressOf ChangeComment_Click)
        Me.Context.MenuItems.Add(0, MenuChange)
    End Sub

    Protected Overrides Sub DisposeFunc()
        Label1.Dispose()
    End Sub

    Private Label1 As Label = New Label
    Private MenuChange As MenuItem


    ' ############### MenuItem処理 ###############
    Private Sub ChangeComment_Click(ByVal sender As System.Object, ByVal e As EventArgs)
        Dim res As String = InputBox(My.Resources.Res_ClassLayout.Res_InputComment, My.Resources.Res_ClassLayout.Res_Comment, Me.LayoutControl.Text)
        If res <> "" Then
            Me.LayoutControl.Text = res
        End If
    End Sub


    ' ############### コントロールイベント処理 ###############
    Private Sub Control_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Double-click editing is limited to manage mode with moving enabled, so it has no effect
        ' during normal viewing.
        If MyBase.MoveEnabled AndAlso MainObject.ModuleAppSetting.IsManageMode Then
            ChangeComment_Click(sender, e)
        End If
    End Sub
End Class
