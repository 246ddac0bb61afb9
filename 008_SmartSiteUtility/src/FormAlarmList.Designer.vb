<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAlarmList
    Inherits FormWarningList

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
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.AllSign = New System.Windows.Forms.Button()
        Me.L_All = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.L_Alarm = New System.Windows.Forms.Label()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.MenuModuleSetting = New System.Windows.Forms.MenuItem()
        Me.MenuBar = New System.Windows.Forms.MenuItem()
        Me.Menu_Wave = New System.Windows.Forms.MenuItem()
        Me.MenuRemoveComment = New System.Windows.Forms.MenuItem()
        Me.MenuBar2 = New System.Windows.Forms.MenuItem()
        Me.MenuComment = New System.Windows.Forms.MenuItem()
        Me.MenuEditComment = New System.Windows.Forms.MenuItem()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuFileExcel = New System.Windows.Forms.MenuItem()
        Me.MenuFileCSV = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuDispSize = New System.Windows.Forms.MenuItem()
        Me.MenuFont8 = New System.Windows.Forms.MenuItem()
        Me.MenuFont9 = New System.Windows.Forms.MenuItem()
        Me.MenuFont10 = New System.Windows.Forms.MenuItem()
        Me.MenuFont11 = New System.Windows.Forms.MenuItem()
        Me.MenuFont12 = New System.Windows.Forms.MenuItem()
        Me.MenuDispItem = New System.Windows.Forms.MenuItem()
        Me.MenuDispKindItem = New System.Windows.Forms.MenuItem()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        CType(Me.WarningDataTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoEllipsis = True
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 239)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(466, 11)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "未確認の履歴をクリックすると確認済みになります。またモニター実行中は、アラーム状態(出力)を解除します。"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AllSign
        '
        Me.AllSign.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AllSign.Location = New System.Drawing.Point(889, 11)
        Me.AllSign.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.AllSign.Name = "AllSign"
        Me.AllSign.Size = New System.Drawing.Size(87, 29)
        Me.AllSign.TabIndex = 7
        Me.AllSign.Text = "全て確認"
        Me.AllSign.UseVisualStyleBackColor = True
        '
        'L_All
        '
        Me.L_All.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.L_All.AutoSize = True
        Me.L_All.Location = New System.Drawing.Point(163, 4)
        Me.L_All.Name = "L_All"
        Me.L_All.Size = New System.Drawing.Size(10, 15)
        Me.L_All.TabIndex = 9
        Me.L_All.Text = " "
        Me.L_All.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.Location = New System.Drawing.Point(3, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(154, 19)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "全件数："
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.Location = New System.Drawing.Point(179, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(204, 19)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "未確認件数："
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'L_Alarm
        '
        Me.L_Alarm.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.L_Alarm.AutoSize = True
        Me.L_Alarm.Location = New System.Drawing.Point(389, 4)
        Me.L_Alarm.Name = "L_Alarm"
        Me.L_Alarm.Size = New System.Drawing.Size(10, 15)
        Me.L_Alarm.TabIndex = 12
        Me.L_Alarm.Text = " "
        Me.L_Alarm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuModuleSetting, Me.MenuBar, Me.Menu_Wave, Me.MenuRemoveComment, Me.MenuBar2, Me.MenuComment, Me.MenuEditComment})
        '
        'MenuModuleSetting
        '
        Me.MenuModuleSetting.Index = 0
        Me.MenuModuleSetting.Text = "の設定..."
        '
        'MenuBar
        '
        Me.MenuBar.Index = 1
        Me.MenuBar.Text = "-"
        '
        'Menu_Wave
        '
        Me.Menu_Wave.Index = 2
        Me.Menu_Wave.Text = "波形を開く"
        '
        'MenuRemoveComment
        '
        Me.MenuRemoveComment.Index = 3
        Me.MenuRemoveComment.Text = "コメント行を削除する"
        '
        'MenuBar2
        '
        Me.MenuBar2.Index = 4
        Me.MenuBar2.Text = "-"
        '
        'MenuComment
        '
        Me.MenuComment.Index = 5
        Me.MenuComment.Text = "コメント行を追加する"
        '
        'MenuEditComment
        '
        Me.MenuEditComment.Index = 6
        Me.MenuEditComment.Text = "コメントを編集する"
        Me.MenuEditComment.Visible = False
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFileExcel, Me.MenuFileCSV})
        Me.MenuItem1.Text = "ファイル(&F)"
        '
        'MenuFileExcel
        '
        Me.MenuFileExcel.Index = 0
        Me.MenuFileExcel.Text = "Microsoft Excelに貼り付け..."
        '
        'MenuFileCSV
        '
        Me.MenuFileCSV.Index = 1
        Me.MenuFileCSV.Text = "CSVファイルに出力..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuDispSize, Me.MenuDispItem, Me.MenuDispKindItem})
        Me.MenuItem2.Text = "表示(&V)"
        '
        'MenuDispSize
        '
        Me.MenuDispSize.Index = 0
        Me.MenuDispSize.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFont8, Me.MenuFont9, Me.MenuFont10, Me.MenuFont11, Me.MenuFont12})
        Me.MenuDispSize.Text = "文字サイズ"
        '
        'MenuFont8
        '
        Me.MenuFont8.Index = 0
        Me.MenuFont8.Text = "8 pt"
        '
        'MenuFont9
        '
        Me.MenuFont9.Checked = True
        Me.MenuFont9.Index = 1
        Me.MenuFont9.Text = "9 pt"
        '
        'MenuFont10
        '
        Me.MenuFont10.Index = 2
        Me.MenuFont10.Text = "10 pt"
        '
        'MenuFont11
        '
        Me.MenuFont11.Index = 3
        Me.MenuFont11.Text = "11 pt"
        '
        'MenuFont12
        '
        Me.MenuFont12.Index = 4
        Me.MenuFont12.Text = "12 pt"
        '
        'MenuDispItem
        '
        Me.MenuDispItem.Index = 1
        Me.MenuDispItem.Text = "表示項目の選択..."
        '
        'MenuDispKindItem
        '
        Me.MenuDispKindItem.Index = 2
        Me.MenuDispKindItem.Text = "表示種類の選択..."
        Me.MenuDispKindItem.Visible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 210.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.L_Alarm, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.L_All, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(348, 16)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(535, 24)
        Me.TableLayoutPanel1.TabIndex = 14
        '
        'FormAlarmList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(994, 266)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.AllSign)
        Me.Controls.Add(Me.Label1)
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(1010, 116)
        Me.Name = "FormAlarmList"
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "アラーム履歴"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.AllSign, 0)
        Me.Controls.SetChildIndex(Me.TableLayoutPanel1, 0)
        CType(Me.WarningDataTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AllSign As System.Windows.Forms.Button
    Friend WithEvents L_All As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents L_Alarm As System.Windows.Forms.Label
    Protected WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuModuleSetting As System.Windows.Forms.MenuItem
    Friend WithEvents MenuBar As System.Windows.Forms.MenuItem
    Friend WithEvents Menu_Wave As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFileExcel As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFileCSV As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuDispSize As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFont8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFont9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFont10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFont11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFont12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuDispItem As System.Windows.Forms.MenuItem
    Friend WithEvents MenuDispKindItem As System.Windows.Forms.MenuItem
    Friend WithEvents MenuBar2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuComment As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRemoveComment As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEditComment As System.Windows.Forms.MenuItem
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
