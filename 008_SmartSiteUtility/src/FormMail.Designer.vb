<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMail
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

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Private WithEvents _Frame1_3 As System.Windows.Forms.GroupBox
    Private WithEvents _Label1_9 As System.Windows.Forms.Label
    Private WithEvents _Frame1_1 As System.Windows.Forms.GroupBox
    Private WithEvents _Label1_4 As System.Windows.Forms.Label
    Private WithEvents _Label1_8 As System.Windows.Forms.Label
    Private WithEvents _Label1_7 As System.Windows.Forms.Label
    Private WithEvents _Label1_5 As System.Windows.Forms.Label
    Private WithEvents _Frame1_0 As System.Windows.Forms.GroupBox
    Private WithEvents _Label1_3 As System.Windows.Forms.Label
    Private WithEvents _Label1_2 As System.Windows.Forms.Label
    Private WithEvents _Label1_0 As System.Windows.Forms.Label
    Private WithEvents TreeViewMember As System.Windows.Forms.TreeView
    Private WithEvents ControlDNS As Brilavel.SmartSite.LibForm.ControlIpAddress
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents NumSmtpPortNo As System.Windows.Forms.NumericUpDown
    Private WithEvents NumPopPortNo As System.Windows.Forms.NumericUpDown
    Private WithEvents TextConAdr4 As System.Windows.Forms.TextBox
    Private WithEvents TextConAdr3 As System.Windows.Forms.TextBox
    Private WithEvents TextConAdr2 As System.Windows.Forms.TextBox
    Private WithEvents TextConAdr1 As System.Windows.Forms.TextBox
    Private WithEvents ListViewMember As System.Windows.Forms.ListView
    Private WithEvents ControlIp As Brilavel.SmartSite.LibForm.ControlIpAddress
    Private WithEvents ListViewAdr As System.Windows.Forms.ListView
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents ControlGateway As Brilavel.SmartSite.LibForm.ControlIpAddress
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents GroupAlarmKind2321 As System.Windows.Forms.GroupBox
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents ListSendAdr As System.Windows.Forms.ListView
    Private WithEvents GroupDataMail As System.Windows.Forms.GroupBox
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents ComboInterval As System.Windows.Forms.ComboBox
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents LabelOffset As System.Windows.Forms.Label
    Private WithEvents DtOffset As System.Windows.Forms.DateTimePicker
    Friend WithEvents ComboDispMember As System.Windows.Forms.ComboBox
    Private WithEvents CheckDataMail As System.Windows.Forms.CheckBox
    Private WithEvents GroupAuth As System.Windows.Forms.GroupBox
    Private WithEvents RadioAuthPopBefore As System.Windows.Forms.RadioButton
    Private WithEvents RadioAuthSmtp As System.Windows.Forms.RadioButton
    Private WithEvents RadioAuthOff As System.Windows.Forms.RadioButton
    Private WithEvents PanelUserPassword As System.Windows.Forms.Panel
    Private WithEvents PanelPop As System.Windows.Forms.Panel
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents Label9 As System.Windows.Forms.Label
End Class
