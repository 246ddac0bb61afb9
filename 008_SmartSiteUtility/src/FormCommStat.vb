' Shows the communication statistics of one COM module and runs a ten-round field-strength
' measurement over the same channel. The constructor builds the label lists, fills the statistics,
' starts Timer1 to keep refreshing them, and opens the channel with CommCompleted as the reply
' callback. A measurement starts in Cmd_dBm_Click. Each reply is folded into the minimum, maximum
' and average in CommCompleted, which then starts TriggerTimer; that timer's tick sends the next
' command, until ten sends have been made and a verdict is shown. fDoComm and fDisposing are
' shared by the send path, the callback and the Disposed handler, so the channel is closed only
' once no reply is outstanding.
Option Strict Off
Option Explicit On
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject.CommDriver
Friend Class FormCommStat
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで必要です。"
	''' <summary>
	''' Order matters here. ComModule is assigned before the caption, Cmd_dBm and RefreshData use
	''' it, and InitDimensionControl fills Label2 before RefreshData indexes it. The channel opens
	''' last, so CommRes stays Nothing until then.
	''' </summary>
	Public Sub New(ByVal a_ComModule As Brilavel.SmartSite.MainObject.Class235x)
		MyBase.New()

		ModuleFormTool.AutoScaleModeSetting(Me)

        '* この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

		ModuleFormTool.DefaultFontSetting(Me)

		' リソース設定
		Call InitResources()

		'************************
		'ComNo, ComID の取得
		'************************

		'COMモジュールクラスを格納する
		ComModule = a_ComModule

		'************************
		'コントロールの配列生成
		'************************
		Call InitDimensionControl()

		'*********************************
		'フォームのキャプション設定
		'*********************************

		Me.Text = String.Format(My.Resources.FormCommStat_Res.Res_ComState, Brilavel.SmartSite.MainObject.SysDefine.MakeViewText(ComModule))

		'********************************
		'電波状況の測定ボタンの使用可否
		'********************************
		Cmd_dBm.Enabled = Brilavel.SmartSite.MainObject.SysDefine.IsModuleTypeAir(ComModule.ModuleType)

		'*************************
		'通信統計の更新
		'*************************
        Call RefreshData()

		' The timer starts disabled and is only started from CommCompleted, which leaves a 100 ms
		' gap between a reply and the next send. Its handler is attached by hand because the field
		' is not declared WithEvents.
		With TriggerTimer
			.Interval = 100
			.Enabled = False
			AddHandler .Tick, AddressOf TriggerTimer_Tick
		End With


		'Startメソッドを呼び出し、タイマーのカウントを開始
		Me.Timer1.Start()

		'***************
		'COMオープン
		'***************
		CommRes = ComModule.OpenComm(AddressOf CommCompleted)

	End Sub

	''' <summary>
	''' Centres the form on its owner. For example, an owner at Left 100 and width 800 with a
	''' 400-wide form gives Left 300. Without an owner, the exception is swallowed and the position
	''' is left as it was.
	''' </summary>
	Private Sub FormCommStat_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
			Me.Left = Me.Owner.Left + (Me.Owner.Width - Me.Width) \ 2
			Me.Top = Me.Owner.Top + (Me.Owner.Height - Me.Height) \ 2
		Catch Ex As Exception
		End Try
	End Sub


