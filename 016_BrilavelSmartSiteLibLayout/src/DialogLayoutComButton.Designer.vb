<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class DialogLayoutComButton
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelInfo = New System.Windows.Forms.Label()
        Me.LabelButton = New System.Windows.Forms.Label()
        Me.TextButton = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ColumnTarget = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ColumnCommand = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ColumnDelete = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelInfo
        '
        Me.LabelInfo.AutoSize = True
        Me.LabelInfo.Location = New System.Drawing.Point(12, 9)
        Me.LabelInfo.Name = "LabelInfo"
        Me.LabelInfo.Size = New System.Drawing.Size(0, 12)
        '
        'LabelButton
        '
        Me.LabelButton.AutoSize = True
        Me.LabelButton.Location = New System.Drawing.Point(12, 36)
        Me.LabelButton.Name = "LabelButton"
        Me.LabelButton.Size = New System.Drawing.Size(0, 12)
        '
        'TextButton
        '
        Me.TextButton.Location = New System.Drawing.Point(120, 33)
        Me.TextButton.Name = "TextButton"
        Me.TextButton.Size = New System.Drawing.Size(200, 19)
        Me.TextButton.TabIndex = 0
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnTarget, Me.ColumnCommand, Me.ColumnDelete})
        Me.DataGridView1.Location = New System.Drawing.Point(12, 60)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(460, 180)
        Me.DataGridView1.TabIndex = 1
        '
        'ColumnTarget
        '
        Me.ColumnTarget.Name = "ColumnTarget"
        Me.ColumnTarget.Width = 200
        '
        'ColumnCommand
        '
        Me.ColumnCommand.Name = "ColumnCommand"
        Me.ColumnCommand.Width = 180
        '
        'ColumnDelete
        '
        Me.ColumnDelete.Name = "ColumnDelete"
        Me.ColumnDelete.UseColumnTextForButtonValue = True
        Me.ColumnDelete.Width = 60
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(316, 250)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.TabIndex = 2
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(397, 250)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.TabIndex = 3
        '
        'DialogLayoutComButton
        '
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(484, 285)
        Me.Controls.Add(Me.LabelInfo)
        Me.Controls.Add(Me.LabelButton)
        Me.Controls.Add(Me.TextButton)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogLayoutComButton"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelInfo As System.Windows.Forms.Label
    Friend WithEvents LabelButton As System.Windows.Forms.Label
    Friend WithEvents TextButton As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ColumnTarget As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ColumnCommand As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ColumnDelete As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
