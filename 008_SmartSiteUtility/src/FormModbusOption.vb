Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

''' <summary>
''' Modbus設定(DI・レジスタの先頭アドレスを決めて、全メンバのアドレスを割り付け直す)
''' </summary>
Public Class FormModbusOption
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Init is called on this server when the user saves.
    ''' </summary>
    Private ModbusServer As ClassModbuserver

    Private NumDI As New NumericUpDown
    Private NumREG As New NumericUpDown
    Private WithEvents ButtonSave As New Button
    Private WithEvents ButtonStop As New Button

    Public Sub New(ByVal SysManager As ClassSystemManager, ByVal Server As ClassModbuserver)
        ModbusServer = Server
        ModuleFormTool.AutoScaleModeSetting(Me)
        Me.Text = My.Resources.FormModbusOption_Res.Res_Title
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(300, 120)
        Me.Controls.Add(New Label With {.Text = My.Resources.FormModbusOption_Res.Res_DI & " " & My.Resources.FormModbusOption_Res.Res_Address, .Location = New Point(12, 15), .AutoSize = True})
        Me.Controls.Add(New Label With {.Text = My.Resources.FormModbusOption_Res.Res_REG & " " & My.Resources.FormModbusOption_Res.Res_Address, .Location = New Point(12, 45), .AutoSize = True})
        NumDI.SetBounds(180, 12, 100, 20)
        NumREG.SetBounds(180, 42, 100, 20)
        ' Maximum is set before Value. NumericUpDown rejects a Value above Maximum, so setting it
        ' first lets any stored start address up to 65535 be shown, and both fields stay in the
        ' 16-bit range 0 to 65535.
        NumDI.Maximum = 65535
        NumREG.Maximum = 65535
        ' 現在の先頭アドレスから始める
        NumDI.Value = Server.GetDIStartAddress
        NumREG.Value = Server.GetRegStartAddress
        ButtonSave.Text = My.Resources.FormModbusOption_Res.Res_Save
        ButtonSave.SetBounds(110, 82, 80, 25)
        ButtonStop.Text = My.Resources.FormModbusOption_Res.Res_Stop
        ButtonStop.SetBounds(200, 82, 80, 25)
        ' Only Stop carries a DialogResult. Save has none, so the form stays open until
        ' ButtonSave_Click sets one itself.
        ButtonStop.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Controls.AddRange(New Control() {NumDI, NumREG, ButtonSave, ButtonStop})
        Me.CancelButton = ButtonStop
        ModuleFormTool.DefaultFontSetting(Me)
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonSave.Click
        ' Init は成功時 ""、失敗時は表示するメッセージを返す
        Dim Msg As String = ModbusServer.Init(CInt(NumDI.Value), CInt(NumREG.Value))
        If Msg <> "" Then
            ' After the message, the form stays open and keeps the entered addresses, so the user
            ' can change them and save again or stop.
            ModuleSystem.AppMsgBox(Msg, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The caller gets OK only after Init succeeds, so OK means the new start addresses were
        ' accepted.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