#End Region
	Private ComModule As Brilavel.SmartSite.MainObject.Class235x
	''' <summary>
	''' The handle from OpenComm, passed back to every Send and to CloseComm.
	''' </summary>
	Private CommRes As Object	'COMオープン時の戻り値

	Private TriggerTimer As New Timer

	' モジュールレベルの変数
	Private fDoComm As Boolean
	''' <summary>
	''' Once set, CommCompleted no longer starts another round or updates the result labels.
	''' </summary>
	Private fDisposing As Boolean

	''' <summary>
	''' The capacities only preallocate; InitDimensionControl fills these lists so they can be
	''' indexed 0 to 9 and 0 to 3.
	''' </summary>
	Private Label1 As New List(Of Label)(10)
	Private Label2 As New List(Of Label)(10)
	Private Label3 As New List(Of Label)(4)
	Private Lbl_dBm As New List(Of Label)(4)

	''' <summary>
	''' SendCount counts commands sent in the current measurement and OKCount counts replies that
	''' parsed; the dBm values are reset by Cmd_dBm_Click.
	''' </summary>
	Dim SendCount As Integer
	Dim OKCount As Integer
	Dim Min_dBm As Integer
	Dim Max_dBm As Integer
	Dim Ave_dBm As Integer

	Private Sub FormCommStat_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed		' Me.Closed から Me.Disposed と変更
		Timer1.Stop()
		TriggerTimer.Stop()

		' Both timers are stopped first so that no new send starts. The loop then pumps messages
		' until the callback clears fDoComm, and only after that is the channel closed.
		fDisposing = True
		Do While fDoComm
			System.Windows.Forms.Application.DoEvents()
		Loop
		ComModule.CloseComm(CommRes)
	End Sub

	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		Call RefreshData()																							' 各クラスオブジェクトのプロパティを変数に転記
	End Sub

	Private Sub frmCommStat_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.DoubleClick
		' A double-click on the form background reveals these two buttons.
		Me.CmdMaintenance.Visible = True
		Me.CmdFileOut.Visible = True
	End Sub

	Private Sub Cmd_dBm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_dBm.Click
		Cmd_dBm.Enabled = False
		Lbl_Meas.Visible = True
		SendCount = 0
		OKCount = 0
		' The minimum starts at 32767 and the maximum at a large negative value, so the first good
		' reading replaces both.
		Min_dBm = &H7FFF
		Max_dBm = -23768
		Ave_dBm = 0

		Dim ix As Short
		For ix = 0 To 3
			Lbl_dBm(ix).Text = ""
		Next
		Call Send_dBmCommand()
	End Sub

	Private Sub Send_dBmCommand()
		Dim SendArgs As ClassSendArgs2300
		Dim fstring As String

		SendArgs = New ClassSendArgs2300

		' Each character becomes one byte through Asc, so this 11-character command, CR LF
		' included, fills indices 0 to 10.
		fstring = ":FRH @DBM" & Chr(13) & Chr(10)

		SendArgs.CommandType = "H"
		ReDim SendArgs.SendData(Len(fstring) - 1)
		Dim i As Integer
		For i = 0 To fstring.Length - 1
			SendArgs.SendData(i) = Asc(fstring.Chars(i))
		Next

		' The flag is set before Send so that Disposed waits even if the reply arrives at once.
		fDoComm = True
		Call ComModule.Send(CommRes, SendArgs)
		SendCount += 1
		Lbl_Meas.Text = String.Format(My.Resources.FormCommStat_Res.Res_RoundMeas, SendCount.ToString())

	End Sub

	Private Sub TriggerTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)
		' Stopped at once so that each reply causes exactly one further send.
		TriggerTimer.Stop()
		Call Send_dBmCommand()
	End Sub

	Private Sub CommCompleted(ByVal sender As Object, ByVal Args As Object, ByVal CommStatus As Integer)
		Dim RecvArgs As ClassRecvArgs2300
		Dim RecvdBm As Integer

		If CommStatus = Brilavel.SmartSite.MainObject.CommDriver.COMM_OK Then
			RecvArgs = Args

			If RecvArgs Is Nothing Then
                AppMsgBox("何でnothingなんだ???", MsgBoxStyle.OkOnly)
				CommStatus = Brilavel.SmartSite.MainObject.CommDriver.COMM_ERROR
			ElseIf RecvArgs.RecvSize < 6 Then
				' :FRH @DBM<CR><LF>で6バイト、電界強度は「dBm」を返すから、短すぎ
				CommStatus = Brilavel.SmartSite.MainObject.CommDriver.COMM_ERROR
			Else
				Try
					' Drops the last five bytes, the unit text and CR LF. An 8-byte reply decodes
					' its first 3 bytes, such as -72. With Option Strict Off the string converts
					' to Integer, and non-numeric text throws, which marks the reply as an error.
					RecvdBm = System.Text.Encoding.GetEncoding("shift_jis").GetString(RecvArgs.RecvData, 0, RecvArgs.RecvSize - 5)
				Catch ex As Exception
					CommStatus = Brilavel.SmartSite.MainObject.CommDriver.COMM_ERROR
				End Try
			End If

		End If

		If CommStatus = Brilavel.SmartSite.MainObject.CommDriver.COMM_OK Then

			If RecvdBm < Min_dBm Then Min_dBm = RecvdBm
			If RecvdBm > Max_dBm Then Max_dBm = RecvdBm
			' Running average with integer division that truncates toward zero. For example, an
			' average of -75 over 2 readings plus a new -70 gives -220 \ 3 = -73.
			Ave_dBm = (Ave_dBm * OKCount + RecvdBm) \ (OKCount + 1)
			Lbl_dBm(0).Text = Str(Max_dBm)
			Lbl_dBm(1).Text = Str(Min_dBm)
			Lbl_dBm(2).Text = Str(Ave_dBm)
			OKCount += 1

		End If

		' Cleared whether or not the reply parsed, which lets a waiting Disposed handler proceed.
		fDoComm = False
		If Not fDisposing Then
			' SendCount counts sends, so failed replies also use up rounds. After the tenth send,
			' fewer than 6 good replies gives NG, an average below -95 gives the triangle mark,
			' and anything else gives OK.
			If SendCount = 10 Then
				If OKCount < 6 Then
					Lbl_dBm(3).Text = My.Resources.FormCommStat_Res.Res_NG
				ElseIf Ave_dBm < -95 Then
					Lbl_dBm(3).Text = My.Resources.FormCommStat_Res.Res_Sankaku
				Else
					Lbl_dBm(3).Text = My.Resources.FormCommStat_Res.Res_OK
				End If
				Cmd_dBm.Enabled = True
				Lbl_Meas.Visible = False
			Else
				TriggerTimer.Start()
			End If
		End If

	End Sub

	' メンテナンスボタンが押された
	Private Sub CmdMaintenance_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdMaintenance.Click
		' Shown modally, then disposed once it closes.
		Dim fmmain As New DialogMaintenance(ComModule.GetSystemManager(), ComModule)
		fmmain.ShowDialog()
		fmmain.Dispose()
	End Sub

	'END ボタンが押された
	Private Sub Cmd_End_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_End.Click
		Me.Close()
	End Sub

	' リセットボタンが押された
	Private Sub Cmd_Reset_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Reset.Click
		' Clears the counters for this module's ComID, then redisplays them at once rather than
		' waiting for Timer1.
		Call ResetCommStatistics(ComModule.ComID)
		Call RefreshData()
	End Sub

	' ファイル出力ボタンが押された
	Private Sub CmdFileOut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdFileOut.Click
		Call FileOut()
	End Sub

	' ComModuleオブジェクトのプロパティを抽出変数へ転記する
	Private Sub RefreshData()
		' Eleven elements are allocated and the first is handed to GetCommStatistics. Only indices
		' 0 to 9 are shown, in the order of the captions in Label1.
		Dim var(10) As Integer
		Call GetCommStatistics(ComModule.ComID, var(0))

		Dim ll As Short
		For ll = 0 To 9
			Label2(ll).Text = var(ll)
		Next
	End Sub

	' 通信統計を comstat.csv ファイルに書き込む
	Private Sub FileOut()
		Dim i As Short
		Dim sf As Integer
		Dim TmpModule As Brilavel.SmartSite.MainObject.ClassComModule
		' Every module known to the system manager is walked, but only those of the 2300 type get
		' a row.
		Dim ccm() As Brilavel.SmartSite.MainObject.ClassComModule = ComModule.GetSystemManager.GetAllComModule
		Dim var(10) As Integer

        ' Any error skips the completion message, shows the error text and then closes the file.
        On Error GoTo CmdFileOut_Cancel ' ファイルはあるはずを仮定
		sf = FreeFile()

		' Output mode replaces any existing file. Print writes without ending the line, and
		' PrintLine ends each row, giving a header and then one row per module of ComID followed
		' by ten values.
		FileOpen(sf, AppPathYen & "comstat.csv", OpenMode.Output)
		Print(sf, "COM ID") ' ID
		For i = 0 To 9
			Print(sf, "," & Label1(i).Text) ' 項目
		Next
		PrintLine(sf, "")
		For Each TmpModule In ccm
			If Brilavel.SmartSite.MainObject.SysDefine.Is2300ComModule(TmpModule.ModuleType) Then
				Call GetCommStatistics(TmpModule.ComID, var(0))
				Print(sf, TmpModule.ComID)
				For i = 0 To 9
					Print(sf, "," & var(i))
				Next
				PrintLine(sf, "")
			End If
		Next

		AppMsgBox(String.Format(My.Resources.FormCommStat_Res.Res_FileOutMsg, AppPathYen), MsgBoxStyle.OkOnly)

