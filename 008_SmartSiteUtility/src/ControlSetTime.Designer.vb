<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlSetTime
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
        Me.TimeList = New System.Windows.Forms.ListBox()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Minute = New System.Windows.Forms.ComboBox()
        Me.Hour = New System.Windows.Forms.ComboBox()
        Me.Remove = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Con = New System.Windows.Forms.ContextMenu()
        Me.HourTimes = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.AllRemove = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'TimeList
        '
        Me.TimeList.FormattingEnabled = True
        Me.TimeList.ItemHeight = 15
        Me.TimeList.Location = New System.Drawing.Point(3, 20)
        Me.TimeList.Name = "TimeList"
        Me.TimeList.Size = New System.Drawing.Size(83, 49)
        Me.TimeList.TabIndex = 3
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(101, 49)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(70, 23)
        Me.AddButton.TabIndex = 2
        Me.AddButton.Text = "追加"
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(154, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(19, 15)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "時"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(239, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(19, 15)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "分"
        '
        'Minute
        '
        Me.Minute.AutoCompleteCustomSource.AddRange(New String() {"00", "10", "20", "30", "40", "50"})
        Me.Minute.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Minute.FormattingEnabled = True
        Me.Minute.Location = New System.Drawing.Point(186, 22)
        Me.Minute.Name = "Minute"
        Me.Minute.Size = New System.Drawing.Size(47, 23)
        Me.Minute.TabIndex = 1
        Me.Minute.Tag = "Minute"
        '
        'Hour
        '
        Me.Hour.AutoCompleteCustomSource.AddRange(New String() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23"})
        Me.Hour.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Hour.FormattingEnabled = True
        Me.Hour.Location = New System.Drawing.Point(101, 22)
        Me.Hour.Name = "Hour"
        Me.Hour.Size = New System.Drawing.Size(47, 23)
        Me.Hour.TabIndex = 0
        Me.Hour.Tag = "Hour"
        '
        'Remove
        '
        Me.Remove.Location = New System.Drawing.Point(177, 49)
        Me.Remove.Name = "Remove"
        Me.Remove.Size = New System.Drawing.Size(70, 23)
        Me.Remove.TabIndex = 4
        Me.Remove.Text = "削除"
        Me.Remove.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 15)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "指定時刻"
        '
        'Con
        '
        Me.Con.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.HourTimes, Me.MenuItem2, Me.AllRemove})
        '
        'HourTimes
        '
        Me.HourTimes.Index = 0
        Me.HourTimes.Text = "毎正時"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'AllRemove
        '
        Me.AllRemove.Index = 2
        Me.AllRemove.Text = "全て削除"
        '
        'ControlSetTime
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.TimeList)
        Me.Controls.Add(Me.Remove)
        Me.Controls.Add(Me.Hour)
        Me.Controls.Add(Me.Minute)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.Label3)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ControlSetTime"
        Me.Size = New System.Drawing.Size(262, 82)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TimeList As System.Windows.Forms.ListBox
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Minute As System.Windows.Forms.ComboBox
    Friend WithEvents Hour As System.Windows.Forms.ComboBox
    Friend WithEvents Remove As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Protected WithEvents Con As System.Windows.Forms.ContextMenu
    Friend WithEvents HourTimes As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents AllRemove As System.Windows.Forms.MenuItem

End Class
