Imports Brilavel.SmartSite.Lib
Imports SmartSiteUtility.My.Resources

''' <summary>
''' Shows the result of a 2343 test receive (FormMeas2343) as text in a fixed-pitch box, so the
''' LSet-padded columns line up.
''' </summary>
Public Class Dialog2343AnyTest
    Inherits System.Windows.Forms.Form

    Private WithEvents TextResult As New TextBox
    Private WithEvents ButtonClose As New Button

    Public Sub New(ByVal DispMsg As String)
        ModuleFormTool.AutoScaleModeSetting(Me)
        Me.SuspendLayout()
        With TextResult
            .Multiline = True
            .ReadOnly = True
            .ScrollBars = ScrollBars.Both
            ' Turning WordWrap off and showing both scroll bars keeps long lines whole, so the
            ' padded columns stay aligned.
            .WordWrap = False
            .Location = New Point(12, 12)
            .Size = New Size(420, 300)
            ' Anchored on all four sides, the result box grows with the form while the close
            ' button stays at the lower right.
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            .Text = DispMsg
        End With
        With ButtonClose
            ' DialogResult OK closes the dialog on click without a handler, and as both
            ' AcceptButton and CancelButton the button also closes it on Enter and Esc.
            .DialogResult = DialogResult.OK
            .Location = New Point(357, 320)
            .Size = New Size(75, 23)
            .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            .Text = Dialog2343AnyTest_Res.Res_Button
        End With
        Me.Controls.Add(TextResult)
        Me.Controls.Add(ButtonClose)
        Me.AcceptButton = ButtonClose
        Me.CancelButton = ButtonClose
        Me.ClientSize = New Size(444, 355)
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = Dialog2343AnyTest_Res.Res_Title
        Me.ResumeLayout(False)
        ModuleFormTool.DefaultFontSetting(Me)
        ' The font is set after DefaultFontSetting, so the fixed-pitch font is the last one
        ' applied to the result box.
        TextResult.Font = New Font(FontFamily.GenericMonospace, 9)
    End Sub

End Class
