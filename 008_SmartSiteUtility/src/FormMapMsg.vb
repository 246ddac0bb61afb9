Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

''' <summary>
''' システムマップのエラー一覧(FormTreeView の保存時チェック)
''' 行のダブルクリックでそのモジュールの設定画面を開き、再チェック(Retry)か閉じる(Cancel)を返す
''' </summary>
Public Class FormMapMsg
    Inherits System.Windows.Forms.Form

    Private Const Res_Title As String = "システムマップのエラー"
    Private Const Res_Module As String = "モジュール"
    Private Const Res_Message As String = "内容"
    Private Const Res_Retry As String = "再チェック"
    Private Const Res_Close As String = "閉じる"

    Private WithEvents ListMsg As New ListView
    Private ButtonRetry As New Button
    Private ButtonClose As New Button
    ''' <summary>
    ''' Holds the same list that fills ListMsg, in the same order, so a selected row's index maps
    ''' straight back to its error entry. Adding or removing entries after construction would break
    ''' that mapping.
    ''' </summary>
    Private MsgList As List(Of SysDefine.ClassErrorMsg)

    ''' <summary>
    ''' a_Owner is set as Owner so that FormStartPosition.CenterParent can center the dialog over
    ''' it.
    ''' </summary>
    Public Sub New(ByVal a_MsgList As List(Of SysDefine.ClassErrorMsg), ByVal a_Owner As Form)
        MsgList = a_MsgList
        Me.Owner = a_Owner
        ModuleFormTool.AutoScaleModeSetting(Me)
        Me.Text = Res_Title
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(520, 260)
        With ListMsg
            .SetBounds(12, 12, 496, 200)
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            .View = View.Details
            .FullRowSelect = True
            .Columns.Add(Res_Module, 180)
            .Columns.Add(Res_Message, 300)
            For Each m As SysDefine.ClassErrorMsg In MsgList
                ' An entry without Obj gets an empty module column, but its message still appears
                ' in the second column.
                .Items.Add(If(m.Obj Is Nothing, "", m.Obj.FullName)).SubItems.Add(m.ErrMsg)
            Next
        End With
        ButtonRetry.Text = Res_Retry
        ' Giving each button a DialogResult lets a click close the modal dialog with that result
        ' without any Click handler.
        ButtonRetry.DialogResult = Windows.Forms.DialogResult.Retry
        ButtonRetry.SetBounds(332, 224, 85, 25)
        ButtonClose.Text = Res_Close
        ButtonClose.DialogResult = Windows.Forms.DialogResult.Cancel
        ButtonClose.SetBounds(423, 224, 85, 25)
        ButtonRetry.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        ButtonClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.Controls.AddRange(New Control() {ListMsg, ButtonRetry, ButtonClose})
        ' Pressing Esc ends the dialog with Cancel, the same as clicking the Close button.
        Me.CancelButton = ButtonClose
        ModuleFormTool.DefaultFontSetting(Me)
    End Sub

    Private Sub ListMsg_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListMsg.DoubleClick
        ' A double-click that leaves no row selected is ignored.
        If ListMsg.SelectedIndices.Count = 0 Then Exit Sub
        ' Only the first selected index is used, even if several rows are selected.
        Dim m As SysDefine.ClassErrorMsg = MsgList(ListMsg.SelectedIndices(0))
        ' An entry without an object has no settings form, so the double-click does nothing. The
        ' dialog stays open so the user can then choose Retry.
        If m.Obj IsNot Nothing Then m.Obj.ShowSettingForm()
    End Sub

End Class