CmdFileOut_Cancel:
		' Execution also falls through here on success, when Err.Number is 0, so the file is
		' closed in both cases.
		If Err.Number <> 0 Then AppMsgBox(Err.Description, MsgBoxStyle.OkOnly)
		FileClose(sf)

	End Sub

	''' <summary>
	''' These captions also become the CSV header in FileOut, through the Label1 list.
	''' </summary>
	Private Sub InitResources()
		Me.CmdMaintenance.Text = My.Resources.FormCommStat_Res.Res_Maintenance	'メンテナンス...
		Me.Frame2.Text = My.Resources.FormCommStat_Res.Res_dBmMeas	'電波状況の測定
		Me.Cmd_dBm.Text = My.Resources.FormCommStat_Res.Res_dBm			'  測定
		Me.Lbl_Meas.Text = My.Resources.FormCommStat_Res.Res_Meas		'測定中です...
		Me._Label3_3.Text = My.Resources.FormCommStat_Res.Res_Judge		'判定(○ △ ×)
		Me._Label3_0.Text = My.Resources.FormCommStat_Res.Res_MaxdBm		'最大電界強度(dBm)
		Me._Label3_1.Text = My.Resources.FormCommStat_Res.Res_MindBm	'最小電界強度(dBm)
		Me._Label3_2.Text = My.Resources.FormCommStat_Res.Res_AvedBm	'平均電界強度(dBm)
		Me.Frame1.Text = My.Resources.FormCommStat_Res.Res_Statistics	'通信の統計
		Me.CmdFileOut.Text = My.Resources.FormCommStat_Res.Res_FileOut	'統計をファイル出力...
		Me.Cmd_Reset.Text = My.Resources.FormCommStat_Res.Res_Reset			'リセット
		Me._Label1_0.Text = My.Resources.FormCommStat_Res.Res_Success		'成功回数
		Me._Label1_1.Text = My.Resources.FormCommStat_Res.Res_Error		'エラー回数
		Me._Label1_2.Text = My.Resources.FormCommStat_Res.Res_SendRetry			'送信時再送回数
		Me._Label1_3.Text = My.Resources.FormCommStat_Res.Res_RecvRetry			'受信時再送回数
		Me._Label1_4.Text = My.Resources.FormCommStat_Res.Res_MaxRecvEndTime		'最大受信完了時間(ms)
		Me._Label1_5.Text = My.Resources.FormCommStat_Res.Res_MinRecvEndTime	'最小受信完了時間(ms)
		Me._Label1_6.Text = My.Resources.FormCommStat_Res.Res_AveRecvEndTime	'平均受信完了時間(ms)
		Me._Label1_7.Text = My.Resources.FormCommStat_Res.Res_MaxRecvArriveTime	'最大受信到達時間(ms)
		Me._Label1_8.Text = My.Resources.FormCommStat_Res.Res_MinRecvArriveTime	'最小受信到達時間(ms)
		Me._Label1_9.Text = My.Resources.FormCommStat_Res.Res_AveRecvArriveTime	'平均受信到達時間(ms)
		Me.Cmd_End.Text = My.Resources.FormCommStat_Res.Res_End	'閉じる
	End Sub

	''' <summary>
	''' The order of the Add calls fixes the indices. Statistic i goes in Label2(i) under caption
	''' Label1(i), and Lbl_dBm holds the maximum, minimum, average and verdict in that order. Clear
	''' stops a repeat call from duplicating entries.
	''' </summary>
	Private Sub InitDimensionControl()
		' Label1 コントロールの設定
		Me.Label1.Clear()
		Me.Label1.Add(Me._Label1_0)
		Me.Label1.Add(Me._Label1_1)
		Me.Label1.Add(Me._Label1_2)
		Me.Label1.Add(Me._Label1_3)
		Me.Label1.Add(Me._Label1_4)
		Me.Label1.Add(Me._Label1_5)
		Me.Label1.Add(Me._Label1_6)
		Me.Label1.Add(Me._Label1_7)
		Me.Label1.Add(Me._Label1_8)
		Me.Label1.Add(Me._Label1_9)

		' Label2 コントロールの設定
		Me.Label2.Clear()
		Me.Label2.Add(Me._Label2_0)
		Me.Label2.Add(Me._Label2_1)
		Me.Label2.Add(Me._Label2_2)
		Me.Label2.Add(Me._Label2_3)
		Me.Label2.Add(Me._Label2_4)
		Me.Label2.Add(Me._Label2_5)
		Me.Label2.Add(Me._Label2_6)
		Me.Label2.Add(Me._Label2_7)
		Me.Label2.Add(Me._Label2_8)
		Me.Label2.Add(Me._Label2_9)

		' Label3 コントロールの設定
		Me.Label3.Clear()
		Me.Label3.Add(Me._Label3_0)
		Me.Label3.Add(Me._Label3_1)
		Me.Label3.Add(Me._Label3_2)
		Me.Label3.Add(Me._Label3_3)

		' Lbl_dBm コントロールの設定
		Me.Lbl_dBm.Clear()
		Me.Lbl_dBm.Add(Me._Lbl_dBm_0)
		Me.Lbl_dBm.Add(Me._Lbl_dBm_1)
		Me.Lbl_dBm.Add(Me._Lbl_dBm_2)
		Me.Lbl_dBm.Add(Me._Lbl_dBm_3)
	End Sub

	''' <summary>
	''' Captions in the same order as the Label1 controls.
	''' </summary>
	Private Label1Caption() As String = {My.Resources.FormCommStat_Res.Res_Success, My.Resources.FormCommStat_Res.Res_Error, _
			  My.Resources.FormCommStat_Res.Res_SendRetry, My.Resources.FormCommStat_Res.Res_RecvRetry, _
			  My.Resources.FormCommStat_Res.Res_MaxRecvEndTime, My.Resources.FormCommStat_Res.Res_MinRecvEndTime, My.Resources.FormCommStat_Res.Res_AveRecvEndTime, _
			  My.Resources.FormCommStat_Res.Res_MaxRecvArriveTime, My.Resources.FormCommStat_Res.Res_MinRecvArriveTime, My.Resources.FormCommStat_Res.Res_AveRecvArriveTime _
			  }

	''' <summary>
	''' Captions in the same order as the Label3 controls.
	''' </summary>
	Private Label3Caption() As String = {My.Resources.FormCommStat_Res.Res_MaxdBm, My.Resources.FormCommStat_Res.Res_MindBm, _
			  My.Resources.FormCommStat_Res.Res_AvedBm, My.Resources.FormCommStat_Res.Res_Judge _
			  }
End Class
