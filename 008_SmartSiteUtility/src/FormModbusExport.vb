' Exports a Modbus address map through the supplied server object, optionally renumbering every
' address from new DI and register start addresses first. The constructor stores the server, which
' Load then uses to show the current start addresses and to size the window. The checkbox toggles
' whether the address fields can be edited. The output button validates those fields only when
' renumbering is chosen, calls the export, and closes the form on success or shows a message on
' invalid input.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Friend Class FormModbusExport

	Private SysManager As ClassSystemManager
	Private MServer As ClassModbuserver

    Public Sub New(ByVal a_SystemManager As ClassSystemManager, ByVal ms As ClassModbuserver)

        ' このコードはデザイナーで必要です。
        Call ModuleFormTool.AutoScaleModeSetting(Me)
        Call InitializeComponent()
        Call ModuleFormTool.DefaultFontSetting(Me)

        ' Runs after InitializeComponent so the designer captions are replaced; Load later
        ' overwrites Label1, Label2 and Label4 again.
        InitResources()

        SysManager = a_SystemManager
        MServer = ms

    End Sub

	'キャンセルボタン押下
	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

		'閉じる
		Me.Close()

	End Sub

	'全アドレス振り直し選択チェック変更
	Private Sub chkRemake_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRemake.CheckedChanged

		' Address fields are editable only while renumbering is selected, because plain export
		' ignores them.
		Select Case chkRemake.Checked
			'True
			Case True

				'変更許可
				Call ChangeAddressEnabled(True)

				'False
			Case Else

				'変更禁止
				Call ChangeAddressEnabled(False)

		End Select

	End Sub

	'アドレス項目の有効・無効切り替え
	Private Sub ChangeAddressEnabled(ByVal blnEnabled As Boolean)

		lblDI.Enabled = blnEnabled
		lblREG.Enabled = blnEnabled
		txtDIAddress.Enabled = blnEnabled
		txtREGAddress.Enabled = blnEnabled

	End Sub

	'アドレスマップ出力ボタン押下
	Private Sub btnOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutput.Click

		Dim strMsg As String = ""
		' Set only when the register start fails the parity test, so MsgEnd can append the extra
		' note.
		Dim isOdd As Boolean = False
		Dim blnSuccess As Boolean								' 出力成否

		' Validation happens only for renumbering; plain export passes -1 for both addresses.
		Select Case chkRemake.Checked

			'全アドレス振り直し選択有り
			Case True

				'DIアドレス数値チェック
				Select Case IsNumeric(txtDIAddress.Text)

					'数値以外
					Case False

						'エラーメッセージ
						strMsg = My.Resources.FormModbusExport_Res.Res_OutPutErrorDI

						'処理終了
						GoTo MsgEnd

						'数値
					Case Else

						'REGアドレスチェック
						Select Case IsNumeric(txtREGAddress.Text)

							'数値以外
							Case False

                                'エラーメッセージ
                                strMsg = My.Resources.FormModbusExport_Res.Res_OutPutErrorREG

								'処理終了
								GoTo MsgEnd

								'数値
							Case Else

                                'ともに数値入力

                                Dim intDIStartAddress As Integer = CInt(Me.txtDIAddress.Text)
                                ' IsNumeric accepts decimals, and CInt rounds them to even, so
                                ' "2.5" becomes 2 and "3.5" becomes 4.
                                Dim intREGStartAddress As Integer = CInt(Me.txtREGAddress.Text)

                                ' The second argument tells the server which range to check: True
                                ' for DI, False for register.
                                If (Me.MServer.IsStartAddressOK(intDIStartAddress, True) = False) Then
                                    ' DI開始アドレス入力エラー
                                    ' エラーメッセージ
                                    strMsg = My.Resources.FormModbusExport_Res.Res_OutPutErrorDI
                                    ' 処理終了
                                    GoTo MsgEnd
                                End If

                                If (Me.MServer.IsStartAddressOK(intREGStartAddress, False) = False) Then
                                    ' REG開始アドレス入力エラー
                                    ' エラーメッセージ
                                    strMsg = My.Resources.FormModbusExport_Res.Res_OutPutErrorREG
                                    ' 処理終了
                                    GoTo MsgEnd
                                End If

                                ' The register start must be odd: 40002 Mod 2 = 0 is rejected,
                                ' while 40001 passes.
                                If intREGStartAddress Mod 2 = 0 Then
                                    isOdd = True
                                    ' エラーメッセージ
                                    strMsg = My.Resources.FormModbusExport_Res.Res_OutPutErrorREG
                                    ' 処理終了
                                    GoTo MsgEnd
                                End If
						End Select
				End Select

            Case Else
                ' 全アドレス振り直し選択チェックなし

        End Select

		' Disabling the form blocks repeat clicks while the export runs; it is re-enabled below
		' when the export reports failure.
		Me.Enabled = False

		'全アドレス振り直し選択
		If chkRemake.Checked Then

            ' 全アドレスを振り直してから出力する
            blnSuccess = Me.MServer.ExportModbusAddress(True, CInt(txtDIAddress.Text), CInt(txtREGAddress.Text))
        Else
            ' 出力のみ
            blnSuccess = Me.MServer.ExportModbusAddress(False, -1, -1)

        End If

        ' On failure the form stays open with no message from this method.
        If blnSuccess Then

            ' 閉じる
            Me.Close()

        End If

        Me.Enabled = True
        ' Keeps the normal path from falling through into the MsgEnd label.
        Exit Sub

