Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.LibForm.My.Resources
Imports Res_Common = Brilavel.SmartSite.MainObject.My.Resources.Res_Common

''' <summary>
''' Setting dialog of the virtual calculation module: one ControlVirtualCalcModule per channel
''' (expression, dew point or sum). OK checks every used channel, hands the settings to the module
''' and, outside the map editor, writes its setting file. Nothing is sent to a device.
''' </summary>
Public Class FormVirtualCalcModule
    Inherits System.Windows.Forms.Form

    Private MeasModule As ClassVirtualCalcModule
    Private InMapEditor As Boolean
    Private SettingCALC As ModuleCALC.ClassSettingCALC
    ''' <summary>
    ''' Holds one entry per channel, indexed the same as SettingCALC.CH and CHControl.
    ''' </summary>
    Private Member() As ModuleMeasMember.ClassMeasMemberSetting

    Private TabSet As New TabControl
    Private CHControl() As ControlVirtualCalcModule
    Private LabelComment As New Label
    Private TextComment As New TextBox
    ''' <summary>
    ''' Declared WithEvents so the Handles clause on ButOK_Click can bind to it.
    ''' </summary>
    Private WithEvents ButOK As New Button
    Private WithEvents ButCancel As New Button

    Public Sub New(ByVal a_MeasModule As ClassVirtualCalcModule, ByVal a_InMapEditor As Boolean)
        AutoScaleModeSetting(Me)
        MeasModule = a_MeasModule
        InMapEditor = a_InMapEditor
        ' Must run before the layout code, because the number of tabs comes from Member.
        MeasModule.GetSetting(SettingCALC, Member)

        ' Layout is suspended while all controls are built, and resumed once on 189.
        Me.SuspendLayout()
        LabelComment.AutoSize = True
        LabelComment.Location = New Point(12, 15)
        LabelComment.Text = FormBaseMeas2_Res.Res_CHComment
        TextComment.Name = "TextComment"
        TextComment.Location = New Point(120, 12)
        TextComment.Size = New Size(300, 19)
        ' Limits typing to 40 characters; CheckCommentString checks the text again on OK.
        TextComment.MaxLength = 40
        TabSet.Location = New Point(8, 40)
        TabSet.Size = New Size(1085, 635)
        ' Makes one channel control per member, and each control sits on its own tab captioned
        ' with the member name.
        ReDim CHControl(Member.GetUpperBound(0))
        For i As Integer = 0 To CHControl.GetUpperBound(0)
            Dim Page As New TabPage(Member(i).Name)
            CHControl(i) = New ControlVirtualCalcModule(MeasModule)
            CHControl(i).Location = New Point(0, 0)
            Page.Controls.Add(CHControl(i))
            TabSet.TabPages.Add(Page)
        Next
        ButOK.Name = "ButOK"
        ButOK.Location = New Point(926, 685)
        ButOK.Size = New Size(80, 25)
        ButOK.Text = "OK"
        ButCancel.Location = New Point(1012, 685)
        ButCancel.Size = New Size(80, 25)
        ButCancel.Text = Res_Common.Res_Cancel
        ' Cancel closes with DialogResult.Cancel through CancelButton, with no handler, so nothing
        ' is written back.
        ButCancel.DialogResult = DialogResult.Cancel
        Me.Controls.AddRange(New Control() {LabelComment, TextComment, TabSet, ButOK, ButCancel})
        Me.CancelButton = ButCancel
        Me.ClientSize = New Size(1100, 720)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = MeasModule.FullName
        Me.ResumeLayout(False)
        DefaultFontSetting(Me)
    End Sub

    Private Sub FormVirtualCalcModule_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        TextComment.Text = SettingCALC.Comment
        For i As Integer = 0 To CHControl.GetUpperBound(0)
            ' The index tells each control which channel it edits.
            CHControl(i).LoadSetting(MeasModule, Member(i), SettingCALC.CH(i), i)
        Next
    End Sub

    ''' <summary>The first channel that fails is shown; nothing is stored until all pass.</summary>
    Private Function CheckSetting() As Boolean
        ' The comment is checked first, so a bad comment stops the check before any channel is
        ' looked at.
        If CheckCommentString(TextComment, True) = False Then Return False
        For i As Integer = 0 To CHControl.GetUpperBound(0)
            If CHControl(i).CheckSetting() = False Then
                ' Switches to the failing channel's tab so the user sees the problem.
                TabSet.SelectedIndex = i
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub ButOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButOK.Click
        ' On failure the dialog stays open and no setting is changed.
        If CheckSetting() = False Then Exit Sub

        SettingCALC.Comment = TextComment.Text
        For i As Integer = 0 To CHControl.GetUpperBound(0)
            Dim fUse As Boolean
            ' SaveSetting reports through fUse whether the channel is used, and that value becomes
            ' the member's Enabled.
            CHControl(i).SaveSetting(MeasModule, fUse, SettingCALC.CH(i), Member(i))
            Member(i).Enabled = fUse
        Next
        ' The module keeps its own ModuleID, since this dialog has no selector for it.
        MeasModule.SetSetting(SettingCALC, Member, MeasModule.ModuleID)

        ' In the map editor the dialog only returns OK; the editor saves the map.
        If InMapEditor = False Then
            MeasModule.SaveFile()
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
