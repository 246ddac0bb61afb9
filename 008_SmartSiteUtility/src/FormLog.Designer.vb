<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLog
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("SFT起動/停止")
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("SFTユーザー登録/削除")
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("SFTログイン/ログオフ")
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("SFTログイン権限付与")
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("設定ダウンロード")
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("通信チェック")
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("記録データ収集")
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("調時")
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("モニター開始/終了")
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("レイアウト保存")
        Dim ListViewItem11 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("PCの設定ファイルをCFに保存")
        Dim ListViewItem12 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("CFの記録ファイル変換")
        Dim ListViewItem13 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("契約情報設定")
        Dim ListViewItem14 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("バージョンアップ")
        Dim ListViewItem15 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("2300シリーズの表示有無")
        Dim ListViewItem16 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("遠隔リセット")
        Dim ListViewItem17 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("パルスカウントのクリア")
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ButtonCheck = New System.Windows.Forms.Button()
        Me.ButtonClear = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.Header = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioFromTo = New System.Windows.Forms.RadioButton()
        Me.RadioAfter = New System.Windows.Forms.RadioButton()
        Me.RadioBefore = New System.Windows.Forms.RadioButton()
        Me.DateEnd = New System.Windows.Forms.DateTimePicker()
        Me.DateBase = New System.Windows.Forms.DateTimePicker()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ButtonCheck)
        Me.GroupBox1.Controls.Add(Me.ButtonClear)
        Me.GroupBox1.Controls.Add(Me.ListView1)
        Me.GroupBox1.Location = New System.Drawing.Point(257, 15)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(327, 269)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "操作/動作種別"
        Me.GroupBox1.Visible = False
        '
        'ButtonCheck
        '
        Me.ButtonCheck.Location = New System.Drawing.Point(49, 231)
        Me.ButtonCheck.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonCheck.Name = "ButtonCheck"
        Me.ButtonCheck.Size = New System.Drawing.Size(87, 29)
        Me.ButtonCheck.TabIndex = 2
        Me.ButtonCheck.Text = "全てチェック"
        Me.ButtonCheck.UseVisualStyleBackColor = True
        '
        'ButtonClear
        '
        Me.ButtonClear.Location = New System.Drawing.Point(169, 231)
        Me.ButtonClear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(87, 29)
        Me.ButtonClear.TabIndex = 1
        Me.ButtonClear.Text = "全てクリア"
        Me.ButtonClear.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Header})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        ListViewItem1.StateImageIndex = 0
        ListViewItem2.StateImageIndex = 0
        ListViewItem3.StateImageIndex = 0
        ListViewItem4.StateImageIndex = 0
        ListViewItem5.StateImageIndex = 0
        ListViewItem6.StateImageIndex = 0
        ListViewItem7.StateImageIndex = 0
        ListViewItem8.StateImageIndex = 0
        ListViewItem9.StateImageIndex = 0
        ListViewItem10.StateImageIndex = 0
        ListViewItem11.StateImageIndex = 0
        ListViewItem12.StateImageIndex = 0
        ListViewItem13.StateImageIndex = 0
        ListViewItem14.StateImageIndex = 0
        ListViewItem15.StateImageIndex = 0
        ListViewItem16.StateImageIndex = 0
        ListViewItem17.StateImageIndex = 0
        Me.ListView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7, ListViewItem8, ListViewItem9, ListViewItem10, ListViewItem11, ListViewItem12, ListViewItem13, ListViewItem14, ListViewItem15, ListViewItem16, ListViewItem17})
        Me.ListView1.Location = New System.Drawing.Point(20, 36)
        Me.ListView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(285, 186)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'Header
        '
        Me.Header.Text = "プログラム名"
        Me.Header.Width = 223
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioFromTo)
        Me.GroupBox2.Controls.Add(Me.RadioAfter)
        Me.GroupBox2.Controls.Add(Me.RadioBefore)
        Me.GroupBox2.Controls.Add(Me.DateEnd)
        Me.GroupBox2.Controls.Add(Me.DateBase)
        Me.GroupBox2.Location = New System.Drawing.Point(19, 15)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(230, 245)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "表示期間"
        '
        'RadioFromTo
        '
        Me.RadioFromTo.AutoSize = True
        Me.RadioFromTo.Location = New System.Drawing.Point(41, 140)
        Me.RadioFromTo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioFromTo.Name = "RadioFromTo"
        Me.RadioFromTo.Size = New System.Drawing.Size(49, 19)
        Me.RadioFromTo.TabIndex = 3
        Me.RadioFromTo.TabStop = True
        Me.RadioFromTo.Text = "から"
        Me.RadioFromTo.UseVisualStyleBackColor = True
        '
        'RadioAfter
        '
        Me.RadioAfter.AutoSize = True
        Me.RadioAfter.Location = New System.Drawing.Point(139, 96)
        Me.RadioAfter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioAfter.Name = "RadioAfter"
        Me.RadioAfter.Size = New System.Drawing.Size(49, 19)
        Me.RadioAfter.TabIndex = 2
        Me.RadioAfter.TabStop = True
        Me.RadioAfter.Text = "以後"
        Me.RadioAfter.UseVisualStyleBackColor = True
        '
        'RadioBefore
        '
        Me.RadioBefore.AutoSize = True
        Me.RadioBefore.Location = New System.Drawing.Point(41, 96)
        Me.RadioBefore.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioBefore.Name = "RadioBefore"
        Me.RadioBefore.Size = New System.Drawing.Size(49, 19)
        Me.RadioBefore.TabIndex = 1
        Me.RadioBefore.TabStop = True
        Me.RadioBefore.Text = "以前"
        Me.RadioBefore.UseVisualStyleBackColor = True
        '
        'DateEnd
        '
        Me.DateEnd.CustomFormat = "yyyy/MM/dd HH:mm:ss"
        Me.DateEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateEnd.Location = New System.Drawing.Point(23, 182)
        Me.DateEnd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DateEnd.MinDate = New Date(2009, 1, 1, 0, 0, 0, 0)
        Me.DateEnd.Name = "DateEnd"
        Me.DateEnd.ShowUpDown = True
        Me.DateEnd.Size = New System.Drawing.Size(186, 23)
        Me.DateEnd.TabIndex = 4
        '
        'DateBase
        '
        Me.DateBase.CustomFormat = "yyyy/MM/dd HH:mm:ss"
        Me.DateBase.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateBase.Location = New System.Drawing.Point(23, 50)
        Me.DateBase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DateBase.MinDate = New Date(2009, 1, 1, 0, 0, 0, 0)
        Me.DateBase.Name = "DateBase"
        Me.DateBase.ShowUpDown = True
        Me.DateBase.Size = New System.Drawing.Size(186, 23)
        Me.DateBase.TabIndex = 0
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(42, 278)
        Me.ButtonOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(87, 29)
        Me.ButtonOK.TabIndex = 3
        Me.ButtonOK.Text = "表示"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(141, 278)
        Me.ButtonCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(87, 29)
        Me.ButtonCancel.TabIndex = 0
        Me.ButtonCancel.Text = "閉じる"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'FormLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(267, 321)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormLog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "操作履歴の表示"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents ListView1 As ListView
    Friend WithEvents DateBase As DateTimePicker
    Friend WithEvents DateEnd As DateTimePicker
    Friend WithEvents RadioFromTo As RadioButton
    Friend WithEvents RadioAfter As RadioButton
    Friend WithEvents RadioBefore As RadioButton
    Friend WithEvents Header As ColumnHeader
    Friend WithEvents ButtonOK As Button
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents ButtonCheck As Button
    Friend WithEvents ButtonClear As Button
End Class
