<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlDemand
    Inherits System.Windows.Forms.UserControl

    'UserControl は dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DemandGridView = New System.Windows.Forms.DataGridView()
        Me.MailAdr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IPAdr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Combo2342Select = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ChkGeneration = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ChkRecovery = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CMDGeneration = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CMDRecovery = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Butt2342Setting = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ComboDemandLV = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ChkDemandL = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ChkDemandH = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.fChange = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        CType(Me.DemandGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DemandGridView
        '
        Me.DemandGridView.AllowUserToAddRows = False
        Me.DemandGridView.AllowUserToResizeRows = False
        Me.DemandGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DemandGridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DemandGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DemandGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.MailAdr, Me.IPAdr, Me.Combo2342Select, Me.ChkGeneration, Me.ChkRecovery, Me.CMDGeneration, Me.CMDRecovery, Me.Butt2342Setting, Me.ComboDemandLV, Me.ChkDemandL, Me.ChkDemandH, Me.fChange})
        Me.DemandGridView.Location = New System.Drawing.Point(1, 1)
        Me.DemandGridView.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DemandGridView.Name = "DemandGridView"
        Me.DemandGridView.RowTemplate.Height = 21
        Me.DemandGridView.Size = New System.Drawing.Size(646, 434)
        Me.DemandGridView.TabIndex = 0
        '
        'MailAdr
        '
        Me.MailAdr.HeaderText = "メール送信先"
        Me.MailAdr.Name = "MailAdr"
        '
        'IPAdr
        '
        Me.IPAdr.HeaderText = "警告灯 IP アドレス"
        Me.IPAdr.Name = "IPAdr"
        '
        'Combo2342Select
        '
        Me.Combo2342Select.HeaderText = "2342のチャンネルを選択する"
        Me.Combo2342Select.Name = "Combo2342Select"
        '
        'ChkGeneration
        '
        Me.ChkGeneration.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ChkGeneration.FillWeight = 44.10064!
        Me.ChkGeneration.HeaderText = "発生メールを送信する"
        Me.ChkGeneration.Name = "ChkGeneration"
        Me.ChkGeneration.Width = 70
        '
        'ChkRecovery
        '
        Me.ChkRecovery.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ChkRecovery.FillWeight = 44.10064!
        Me.ChkRecovery.HeaderText = "解除メールを送信する"
        Me.ChkRecovery.Name = "ChkRecovery"
        Me.ChkRecovery.Width = 70
        '
        'CMDGeneration
        '
        Me.CMDGeneration.HeaderText = "発生時コマンド"
        Me.CMDGeneration.Name = "CMDGeneration"
        '
        'CMDRecovery
        '
        Me.CMDRecovery.HeaderText = "復旧時コマンド"
        Me.CMDRecovery.Name = "CMDRecovery"
        '
        'Butt2342Setting
        '
        Me.Butt2342Setting.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Butt2342Setting.DefaultCellStyle = DataGridViewCellStyle1
        Me.Butt2342Setting.HeaderText = "2342の設定"
        Me.Butt2342Setting.Name = "Butt2342Setting"
        Me.Butt2342Setting.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Butt2342Setting.Text = "変更"
        Me.Butt2342Setting.UseColumnTextForButtonValue = True
        Me.Butt2342Setting.Width = 70
        '
        'ComboDemandLV
        '
        Me.ComboDemandLV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ComboDemandLV.FillWeight = 44.10064!
        Me.ComboDemandLV.HeaderText = "対象の警報レベル"
        Me.ComboDemandLV.MinimumWidth = 40
        Me.ComboDemandLV.Name = "ComboDemandLV"
        Me.ComboDemandLV.Width = 70
        '
        'ChkDemandL
        '
        Me.ChkDemandL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ChkDemandL.FillWeight = 20.0!
        Me.ChkDemandL.HeaderText = "デマンド値1を使用する"
        Me.ChkDemandL.MinimumWidth = 20
        Me.ChkDemandL.Name = "ChkDemandL"
        Me.ChkDemandL.Width = 70
        '
        'ChkDemandH
        '
        Me.ChkDemandH.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ChkDemandH.FillWeight = 20.0!
        Me.ChkDemandH.HeaderText = "デマンド値2を使用する"
        Me.ChkDemandH.MinimumWidth = 20
        Me.ChkDemandH.Name = "ChkDemandH"
        Me.ChkDemandH.Width = 70
        '
        'fChange
        '
        Me.fChange.FillWeight = 88.20128!
        Me.fChange.HeaderText = "STATE"
        Me.fChange.Name = "fChange"
        '
        'ControlDemand
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.DemandGridView)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "ControlDemand"
        Me.Size = New System.Drawing.Size(651, 439)
        CType(Me.DemandGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DemandGridView As System.Windows.Forms.DataGridView
    Friend WithEvents MailAdr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IPAdr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Combo2342Select As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ChkGeneration As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ChkRecovery As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CMDGeneration As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CMDRecovery As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Butt2342Setting As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ComboDemandLV As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ChkDemandL As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ChkDemandH As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents fChange As System.Windows.Forms.DataGridViewCheckBoxColumn

End Class
