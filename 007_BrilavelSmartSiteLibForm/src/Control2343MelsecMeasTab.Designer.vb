<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2343MelsecMeasTab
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

    'メモ: 以下のプロシージャはWindows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtComCycle = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TxtCommand = New System.Windows.Forms.TextBox
        Me.LabCommandW = New System.Windows.Forms.Label
        Me.GridCommand_W = New System.Windows.Forms.DataGridView
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GridCommand_R = New System.Windows.Forms.DataGridView
        Me.Label9 = New System.Windows.Forms.Label
        Me.cboDevice = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtPCCode = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TxtAgencyCode = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.LabCommandR = New System.Windows.Forms.Label
        Me.LabCharLength = New System.Windows.Forms.Label
        CType(Me.GridCommand_W, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.GridCommand_R, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "通信周期"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtComCycle
        '
        Me.txtComCycle.Location = New System.Drawing.Point(72, 14)
        Me.txtComCycle.MaxLength = 4
        Me.txtComCycle.Name = "txtComCycle"
        Me.txtComCycle.Size = New System.Drawing.Size(33, 19)
        Me.txtComCycle.TabIndex = 2
        Me.txtComCycle.Text = "1"
        Me.txtComCycle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(107, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "s"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(127, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 24)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "コマンド間ウェイト"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(256, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(23, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "ms"
        '
        'TxtCommand
        '
        Me.TxtCommand.Location = New System.Drawing.Point(221, 14)
        Me.TxtCommand.MaxLength = 4
        Me.TxtCommand.Name = "TxtCommand"
        Me.TxtCommand.Size = New System.Drawing.Size(33, 19)
        Me.TxtCommand.TabIndex = 3
        Me.TxtCommand.Text = "0"
        Me.TxtCommand.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabCommandW
        '
        Me.LabCommandW.AutoSize = True
        Me.LabCommandW.Location = New System.Drawing.Point(10, 251)
        Me.LabCommandW.Name = "LabCommandW"
        Me.LabCommandW.Size = New System.Drawing.Size(98, 12)
        Me.LabCommandW.TabIndex = 11
        Me.LabCommandW.Text = "コマンド設定(Write)"
        '
        'GridCommand_W
        '
        Me.GridCommand_W.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridCommand_W.Location = New System.Drawing.Point(10, 266)
        Me.GridCommand_W.MultiSelect = False
        Me.GridCommand_W.Name = "GridCommand_W"
        Me.GridCommand_W.RowHeadersWidth = 25
        Me.GridCommand_W.RowTemplate.Height = 18
        Me.GridCommand_W.ShowCellToolTips = False
        Me.GridCommand_W.ShowEditingIcon = False
        Me.GridCommand_W.Size = New System.Drawing.Size(509, 74)
        Me.GridCommand_W.TabIndex = 8
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GridCommand_W)
        Me.GroupBox1.Controls.Add(Me.GridCommand_R)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.cboDevice)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.TxtPCCode)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.TxtAgencyCode)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TxtCommand)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.LabCommandW)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtComCycle)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.LabCommandR)
        Me.GroupBox1.Controls.Add(Me.LabCharLength)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(529, 348)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "設定(MELSEC)"
        '
        'GridCommand_R
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridCommand_R.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridCommand_R.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridCommand_R.Location = New System.Drawing.Point(10, 79)
        Me.GridCommand_R.MultiSelect = False
        Me.GridCommand_R.Name = "GridCommand_R"
        Me.GridCommand_R.RowHeadersWidth = 25
        Me.GridCommand_R.RowTemplate.Height = 18
        Me.GridCommand_R.ShowCellToolTips = False
        Me.GridCommand_R.ShowEditingIcon = False
        Me.GridCommand_R.Size = New System.Drawing.Size(509, 164)
        Me.GridCommand_R.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(418, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(17, 12)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "桁"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboDevice
        '
        Me.cboDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDevice.FormattingEnabled = True
        Me.cboDevice.Items.AddRange(New Object() {"4", "6"})
        Me.cboDevice.Location = New System.Drawing.Point(381, 36)
        Me.cboDevice.Name = "cboDevice"
        Me.cboDevice.Size = New System.Drawing.Size(35, 20)
        Me.cboDevice.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(260, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(117, 20)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "デバイス番号桁数"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtPCCode
        '
        Me.TxtPCCode.Location = New System.Drawing.Point(222, 36)
        Me.TxtPCCode.MaxLength = 2
        Me.TxtPCCode.Name = "TxtPCCode"
        Me.TxtPCCode.Size = New System.Drawing.Size(32, 19)
        Me.TxtPCCode.TabIndex = 5
        Me.TxtPCCode.Text = "FF"
        Me.TxtPCCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(127, 39)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(91, 15)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "PC番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtAgencyCode
        '
        Me.TxtAgencyCode.Location = New System.Drawing.Point(72, 37)
        Me.TxtAgencyCode.MaxLength = 2
        Me.TxtAgencyCode.Name = "TxtAgencyCode"
        Me.TxtAgencyCode.Size = New System.Drawing.Size(33, 19)
        Me.TxtAgencyCode.TabIndex = 4
        Me.TxtAgencyCode.Text = "00"
        Me.TxtAgencyCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 20)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "局番号"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabCommandR
        '
        Me.LabCommandR.AutoSize = True
        Me.LabCommandR.Location = New System.Drawing.Point(10, 64)
        Me.LabCommandR.Name = "LabCommandR"
        Me.LabCommandR.Size = New System.Drawing.Size(184, 12)
        Me.LabCommandR.TabIndex = 19
        Me.LabCommandR.Text = "コマンド設定(Read) ・ 測定項目設定"
        '
        'LabCharLength
        '
        Me.LabCharLength.AutoSize = True
        Me.LabCharLength.Location = New System.Drawing.Point(510, 251)
        Me.LabCharLength.Name = "LabCharLength"
        Me.LabCharLength.Size = New System.Drawing.Size(9, 12)
        Me.LabCharLength.TabIndex = 20
        Me.LabCharLength.Text = " "
        '
        'Control2343MelsecMeasTab
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Control2343MelsecMeasTab"
        Me.Size = New System.Drawing.Size(535, 353)
        CType(Me.GridCommand_W, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.GridCommand_R, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtComCycle As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtCommand As System.Windows.Forms.TextBox
    Friend WithEvents LabCommandW As System.Windows.Forms.Label
    Friend WithEvents GridCommand_W As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtPCCode As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtAgencyCode As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboDevice As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LabCommandR As System.Windows.Forms.Label
    Friend WithEvents GridCommand_R As System.Windows.Forms.DataGridView
    Friend WithEvents LabCharLength As System.Windows.Forms.Label

End Class
