<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogMaintenance
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.GroupCAN = New System.Windows.Forms.GroupBox
        Me.GroupMonitor = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ComboMonInterval = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ButtonCan = New System.Windows.Forms.Button
        Me.Radio125k = New System.Windows.Forms.RadioButton
        Me.Radio250k = New System.Windows.Forms.RadioButton
        Me.Radio500k = New System.Windows.Forms.RadioButton
        Me.ComboComModule = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupModbus = New System.Windows.Forms.GroupBox
        Me.ButtonModbus = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.RadioBigEndian = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.RadioLittleEndian = New System.Windows.Forms.RadioButton
        Me.PanelComModule = New System.Windows.Forms.Panel
        Me.GroupCommand = New System.Windows.Forms.GroupBox
        Me.ComboModule = New System.Windows.Forms.ComboBox
        Me.Radio1Module = New System.Windows.Forms.RadioButton
        Me.RadioAll = New System.Windows.Forms.RadioButton
        Me.ButtonContinue = New System.Windows.Forms.Button
        Me.ButtonSend = New System.Windows.Forms.Button
        Me.TextResult = New System.Windows.Forms.TextBox
        Me.ComboCommand = New System.Windows.Forms.ComboBox
        Me.LabelCount = New System.Windows.Forms.Label
        Me.ButtonStop = New System.Windows.Forms.Button
        Me.GroupPacket = New System.Windows.Forms.GroupBox
        Me.ButtonContinue2 = New System.Windows.Forms.Button
        Me.TextInstID = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextClassID = New System.Windows.Forms.TextBox
        Me.TextModuleID = New System.Windows.Forms.TextBox
        Me.ButtonGetAttr = New System.Windows.Forms.Button
        Me.TextPacket = New System.Windows.Forms.TextBox
        Me.GroupCAN.SuspendLayout()
        Me.GroupMonitor.SuspendLayout()
        Me.GroupModbus.SuspendLayout()
        Me.PanelComModule.SuspendLayout()
        Me.GroupCommand.SuspendLayout()
        Me.GroupPacket.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(569, 809)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(78, 26)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "閉じる"
        '
        'GroupCAN
        '
        Me.GroupCAN.Controls.Add(Me.GroupMonitor)
        Me.GroupCAN.Controls.Add(Me.ButtonCan)
        Me.GroupCAN.Controls.Add(Me.Radio125k)
        Me.GroupCAN.Controls.Add(Me.Radio250k)
        Me.GroupCAN.Controls.Add(Me.Radio500k)
        Me.GroupCAN.Enabled = False
        Me.GroupCAN.Location = New System.Drawing.Point(24, 70)
        Me.GroupCAN.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupCAN.Name = "GroupCAN"
        Me.GroupCAN.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupCAN.Size = New System.Drawing.Size(223, 186)
        Me.GroupCAN.TabIndex = 1
        Me.GroupCAN.TabStop = False
        Me.GroupCAN.Text = "CAN (通信速度 / モニター値周期)"
        '
        'GroupMonitor
        '
        Me.GroupMonitor.Controls.Add(Me.Label7)
        Me.GroupMonitor.Controls.Add(Me.ComboMonInterval)
        Me.GroupMonitor.Controls.Add(Me.Label8)
        Me.GroupMonitor.Location = New System.Drawing.Point(7, 101)
        Me.GroupMonitor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupMonitor.Name = "GroupMonitor"
        Me.GroupMonitor.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupMonitor.Size = New System.Drawing.Size(209, 78)
        Me.GroupMonitor.TabIndex = 7
        Me.GroupMonitor.TabStop = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(9, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(111, 15)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "モニター周期(s)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ComboMonInterval
        '
        Me.ComboMonInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboMonInterval.FormattingEnabled = True
        Me.ComboMonInterval.Location = New System.Drawing.Point(121, 15)
        Me.ComboMonInterval.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboMonInterval.Name = "ComboMonInterval"
        Me.ComboMonInterval.Size = New System.Drawing.Size(47, 23)
        Me.ComboMonInterval.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(28, 46)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(123, 15)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "※ Ver 2.42以降で有効"
        '
        'ButtonCan
        '
        Me.ButtonCan.Location = New System.Drawing.Point(138, 46)
        Me.ButtonCan.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonCan.Name = "ButtonCan"
        Me.ButtonCan.Size = New System.Drawing.Size(65, 29)
        Me.ButtonCan.TabIndex = 4
        Me.ButtonCan.Text = "送信"
        Me.ButtonCan.UseVisualStyleBackColor = True
        '
        'Radio125k
        '
        Me.Radio125k.AutoSize = True
        Me.Radio125k.Location = New System.Drawing.Point(17, 79)
        Me.Radio125k.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Radio125k.Name = "Radio125k"
        Me.Radio125k.Size = New System.Drawing.Size(68, 19)
        Me.Radio125k.TabIndex = 6
        Me.Radio125k.TabStop = True
        Me.Radio125k.Text = "125kbps"
        Me.Radio125k.UseVisualStyleBackColor = True
        '
        'Radio250k
        '
        Me.Radio250k.AutoSize = True
        Me.Radio250k.Location = New System.Drawing.Point(17, 50)
        Me.Radio250k.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Radio250k.Name = "Radio250k"
        Me.Radio250k.Size = New System.Drawing.Size(68, 19)
        Me.Radio250k.TabIndex = 5
        Me.Radio250k.TabStop = True
        Me.Radio250k.Text = "250kbps"
        Me.Radio250k.UseVisualStyleBackColor = True
        '
        'Radio500k
        '
        Me.Radio500k.AutoSize = True
        Me.Radio500k.Location = New System.Drawing.Point(17, 22)
        Me.Radio500k.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Radio500k.Name = "Radio500k"
        Me.Radio500k.Size = New System.Drawing.Size(68, 19)
        Me.Radio500k.TabIndex = 4
        Me.Radio500k.TabStop = True
        Me.Radio500k.Text = "500kbps"
        Me.Radio500k.UseVisualStyleBackColor = True
        '
        'ComboComModule
        '
        Me.ComboComModule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboComModule.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboComModule.FormattingEnabled = True
        Me.ComboComModule.Location = New System.Drawing.Point(198, 15)
        Me.ComboComModule.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboComModule.Name = "ComboComModule"
        Me.ComboComModule.Size = New System.Drawing.Size(360, 21)
        Me.ComboComModule.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(188, 38)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "対象通信モジュール"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupModbus
        '
        Me.GroupModbus.Controls.Add(Me.ButtonModbus)
        Me.GroupModbus.Controls.Add(Me.Label3)
        Me.GroupModbus.Controls.Add(Me.RadioBigEndian)
        Me.GroupModbus.Controls.Add(Me.Label2)
        Me.GroupModbus.Controls.Add(Me.RadioLittleEndian)
        Me.GroupModbus.Enabled = False
        Me.GroupModbus.Location = New System.Drawing.Point(254, 70)
        Me.GroupModbus.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupModbus.Name = "GroupModbus"
        Me.GroupModbus.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupModbus.Size = New System.Drawing.Size(393, 186)
        Me.GroupModbus.TabIndex = 4
        Me.GroupModbus.TabStop = False
        Me.GroupModbus.Text = "Modbus Floatレジスタの並び順(2353)"
        '
        'ButtonModbus
        '
        Me.ButtonModbus.Location = New System.Drawing.Point(311, 58)
        Me.ButtonModbus.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonModbus.Name = "ButtonModbus"
        Me.ButtonModbus.Size = New System.Drawing.Size(65, 29)
        Me.ButtonModbus.TabIndex = 9
        Me.ButtonModbus.Text = "送信"
        Me.ButtonModbus.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(28, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 15)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "BroadWinなど"
        '
        'RadioBigEndian
        '
        Me.RadioBigEndian.AutoSize = True
        Me.RadioBigEndian.Location = New System.Drawing.Point(8, 79)
        Me.RadioBigEndian.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioBigEndian.Name = "RadioBigEndian"
        Me.RadioBigEndian.Size = New System.Drawing.Size(281, 19)
        Me.RadioBigEndian.TabIndex = 7
        Me.RadioBigEndian.TabStop = True
        Me.RadioBigEndian.Text = "アドレスの小さい方から上位・下位(Big Endian)"
        Me.RadioBigEndian.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(28, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(248, 15)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "デジタル社タッチパネル、DeviceXplorerなど"
        '
        'RadioLittleEndian
        '
        Me.RadioLittleEndian.AutoSize = True
        Me.RadioLittleEndian.Location = New System.Drawing.Point(8, 24)
        Me.RadioLittleEndian.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioLittleEndian.Name = "RadioLittleEndian"
        Me.RadioLittleEndian.Size = New System.Drawing.Size(290, 19)
        Me.RadioLittleEndian.TabIndex = 5
        Me.RadioLittleEndian.TabStop = True
        Me.RadioLittleEndian.Text = "アドレスの小さい方から下位・上位(Little Endian)"
        Me.RadioLittleEndian.UseVisualStyleBackColor = True
        '
        'PanelComModule
        '
        Me.PanelComModule.Controls.Add(Me.Label1)
        Me.PanelComModule.Controls.Add(Me.ComboComModule)
        Me.PanelComModule.Location = New System.Drawing.Point(24, 9)
        Me.PanelComModule.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelComModule.Name = "PanelComModule"
        Me.PanelComModule.Size = New System.Drawing.Size(576, 54)
        Me.PanelComModule.TabIndex = 5
        '
        'GroupCommand
        '
        Me.GroupCommand.Controls.Add(Me.ComboModule)
        Me.GroupCommand.Controls.Add(Me.Radio1Module)
        Me.GroupCommand.Controls.Add(Me.RadioAll)
        Me.GroupCommand.Controls.Add(Me.ButtonContinue)
        Me.GroupCommand.Controls.Add(Me.ButtonSend)
        Me.GroupCommand.Controls.Add(Me.TextResult)
        Me.GroupCommand.Controls.Add(Me.ComboCommand)
        Me.GroupCommand.Enabled = False
        Me.GroupCommand.Location = New System.Drawing.Point(24, 264)
        Me.GroupCommand.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupCommand.Name = "GroupCommand"
        Me.GroupCommand.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupCommand.Size = New System.Drawing.Size(623, 248)
        Me.GroupCommand.TabIndex = 6
        Me.GroupCommand.TabStop = False
        Me.GroupCommand.Text = "任意コマンド送信"
        '
        'ComboModule
        '
        Me.ComboModule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboModule.DropDownWidth = 240
        Me.ComboModule.FormattingEnabled = True
        Me.ComboModule.Location = New System.Drawing.Point(467, 115)
        Me.ComboModule.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboModule.Name = "ComboModule"
        Me.ComboModule.Size = New System.Drawing.Size(139, 23)
        Me.ComboModule.TabIndex = 9
        '
        'Radio1Module
        '
        Me.Radio1Module.AutoSize = True
        Me.Radio1Module.Location = New System.Drawing.Point(467, 88)
        Me.Radio1Module.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Radio1Module.Name = "Radio1Module"
        Me.Radio1Module.Size = New System.Drawing.Size(109, 19)
        Me.Radio1Module.TabIndex = 8
        Me.Radio1Module.TabStop = True
        Me.Radio1Module.Text = "指定モジュール"
        Me.Radio1Module.UseVisualStyleBackColor = True
        '
        'RadioAll
        '
        Me.RadioAll.AutoSize = True
        Me.RadioAll.Location = New System.Drawing.Point(467, 60)
        Me.RadioAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioAll.Name = "RadioAll"
        Me.RadioAll.Size = New System.Drawing.Size(97, 19)
        Me.RadioAll.TabIndex = 7
        Me.RadioAll.TabStop = True
        Me.RadioAll.Text = "全モジュール"
        Me.RadioAll.UseVisualStyleBackColor = True
        '
        'ButtonContinue
        '
        Me.ButtonContinue.Location = New System.Drawing.Point(541, 22)
        Me.ButtonContinue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonContinue.Name = "ButtonContinue"
        Me.ButtonContinue.Size = New System.Drawing.Size(65, 29)
        Me.ButtonContinue.TabIndex = 6
        Me.ButtonContinue.Text = "連続"
        Me.ButtonContinue.UseVisualStyleBackColor = True
        '
        'ButtonSend
        '
        Me.ButtonSend.Location = New System.Drawing.Point(467, 22)
        Me.ButtonSend.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonSend.Name = "ButtonSend"
        Me.ButtonSend.Size = New System.Drawing.Size(65, 29)
        Me.ButtonSend.TabIndex = 5
        Me.ButtonSend.Text = "送信"
        Me.ButtonSend.UseVisualStyleBackColor = True
        '
        'TextResult
        '
        Me.TextResult.Location = New System.Drawing.Point(17, 59)
        Me.TextResult.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextResult.Multiline = True
        Me.TextResult.Name = "TextResult"
        Me.TextResult.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextResult.Size = New System.Drawing.Size(430, 180)
        Me.TextResult.TabIndex = 1
        '
        'ComboCommand
        '
        Me.ComboCommand.FormattingEnabled = True
        Me.ComboCommand.Location = New System.Drawing.Point(17, 22)
        Me.ComboCommand.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboCommand.Name = "ComboCommand"
        Me.ComboCommand.Size = New System.Drawing.Size(430, 23)
        Me.ComboCommand.TabIndex = 0
        '
        'LabelCount
        '
        Me.LabelCount.Location = New System.Drawing.Point(474, 508)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(86, 22)
        Me.LabelCount.TabIndex = 10
        Me.LabelCount.Text = "回数だよ"
        Me.LabelCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelCount.Visible = False
        '
        'ButtonStop
        '
        Me.ButtonStop.Location = New System.Drawing.Point(566, 505)
        Me.ButtonStop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonStop.Name = "ButtonStop"
        Me.ButtonStop.Size = New System.Drawing.Size(65, 29)
        Me.ButtonStop.TabIndex = 8
        Me.ButtonStop.Text = "停止"
        Me.ButtonStop.UseVisualStyleBackColor = True
        Me.ButtonStop.Visible = False
        '
        'GroupPacket
        '
        Me.GroupPacket.Controls.Add(Me.ButtonContinue2)
        Me.GroupPacket.Controls.Add(Me.TextInstID)
        Me.GroupPacket.Controls.Add(Me.Label6)
        Me.GroupPacket.Controls.Add(Me.Label5)
        Me.GroupPacket.Controls.Add(Me.Label4)
        Me.GroupPacket.Controls.Add(Me.TextClassID)
        Me.GroupPacket.Controls.Add(Me.TextModuleID)
        Me.GroupPacket.Controls.Add(Me.ButtonGetAttr)
        Me.GroupPacket.Controls.Add(Me.TextPacket)
        Me.GroupPacket.Location = New System.Drawing.Point(24, 519)
        Me.GroupPacket.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupPacket.Name = "GroupPacket"
        Me.GroupPacket.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupPacket.Size = New System.Drawing.Size(623, 282)
        Me.GroupPacket.TabIndex = 11
        Me.GroupPacket.TabStop = False
        Me.GroupPacket.Text = "Send 2300 Packet - Get Attribute All -"
        '
        'ButtonContinue2
        '
        Me.ButtonContinue2.Location = New System.Drawing.Point(541, 22)
        Me.ButtonContinue2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonContinue2.Name = "ButtonContinue2"
        Me.ButtonContinue2.Size = New System.Drawing.Size(65, 29)
        Me.ButtonContinue2.TabIndex = 12
        Me.ButtonContinue2.Text = "連続"
        Me.ButtonContinue2.UseVisualStyleBackColor = True
        '
        'TextInstID
        '
        Me.TextInstID.Location = New System.Drawing.Point(541, 134)
        Me.TextInstID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextInstID.Name = "TextInstID"
        Me.TextInstID.Size = New System.Drawing.Size(65, 23)
        Me.TextInstID.TabIndex = 11
        Me.TextInstID.Text = "1"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(464, 138)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 15)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "InstID"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(464, 106)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 15)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "ClassID"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(464, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 15)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "ModuleID"
        '
        'TextClassID
        '
        Me.TextClassID.Location = New System.Drawing.Point(541, 102)
        Me.TextClassID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextClassID.Name = "TextClassID"
        Me.TextClassID.Size = New System.Drawing.Size(65, 23)
        Me.TextClassID.TabIndex = 7
        Me.TextClassID.Text = "143"
        '
        'TextModuleID
        '
        Me.TextModuleID.Location = New System.Drawing.Point(541, 71)
        Me.TextModuleID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextModuleID.Name = "TextModuleID"
        Me.TextModuleID.Size = New System.Drawing.Size(65, 23)
        Me.TextModuleID.TabIndex = 6
        Me.TextModuleID.Text = "00"
        '
        'ButtonGetAttr
        '
        Me.ButtonGetAttr.Location = New System.Drawing.Point(467, 22)
        Me.ButtonGetAttr.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonGetAttr.Name = "ButtonGetAttr"
        Me.ButtonGetAttr.Size = New System.Drawing.Size(65, 29)
        Me.ButtonGetAttr.TabIndex = 5
        Me.ButtonGetAttr.Text = "送信"
        Me.ButtonGetAttr.UseVisualStyleBackColor = True
        '
        'TextPacket
        '
        Me.TextPacket.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextPacket.Location = New System.Drawing.Point(17, 22)
        Me.TextPacket.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextPacket.Multiline = True
        Me.TextPacket.Name = "TextPacket"
        Me.TextPacket.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextPacket.Size = New System.Drawing.Size(430, 252)
        Me.TextPacket.TabIndex = 1
        '
        'DialogMaintenance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(670, 839)
        Me.Controls.Add(Me.LabelCount)
        Me.Controls.Add(Me.ButtonStop)
        Me.Controls.Add(Me.GroupPacket)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.GroupCommand)
        Me.Controls.Add(Me.PanelComModule)
        Me.Controls.Add(Me.GroupModbus)
        Me.Controls.Add(Me.GroupCAN)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogMaintenance"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "メンテナンスフォーム"
        Me.GroupCAN.ResumeLayout(False)
        Me.GroupCAN.PerformLayout()
        Me.GroupMonitor.ResumeLayout(False)
        Me.GroupMonitor.PerformLayout()
        Me.GroupModbus.ResumeLayout(False)
        Me.GroupModbus.PerformLayout()
        Me.PanelComModule.ResumeLayout(False)
        Me.GroupCommand.ResumeLayout(False)
        Me.GroupCommand.PerformLayout()
        Me.GroupPacket.ResumeLayout(False)
        Me.GroupPacket.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupCAN As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonCan As System.Windows.Forms.Button
    Friend WithEvents Radio125k As System.Windows.Forms.RadioButton
    Friend WithEvents Radio250k As System.Windows.Forms.RadioButton
    Friend WithEvents Radio500k As System.Windows.Forms.RadioButton
    Friend WithEvents ComboComModule As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupModbus As System.Windows.Forms.GroupBox
    Friend WithEvents RadioLittleEndian As System.Windows.Forms.RadioButton
    Friend WithEvents PanelComModule As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RadioBigEndian As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ButtonModbus As System.Windows.Forms.Button
    Friend WithEvents GroupCommand As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonContinue As System.Windows.Forms.Button
    Friend WithEvents ButtonSend As System.Windows.Forms.Button
    Friend WithEvents TextResult As System.Windows.Forms.TextBox
    Friend WithEvents ComboCommand As System.Windows.Forms.ComboBox
    Friend WithEvents ComboModule As System.Windows.Forms.ComboBox
    Friend WithEvents Radio1Module As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAll As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonStop As System.Windows.Forms.Button
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents GroupPacket As System.Windows.Forms.GroupBox
    Friend WithEvents TextClassID As System.Windows.Forms.TextBox
    Friend WithEvents TextModuleID As System.Windows.Forms.TextBox
    Friend WithEvents ButtonGetAttr As System.Windows.Forms.Button
    Friend WithEvents TextPacket As System.Windows.Forms.TextBox
    Friend WithEvents TextInstID As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboMonInterval As System.Windows.Forms.ComboBox
    Friend WithEvents GroupMonitor As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ButtonContinue2 As System.Windows.Forms.Button
End Class
