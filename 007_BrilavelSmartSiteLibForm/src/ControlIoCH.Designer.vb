<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlIoCH
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupCH = New System.Windows.Forms.GroupBox()
        Me.LabelLogic = New System.Windows.Forms.Label()
        Me.LabelComment = New System.Windows.Forms.Label()
        Me.RadioActiveHi = New System.Windows.Forms.RadioButton()
        Me.RadioActiveLo = New System.Windows.Forms.RadioButton()
        Me.TextComment = New System.Windows.Forms.TextBox()
        Me.CheckUse = New System.Windows.Forms.CheckBox()
        Me.GroupCH.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupCH
        '
        Me.GroupCH.Controls.Add(Me.LabelLogic)
        Me.GroupCH.Controls.Add(Me.LabelComment)
        Me.GroupCH.Controls.Add(Me.RadioActiveHi)
        Me.GroupCH.Controls.Add(Me.RadioActiveLo)
        Me.GroupCH.Controls.Add(Me.TextComment)
        Me.GroupCH.Controls.Add(Me.CheckUse)
        Me.GroupCH.Location = New System.Drawing.Point(0, 0)
        Me.GroupCH.Name = "GroupCH"
        Me.GroupCH.Size = New System.Drawing.Size(254, 98)
        Me.GroupCH.TabIndex = 0
        Me.GroupCH.TabStop = False
        Me.GroupCH.Text = "CH"
        '
        'LabelLogic
        '
        Me.LabelLogic.AutoSize = True
        Me.LabelLogic.Location = New System.Drawing.Point(128, 21)
        Me.LabelLogic.Name = "LabelLogic"
        Me.LabelLogic.Size = New System.Drawing.Size(29, 12)
        Me.LabelLogic.TabIndex = 13
        Me.LabelLogic.Text = "論理"
        '
        'LabelComment
        '
        Me.LabelComment.AutoSize = True
        Me.LabelComment.Location = New System.Drawing.Point(15, 48)
        Me.LabelComment.Name = "LabelComment"
        Me.LabelComment.Size = New System.Drawing.Size(38, 12)
        Me.LabelComment.TabIndex = 12
        Me.LabelComment.Text = "コメント"
        '
        'RadioActiveHi
        '
        Me.RadioActiveHi.AutoSize = True
        Me.RadioActiveHi.Location = New System.Drawing.Point(163, 19)
        Me.RadioActiveHi.Name = "RadioActiveHi"
        Me.RadioActiveHi.Size = New System.Drawing.Size(76, 16)
        Me.RadioActiveHi.TabIndex = 4
        Me.RadioActiveHi.TabStop = True
        Me.RadioActiveHi.Text = "アクティブHi"
        Me.RadioActiveHi.UseVisualStyleBackColor = True
        '
        'RadioActiveLo
        '
        Me.RadioActiveLo.AutoSize = True
        Me.RadioActiveLo.Location = New System.Drawing.Point(163, 41)
        Me.RadioActiveLo.Name = "RadioActiveLo"
        Me.RadioActiveLo.Size = New System.Drawing.Size(77, 16)
        Me.RadioActiveLo.TabIndex = 3
        Me.RadioActiveLo.TabStop = True
        Me.RadioActiveLo.Text = "アクティブLo"
        Me.RadioActiveLo.UseVisualStyleBackColor = True
        '
        'TextComment
        '
        Me.TextComment.Location = New System.Drawing.Point(17, 67)
        Me.TextComment.MaxLength = 20
        Me.TextComment.Name = "TextComment"
        Me.TextComment.Size = New System.Drawing.Size(223, 19)
        Me.TextComment.TabIndex = 2
        '
        'CheckUse
        '
        Me.CheckUse.AutoSize = True
        Me.CheckUse.Checked = True
        Me.CheckUse.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckUse.Location = New System.Drawing.Point(17, 19)
        Me.CheckUse.Name = "CheckUse"
        Me.CheckUse.Size = New System.Drawing.Size(67, 16)
        Me.CheckUse.TabIndex = 1
        Me.CheckUse.Text = "使用する"
        Me.CheckUse.UseVisualStyleBackColor = True
        '
        'ControlIoCH
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.GroupCH)
        Me.Name = "ControlIoCH"
        Me.Size = New System.Drawing.Size(254, 98)
        Me.GroupCH.ResumeLayout(False)
        Me.GroupCH.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents CheckUse As System.Windows.Forms.CheckBox
    Private WithEvents TextComment As System.Windows.Forms.TextBox
    Private WithEvents GroupCH As System.Windows.Forms.GroupBox
    Private WithEvents RadioActiveHi As System.Windows.Forms.RadioButton
    Private WithEvents RadioActiveLo As System.Windows.Forms.RadioButton
    Private WithEvents LabelComment As System.Windows.Forms.Label
    Private WithEvents LabelLogic As System.Windows.Forms.Label
End Class