MsgEnd:

		'メッセージ表示
		Select Case chkRemake.Checked

			Case True
                ' The odd-address note is added only when renumbering and the parity check failed.
                Select Case isOdd
                    Case True
                        strMsg &= vbCrLf & My.Resources.FormModbusExport_Res.Res_Odd
                End Select
        End Select
		MsgBox(strMsg, MsgBoxStyle.Information)

		Exit Sub

	End Sub

	''' <summary>
	''' Fills the address boxes, then stacks the controls downward with 8-pixel gaps (2 pixels under
	''' Label2) and fits the window to them.
	''' </summary>
	Private Sub FormModbusExport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

		'現在のDI開始アドレス表示
		txtDIAddress.Text = CStr(MServer.GetDIStartAddress)
		txtREGAddress.Text = CStr(MServer.GetRegStartAddress)

		'前のコントロールの配置を取得
		Dim intPrevTop As Integer
		Dim intPrevHeight As Integer
		Dim intX As Integer = 8

		Label1.Text = My.Resources.FormModbusExport_Res.Res_ModbusExportMsg1
		Label2.Text = String.Format(My.Resources.FormModbusExport_Res.Res_ModbusExportMsg2,
									MServer.GetModbusAddressFileName())
		Label4.Text = My.Resources.FormModbusExport_Res.Res_ModbusExportMsg4

        '先頭の位置
        intPrevTop = Label1.Top

		intPrevHeight = Label1.Height

		' With Label1.Top 10 and Height 15, Label2.Top becomes 10 + 15 + 8 = 33.
		intPrevTop = intPrevTop + intPrevHeight + intX

		Label2.Top = intPrevTop

		intPrevTop = intPrevTop + (intX \ 4 + Label2.Height)

		Label4.Top = intPrevTop

		intPrevTop = intPrevTop + intX + Label4.Height

		chkRemake.Top = intPrevTop

		intPrevTop = intPrevTop + intX + chkRemake.Height

		GroupBox1.Top = intPrevTop

		intPrevTop = intPrevTop + intX + GroupBox1.Height

		' Only the output button's height is reserved below the group box; its own position is not
		' changed here.
		intPrevTop = intPrevTop + intX + btnOutput.Height

		' Outer height minus client height gives the frame size, so the client area ends exactly
		' at intPrevTop.
		Me.Height = Me.Height - Me.ClientRectangle.Height + intPrevTop

    End Sub

	''' <summary>
	''' Resource初期化
	''' </summary>
	Private Sub InitResources()

		btnOutput.Text = My.Resources.FormModbusExport_Res.Res_Output
		btnCancel.Text = My.Resources.FormModbusExport_Res.Res_Cancel
		chkRemake.Text = My.Resources.FormModbusExport_Res.Res_Remake
		Label1.Text = My.Resources.FormModbusExport_Res.Res_AddressMap
		lblDI.Text = My.Resources.FormModbusExport_Res.Res_DI
		lblREG.Text = My.Resources.FormModbusExport_Res.Res_EG
		GroupBox1.Text = My.Resources.FormModbusExport_Res.Res_CurAddress
        Label2.Text = My.Resources.FormModbusExport_Res.Res_OutPut1
        Label4.Text = My.Resources.FormModbusExport_Res.Res_OutPut3
		Me.Text = My.Resources.FormModbusExport_Res.Res_Title

	End Sub

End Class
