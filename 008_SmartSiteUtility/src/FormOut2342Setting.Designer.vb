<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOut2342Setting
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.ColumnRowNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnMember = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.Column2342 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.Label1 = New System.Windows.Forms.Label
        Me.PopupMenu = New System.Windows.Forms.ContextMenu
        Me.MenuDelete = New System.Windows.Forms.MenuItem
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.ButCancel = New System.Windows.Forms.Button
        Me.ButOK = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.DataGridView1.ColumnHeadersHeight = 30
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnRowNo, Me.ColumnMember, Me.Column2342})
        Me.DataGridView1.Location = New System.Drawing.Point(14, 122)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidth = 25
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.RowTemplate.Height = 30
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(888, 456)
        Me.DataGridView1.TabIndex = 0
        '
        'ColumnRowNo
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.WindowText
        Me.ColumnRowNo.DefaultCellStyle = DataGridViewCellStyle4
        Me.ColumnRowNo.Frozen = True
        Me.ColumnRowNo.HeaderText = ""
        Me.ColumnRowNo.Name = "ColumnRowNo"
        Me.ColumnRowNo.ReadOnly = True
        Me.ColumnRowNo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnRowNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColumnRowNo.ToolTipText = "出力の判断は、番号の小さい順から行われます。"
        Me.ColumnRowNo.Width = 27
        '
        'ColumnMember
        '
        Me.ColumnMember.FillWeight = 112.6235!
        Me.ColumnMember.Frozen = True
        Me.ColumnMember.HeaderText = "アラーム対象の測定項目　　　　　　　　　　　　　　　　　　　　　　　　>>"
        Me.ColumnMember.Name = "ColumnMember"
        Me.ColumnMember.Width = 345
        '
        'Column2342
        '
        Me.Column2342.FillWeight = 168.1529!
        Me.Column2342.Frozen = True
        Me.Column2342.HeaderText = "出力先2342の測定項目(CH)"
        Me.Column2342.Name = "Column2342"
        Me.Column2342.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column2342.Width = 345
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(70, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(792, 46)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "測定項目がアラーム状態になったとき、2342出力モジュールにアラーム状態を出力することができます。(ON)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "アラーム履歴画面で、対象となる測定項目の「確認」が" & _
            "行われると、出力は解除されます。              (OFF)"
        '
        'PopupMenu
        '
        Me.PopupMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuDelete})
        '
        'MenuDelete
        '
        Me.MenuDelete.Index = 0
        Me.MenuDelete.Text = "行の削除"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(451, 15)
        Me.Button2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(82, 25)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "行の追加"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(540, 15)
        Me.Button3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(100, 25)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "選択行の削除"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(441, 582)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(461, 14)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "行を削除するときは、行を選択してDeleteキーを押してください"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButCancel
        '
        Me.ButCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButCancel.Location = New System.Drawing.Point(485, 600)
        Me.ButCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButCancel.Name = "ButCancel"
        Me.ButCancel.Size = New System.Drawing.Size(121, 40)
        Me.ButCancel.TabIndex = 6
        Me.ButCancel.Text = "キャンセル"
        '
        'ButOK
        '
        Me.ButOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButOK.Location = New System.Drawing.Point(308, 600)
        Me.ButOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButOK.Name = "ButOK"
        Me.ButOK.Size = New System.Drawing.Size(121, 40)
        Me.ButOK.TabIndex = 7
        Me.ButOK.Text = "OK"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(70, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 15)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "機能説明"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(70, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(833, 15)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "アラーム対象の測定項目と、出力先2342の測定項目(CH)を設定してください。"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(70, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(792, 28)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "1つの出力先CHに複数の測定項目を割り当てた場合、OR出力(いずれかがアラーム状態でON出力)となります。"
        '
        'FormOut2342Setting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(916, 649)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ButCancel)
        Me.Controls.Add(Me.ButOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(677, 682)
        Me.Name = "FormOut2342Setting"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "2342出力モジュールへのアラーム出力機能の設定"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Protected WithEvents PopupMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ButCancel As System.Windows.Forms.Button
    Friend WithEvents ButOK As System.Windows.Forms.Button
    Friend WithEvents ColumnRowNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnMember As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column2342 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
