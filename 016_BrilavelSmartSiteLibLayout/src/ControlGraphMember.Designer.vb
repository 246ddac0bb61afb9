<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlGraphMember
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
        Me.C_CH = New System.Windows.Forms.CheckBox()
        Me.C_Module = New System.Windows.Forms.ComboBox()
        Me.C_Member = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'C_CH
        '
        Me.C_CH.AutoSize = True
        Me.C_CH.Location = New System.Drawing.Point(3, 6)
        Me.C_CH.Name = "C_CH"
        Me.C_CH.Size = New System.Drawing.Size(43, 19)
        Me.C_CH.TabIndex = 0
        Me.C_CH.Text = "CH"
        Me.C_CH.UseVisualStyleBackColor = True
        '
        'C_Module
        '
        Me.C_Module.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_Module.Enabled = False
        Me.C_Module.FormattingEnabled = True
        Me.C_Module.Location = New System.Drawing.Point(58, 3)
        Me.C_Module.Name = "C_Module"
        Me.C_Module.Size = New System.Drawing.Size(246, 23)
        Me.C_Module.TabIndex = 1
        '
        'C_Member
        '
        Me.C_Member.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_Member.Enabled = False
        Me.C_Member.FormattingEnabled = True
        Me.C_Member.Location = New System.Drawing.Point(319, 3)
        Me.C_Member.Name = "C_Member"
        Me.C_Member.Size = New System.Drawing.Size(112, 23)
        Me.C_Member.TabIndex = 2
        '
        'ControlGraphMember
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.C_Member)
        Me.Controls.Add(Me.C_Module)
        Me.Controls.Add(Me.C_CH)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ControlGraphMember"
        Me.Size = New System.Drawing.Size(434, 27)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents C_CH As System.Windows.Forms.CheckBox
    Friend WithEvents C_Module As System.Windows.Forms.ComboBox
    Friend WithEvents C_Member As System.Windows.Forms.ComboBox

End Class
