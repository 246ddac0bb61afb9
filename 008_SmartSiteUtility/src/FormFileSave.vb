' Exports a measurement module's recorded data to CSV files, either for one module into a chosen
' file or for every module under a communication module into a chosen folder. The constructor
' calls SysDefine.IsModuleTypeMeas on the passed module's type and shows one of two input panels.
' Start hands each module to a ClassThreadCollect, which opens communication, receives memory
' blocks on a worker thread, parses them to CSV and reports back through CollectCompleted. The
' status field is shared by the click handlers, the Closing handler and that callback, while
' fCancelCollect reaches the worker through the IsCancel delegate. Panel3 shows progress, driven
' by EventTimer between StartTimer and StopTimer.
Imports System.ComponentModel
Imports System.IO

Friend Class FormFileSave
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Module passed to the constructor. In one-module mode it is cast to ClassMeasModule and
	''' Class2300MeasModule; in all-module mode ButtonStart2_Click casts it to Class235x.
	''' </summary>
	Private SaveModule As Brilavel.SmartSite.MainObject.SysDefine.IModule
	''' <summary>
	''' Drives the elapsed-time label and the progress bar every 200 ms while a collection runs.
	''' </summary>
	Private EventTimer As New Timer
	''' <summary>
	''' Holds a LOCAL_MODE value. Only the constructor sets it, and CollectCompleted and
	''' SetPanel3Text branch on it.
	''' </summary>
	Private mode As Integer
	''' <summary>
	''' Holds a LOCAL_STATUS value. It is written by the start and cancel buttons and by
	''' CollectCompleted, and read by Form_Closing and by the wait loop in ButtonStart2_Click.
	''' </summary>
	Private status As Integer
	''' <summary>
	''' Set by CancelCollect and polled through IsCancel by the receive call on the worker thread.
	''' Only the constructor clears it.
	''' </summary>
	Private fCancelCollect As Boolean

		''' <summary>
		''' CONNECTING and CANCEL mean a collection thread is still running. The END_ values are the
		''' outcomes that CollectCompleted assigns.
		''' </summary>
		Private Enum LOCAL_STATUS
			IDLE = 0
			CONNECTING
			CANCEL
			PARSER
			END_CANCEL
			END_ERROR
			END_SUCESS
		End Enum

		Private Enum LOCAL_MODE
			ONE_MODULE = 0
			ALL_MODULE
		End Enum

		''' <summary>
		''' Chooses the layout. In one-module mode it proposes a default file name; in all-module
		''' mode it proposes a default folder and a name header.
		''' </summary>
		Public Sub New( _
						ByVal a_SaveModule As Brilavel.SmartSite.MainObject.SysDefine.IModule)
			Call Brilavel.SmartSite.Lib.ModuleFormTool.AutoScaleModeSetting(Me)

			' この呼び出しは、Windows フォーム デザイナで必要です。
			InitializeComponent()

			' InitializeComponent() 呼び出しの後で初期化
			Call Brilavel.SmartSite.Lib.ModuleFormTool.DefaultFontSetting(Me)
			Call InitResources()

			SaveModule = a_SaveModule
			' The client area is sized to Panel1 in both modes. The panel in use is then moved to
			' the origin and the other one is hidden.
			Call SetClientSizeCore(Me.Panel1.Width, Panel1.Height)

			' 初期化.
			Me.fCancelCollect = False
			Me.status = LOCAL_STATUS.IDLE

			If ( _
						Brilavel.SmartSite.MainObject.SysDefine. _
						IsModuleTypeMeas( _
									SaveModule.ModuleType _
								) _
				) Then
				Me.mode = LOCAL_MODE.ONE_MODULE
				Dim qCM As Brilavel.SmartSite.MainObject.ClassMeasModule = _
						CType( _
									a_SaveModule, _
									Brilavel.SmartSite.MainObject.ClassMeasModule _
							)

				' For example, ComID 3 and ModuleID 7 give "data0307.csv" under DataPath.
				Me.TextFileName.Text = _
						Path.Combine(Brilavel.SmartSite.Lib.ModuleSystem.DataPath, _
								"data" & qCM.ComID.ToString("00") & qCM.ModuleID.ToString("00") & ".csv")
				Me.Panel1.Location = New Point(0, 0)
				Me.Panel2.Visible = False

			Else
				Me.mode = LOCAL_MODE.ALL_MODULE
				' In this mode each file is named header & ComID & ModuleID & ".csv", and the
				' header defaults to "data".
				Me.TextFolderName.Text = Brilavel.SmartSite.Lib.ModuleSystem.DataPath
				Me.TextHeader.Text = "data"
				Me.Panel2.Location = New Point(0, 0)
				Me.Panel1.Visible = False
			End If

			' The progress panel shares the origin with the input panels and stays hidden until a
			' start button swaps it in.
			Me.Panel3.Location = New Point(0, 0)
			Me.Panel3.Visible = False
		End Sub

		Private Sub Form_Closing( _
						ByVal sender As Object, _
						ByVal e As System.ComponentModel.CancelEventArgs _
					) _
				Handles Me.Closing
			' Closing is refused while a collection is under way. The form stays open until
			' CollectCompleted has moved status to an END_ value.
			If (Me.status = LOCAL_STATUS.CONNECTING) Or _
					(Me.status = LOCAL_STATUS.PARSER) Or _
					(Me.status = LOCAL_STATUS.CANCEL) Then
				e.Cancel = True
			End If
		End Sub

		''' <summary>
		''' Passed to ClassThreadCollect.Start as a DelegateIsCancel and forwarded to the receive
		''' call, which is handed it for polling the flag.
		''' </summary>
		Private Function IsCancel() As Boolean
			Return Me.fCancelCollect
		End Function

		Private Sub CancelCollect()
			Call System.Diagnostics.Debug.WriteLine("FormFileSave.CancelCollect")

			Me.fCancelCollect = True
		End Sub

		Private Sub ButtonRef_Click( _
						ByVal sender As System.Object, _
						ByVal e As System.EventArgs _
					) _
				Handles ButtonRef.Click
			Dim cFileDialog As New System.Windows.Forms.SaveFileDialog()

			With cFileDialog
				.Filter = My.Resources.FormFileSave_Res.Res_Filter
				.ShowHelp = False

				' GetDirectoryName or GetFileName can throw on malformed text. In that case the
				' dialog simply opens without a preset location.
				Try
					.InitialDirectory = Path.GetDirectoryName(Me.TextFileName.Text)
					.FileName = Path.GetFileName(Me.TextFileName.Text)

				Catch eX As Exception

				End Try

				.Title = My.Resources.FormFileSave_Res.Res_FilterTitle
				' No overwrite prompt here. ButtonStart_Click asks about an existing file before
				' collection starts.
				.OverwritePrompt = False
			End With

			If (cFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK) Then
				Me.TextFileName.Text = cFileDialog.FileName
			End If

			Call cFileDialog.Dispose()
		End Sub
		Private Sub ButtonRef2_Click( _
						ByVal sender As System.Object, _
						ByVal e As System.EventArgs _
					) _
				Handles ButtonRef2.Click
			Dim FolderDialog As New FolderBrowserDialog()

			' デフォルトに設定するフォルダを設定する
			FolderDialog.SelectedPath = Me.TextFolderName.Text
			' 新しいフォルダボタンを表示する
			FolderDialog.ShowNewFolderButton = True
			' フォルダの説明を設定する
			FolderDialog.Description = My.Resources.FormFileSave_Res.Res_Description

			If (FolderDialog.ShowDialog() = Windows.Forms.DialogResult.OK) Then
				Me.TextFolderName.Text = FolderDialog.SelectedPath
			End If

			Call FolderDialog.Dispose()
		End Sub
	Private Sub ButtonCancel_Click( _
			ByVal sender As System.Object, _
			ByVal e As System.EventArgs _
		) Handles ButtonCancel.Click, ButtonCancel2.Click
			Call Close()
	End Sub

		''' <summary>
		''' All-module export. It builds one file name per module and checks every file, asks once
		''' about overwriting, then collects the modules one after another, waiting for each before
		''' starting the next.
		''' </summary>
		Private Sub ButtonStart2_Click( _
						ByVal sender As System.Object, _
						ByVal e As System.EventArgs _
					) _
				Handles ButtonStart2.Click
			' Disable Start Button.
			Me.ButtonStart2.Enabled = False

			Dim qComModule As Brilavel.SmartSite.MainObject.Class235x = _
					CType(Me.SaveModule, Brilavel.SmartSite.MainObject.Class235x)

			Dim qModuleList As New List(Of Brilavel.SmartSite.MainObject.ClassMeasModule)
			Dim qAllFNames As New List(Of String)

			For Each qMeasModule As Brilavel.SmartSite.MainObject.ClassMeasModule In qComModule.GetAllMeasModule()
				Call qModuleList.Add(qMeasModule)
				Try
					' The ComID comes from the module's parent. For example, header "data", ComID
					' 1 and ModuleID 12 give folder\data0112.csv.
					Call qAllFNames.Add(Path.Combine(Me.TextFolderName.Text, _
							Me.TextHeader.Text & _
									qMeasModule.Parent.ComID.ToString("00") & _
									qMeasModule.ModuleID.ToString("00") & ".csv"))
				Catch eX As Exception
					' Path.Combine throws on invalid path characters, which is reported as a file
					' creation error.
					GoTo FileCreateError
				End Try
			Next
			If (qModuleList.Count < 1) Then
				Call MsgBox( _
									My.Resources.FormFileSave_Res.Res_ModuleNothing1 & Chr(13) & Chr(10) & _
									My.Resources.FormFileSave_Res.Res_ModuleNothing2, _
									MsgBoxStyle.Information _
								)
				GoTo CloseOut
			End If


			Dim bIsExist As Boolean = False
			For iInd As Integer = 0 To qModuleList.Count - 1

				' CheckSaveFileName opens each file for append, so missing files are created empty
				' as they are checked. The first failure stops the loop.
				Select Case CheckSaveFileName(qAllFNames(iInd))
					Case FNAME_ERROR_CODE.NO_ERROR

					Case FNAME_ERROR_CODE.EXISTS_AND_WRITE_OK

						bIsExist = True
					Case FNAME_ERROR_CODE.EXISTS_AND_WRITE_NG
						GoTo FileCreateError
					Case FNAME_ERROR_CODE.OPEN_ERROR
						GoTo FileCreateError
					Case FNAME_ERROR_CODE.UNKNOWN_ERROR
						GoTo PathHeadNameError
				End Select
			Next
			' One confirmation covers all existing files. Answering No leaves the files as they
			' are, apart from the empty ones created during the checks.
			If (bIsExist) Then
				If (MsgBox( _
								My.Resources.FormFileSave_Res.Res_FileExistError & Chr(13) & Chr(10) & _
								My.Resources.FormFileSave_Res.Res_FileOverWrite, _
								MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation _
								) = MsgBoxResult.No) Then
					GoTo CloseOut
				End If
			End If

			' Goto Output Mode.
			Me.Panel2.Visible = False
			Me.Panel3.Visible = True
			' The timer runs across all modules. CollectCompleted leaves it running after a
			' success in this mode, so the elapsed time counts from the first module.
			Call Me.StartTimer()
			Try
				For iInd As Integer = 0 To qModuleList.Count - 1
					Dim qModule As Brilavel.SmartSite.MainObject.Class2300MeasModule = _
									CType(qModuleList(iInd), Brilavel.SmartSite.MainObject.Class2300MeasModule)

					' A fresh collector is used for each module. The handler is attached before
					' Start so the completion can reach CollectCompleted.
					Dim qThreadEcec As New ClassThreadCollect(qComModule, qModule, qAllFNames(iInd))
					AddHandler qThreadEcec.CollectCompleted, AddressOf CollectCompleted
					qThreadEcec.Start(AddressOf IsCancel)
					Me.status = LOCAL_STATUS.CONNECTING
					Call SetPanel3Text(Me.status, qModuleList(iInd).ModuleID, iInd + 1, qModuleList.Count)
					' Pumps messages until CollectCompleted moves status out of CONNECTING or
					' CANCEL. A ButtonCancel3 click handled during DoEvents can switch status to
					' CANCEL.
					While (Me.status = LOCAL_STATUS.CONNECTING) Or _
								(Me.status = LOCAL_STATUS.CANCEL)
						Call Application.DoEvents()
					End While

					' A success moves on to the next module. Cancel and error show their final
					' text and return, leaving ButtonStart2 disabled; CollectCompleted has already
					' stopped the timer, and ButtonCancel3 then closes the form.
					Select Case (status)
						Case LOCAL_STATUS.END_SUCESS

						Case LOCAL_STATUS.END_CANCEL
							Call Me.SetPanel3Text(Me.status)
							Exit Sub
						Case LOCAL_STATUS.END_ERROR
							Call Me.SetPanel3Text(Me.status)
							Exit Sub
						Case Else
							Exit For
					End Select
				Next
			Catch eX As Exception
				Call Me.StopTimer()
				Call System.Diagnostics.Debug.WriteLine( _
				eX.Message)
				GoTo CollectError
			End Try
			Call Me.StopTimer()

			' CollectCompleted does not update the panel in all-module mode, so the final
			' END_SUCESS text is shown here.
			Call Me.SetPanel3Text(Me.status)
			GoTo CloseOut

FileCreateError:
			Call MsgBox(My.Resources.FormFileSave_Res.Res_FileCreateError, _
					MsgBoxStyle.Exclamation)
			GoTo CloseOut

PathHeadNameError:
			Call MsgBox(My.Resources.FormFileSave_Res.Res_PathHeadNameError, _
					MsgBoxStyle.Exclamation)
			GoTo CloseOut

CollectError:
			Call MsgBox( _
							My.Resources.FormFileSave_Res.Res_DataCollectError, _
							MsgBoxStyle.Exclamation _
						)
			GoTo CloseOut

CloseOut:
			Me.ButtonStart2.Enabled = True
		End Sub

		''' <summary>
		''' One-module export. It confirms and truncates an existing file, then starts the collector
		''' and returns at once; the outcome arrives later through CollectCompleted.
		''' </summary>
		Private Sub ButtonStart_Click( _
						ByVal sender As System.Object, _
						ByVal e As System.EventArgs _
					) _
				Handles ButtonStart.Click
			Dim qModule As Brilavel.SmartSite.MainObject.Class2300MeasModule = _
					CType(Me.SaveModule, Brilavel.SmartSite.MainObject.Class2300MeasModule)
			Dim qComModule As Brilavel.SmartSite.MainObject.Class235x = _
					CType( _
							qModule.Parent, _
							Brilavel.SmartSite.MainObject.Class235x _
						)
			Dim fileName As String
			Try
				fileName = Me.TextFileName.Text
				If (File.Exists(fileName)) Then
					If MsgBox( _
									My.Resources.FormFileSave_Res.Res_FileAlreadyExist & Chr(13) & Chr(10) & _
									My.Resources.FormFileSave_Res.Res_FileOverWrite2, _
									MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo) _
							= MsgBoxResult.No Then
						Call MsgBox( _
								My.Resources.FormFileSave_Res.Res_StopDataCollect, _
								MsgBoxStyle.OkOnly _
							)
						Return
					End If

					' Opening with OpenMode.Output and closing at once empties the existing file
					' and also proves it can be written. A failure aborts before any collection
					' starts.
					Dim cFile As Integer = FreeFile()
					Try
						Call FileOpen( _
								cFile, _
								fileName, _
								OpenMode.Output)
						Call FileClose(cFile)

					Catch e2 As Exception
						Call FileClose(cFile)

						Call MsgBox(My.Resources.FormFileSave_Res.Res_FileWriteError & _
										Chr(13) & _
										Chr(10) & _
										My.Resources.FormFileSave_Res.Res_StopDataCollect2, _
								MsgBoxStyle.Exclamation)
						Return
					End Try
				End If

			Catch eX As Exception
				MsgBox(My.Resources.FormFileSave_Res.Res_ErrorOccur, MsgBoxStyle.OkOnly)
				Return
			End Try

			Me.ButtonStart.Enabled = False
			' A missing file is not created here; the collector writes it through OutCSV.
			Dim cThread As New ClassThreadCollect(qComModule, qModule, Me.TextFileName.Text)
			AddHandler cThread.CollectCompleted, AddressOf CollectCompleted
			Call cThread.Start(AddressOf IsCancel)

			Me.status = LOCAL_STATUS.CONNECTING
			Me.Panel1.Visible = False
			Me.Panel3.Visible = True
			Call Me.SetPanel3Text(Me.status)

			Call StartTimer()
		End Sub

		''' <summary>
		''' Runs once per collector. The handler is removed first so the finished collector is no
		''' longer tied to the form. A pending CANCEL wins over CommStatus, so a cancelled run ends
		''' as END_CANCEL even if data was written. CommStatus 1 means success, and any other value,
		''' including the 0 set after a parse failure, means error.
		''' </summary>
		Private Sub CollectCompleted( _
						ByVal sender As ClassThreadCollect, _
						ByVal CommStatus As Integer _
					)
			RemoveHandler sender.CollectCompleted, AddressOf CollectCompleted

			If (Me.status = LOCAL_STATUS.CANCEL) Then
				Me.status = LOCAL_STATUS.END_CANCEL

				Call StopTimer()

			ElseIf (CommStatus = 1) Then
				Me.status = LOCAL_STATUS.END_SUCESS

				' After a success in all-module mode the timer keeps running, because
				' ButtonStart2_Click continues with the next module.
				If (Me.mode = LOCAL_MODE.ONE_MODULE) Then
					Call StopTimer()
				End If

			Else
				Me.status = LOCAL_STATUS.END_ERROR

				Call StopTimer()
			End If
			If (Me.mode = LOCAL_MODE.ONE_MODULE) Then
				Call SetPanel3Text(Me.status)
			End If
		End Sub

		''' <summary>
		''' Removing the handler before adding it keeps repeated starts from attaching Tick more
		''' than once.
		''' </summary>
		Private Sub StartTimer()
			With EventTimer
				.Interval = 200
				.Enabled = True
			End With

			'タイマーの追加
			RemoveHandler EventTimer.Tick, AddressOf EventTimer_Tick
			AddHandler EventTimer.Tick, AddressOf EventTimer_Tick

			'タイマー スタート時刻の設定
			Me.start_time = Now

			' The bar steps through 1, 3, 5, 7, 9, 11 and is then reset to 1 by EventTimer_Tick.
			' At 200 ms per tick one cycle takes 1.2 s.
			With pBar1
				.Minimum = 1
				.Maximum = 11
				.Value = 1
				' Setting Step Size.
				.Step = 2
				.Visible = True
			End With
		End Sub

		Private Sub StopTimer()
			EventTimer.Enabled = False

			pBar1.Visible = False
		End Sub

		''' <summary>
		''' Set by StartTimer. EventTimer_Tick measures elapsed time from it.
		''' </summary>
		Private start_time As Date = Nothing

		Private Sub EventTimer_Tick( _
						ByVal sender As Object, _
						ByVal e As System.EventArgs _
					)
			Dim span As TimeSpan
			Try
				' For example, 1 h 2 min 5 s shows as the progress text followed by "   01:02:05".
				' TimeSpan.Hours excludes whole days.
				span = Now - Me.start_time

				Me.lblProgress.Text = My.Resources.FormFileSave_Res.Res_Progress

				Me.lblProgress.Text = _
																					Me.lblProgress.Text & _
																					"   " & _
																					span.Hours.ToString("00") & ":" & _
																					span.Minutes.ToString("00") & ":" & _
																					span.Seconds.ToString("00")

				With Me.pBar1
					If (.Value >= .Maximum) Then
						.Value = .Minimum
					Else
						.PerformStep()
					End If
				End With
			Catch eX As Exception

			End Try
		End Sub

		Private Sub ButtonCancel3_Click( _
						ByVal sender As Object, _
						ByVal e As System.EventArgs _
					) _
				Handles ButtonCancel3.Click
			' While connecting, the button requests a cancel. While a cancel is pending it does
			' nothing. After any END_ state its caption reads End and it closes the form. In IDLE,
			' SetPanel3Text hides the panel.
			Select Case (Me.status)
				Case LOCAL_STATUS.CONNECTING
					Call CancelCollect()
					' Status changes only after the flag is set, so CollectCompleted reports
					' END_CANCEL for this run.
					Me.status = LOCAL_STATUS.CANCEL


				Case LOCAL_STATUS.PARSER

				Case LOCAL_STATUS.CANCEL

				Case LOCAL_STATUS.END_CANCEL, _
							LOCAL_STATUS.END_ERROR, _
							LOCAL_STATUS.END_SUCESS
					Call StopTimer()

					Call Close()
					Exit Sub
			End Select
			Call Me.SetPanel3Text(Me.status)
		End Sub

		''' <summary>
		''' num is a LOCAL_STATUS value. ModuleID -1 means there is no module number to show. n and
		''' d are the module's position and the total count in all-module mode.
		''' </summary>
		Private Sub SetPanel3Text( _
						ByVal num As Integer, _
						Optional ByVal ModuleID As Integer = (-1), _
						Optional ByVal n As Integer = 1, _
						Optional ByVal d As Integer = 1 _
					)
			Dim qModule As Brilavel.SmartSite.MainObject.Class2300MeasModule

			Select Case (num)
				Case LOCAL_STATUS.CONNECTING
					Me.Label5.Text = My.Resources.FormFileSave_Res.Res_CONNECTING
					If (Me.mode = LOCAL_MODE.ONE_MODULE) Then
						qModule = CType(Me.SaveModule, Brilavel.SmartSite.MainObject.Class2300MeasModule)
						Me.Label6.Text = _
								String.Format( _
										My.Resources.FormFileSave_Res.Res_CONNECTINGMsg1, _
										qModule.ModuleID.ToString("00") _
									)
					Else
						' For example, ModuleID 5 as the second of three modules formats
						' Res_CONNECTINGMsg2 with "05", "2" and "3".
						If (ModuleID <> (-1)) Then
							Me.Label6.Text = _
									String.Format( _
										My.Resources.FormFileSave_Res.Res_CONNECTINGMsg2, _
										ModuleID.ToString("00"), _
										n.ToString(), _
										d.ToString() _
									)
							End If
					End If

					Me.lblProgress.Text = My.Resources.FormFileSave_Res.Res_Progress
					Me.ButtonCancel3.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel

				Case LOCAL_STATUS.CANCEL
					Me.Label5.Text = My.Resources.FormFileSave_Res.Res_CANCELMsg
					' Disable.
					Me.ButtonCancel3.Enabled = False

				Case LOCAL_STATUS.END_CANCEL
					Me.ButtonCancel3.Enabled = True

					Me.Label5.Text = ""
					Me.Label6.Text = ""
					Me.lblProgress.Text = My.Resources.FormFileSave_Res.Res_END_CANCELMsg
					Me.ButtonCancel3.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_End

				Case LOCAL_STATUS.END_ERROR
					Me.Label5.Text = ""
					Me.Label6.Text = ""
					Me.lblProgress.Text = My.Resources.FormFileSave_Res.Res_END_ERRORMsg
					Me.ButtonCancel3.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_End

				Case LOCAL_STATUS.END_SUCESS
					Me.Label5.Text = ""
					Me.Label6.Text = ""
					Me.lblProgress.Text = My.Resources.FormFileSave_Res.Res_END_SUCESSMsg
					Me.ButtonCancel3.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_End

				' IDLE, PARSER and any other value hide the progress panel.
				Case Else
					Me.Panel3.Visible = False
			End Select
		End Sub
	Private Enum FNAME_ERROR_CODE
		NO_ERROR = 0
		EXISTS_AND_WRITE_OK
		EXISTS_AND_WRITE_NG
		OPEN_ERROR
		UNKNOWN_ERROR
	End Enum
	''' <summary>
	''' Returns an FNAME_ERROR_CODE value as an Integer. An exception from File.Exists gives
	''' UNKNOWN_ERROR. Otherwise the append-mode open decides between writable and not, combined
	''' with whether the file existed. Append leaves existing content intact but creates a missing
	''' file.
	''' </summary>
	Private Function CheckSaveFileName(ByVal FileName As String) As Integer
		Dim bExist As Boolean = False

		Try
			If File.Exists(FileName) Then bExist = True

		Catch menuerr As Exception
			Return FNAME_ERROR_CODE.UNKNOWN_ERROR
		End Try


		Dim iFileNum As Integer
		iFileNum = FreeFile()

		Try
			FileOpen(iFileNum, FileName, OpenMode.Append)
			FileClose(iFileNum)
			Return IIf(bExist, FNAME_ERROR_CODE.EXISTS_AND_WRITE_OK, FNAME_ERROR_CODE.NO_ERROR)
		Catch menuerr As Exception
			FileClose(iFileNum)
			Return IIf(bExist, FNAME_ERROR_CODE.EXISTS_AND_WRITE_NG, FNAME_ERROR_CODE.OPEN_ERROR)
		End Try
	End Function
		''' <summary>
		''' Carries one collection run: one communication module, one measurement module and one
		''' target CSV file. Start runs ThreadCollect on a new thread, and the result comes back
		''' through CollectCompleted.
		''' </summary>
		Private Class ClassThreadCollect
			Public Delegate Sub CollectCompletedEventHandler( _
							ByVal sender As ClassThreadCollect, _
							ByVal CommStatus As Integer _
						)
			Public Event CollectCompleted As CollectCompletedEventHandler


			Private ComModule As Brilavel.SmartSite.MainObject.Class235x
			Private MeasModule As Brilavel.SmartSite.MainObject.Class2300MeasModule
			Private FileName As String

			''' <summary>
			''' Stored by Start and passed to the receive call, so the worker reads the form's
			''' cancel flag.
			''' </summary>
			Private IsCancelFunc As Brilavel.SmartSite.Lib.ModuleSystem.DelegateIsCancel


			Public Sub New(ByVal c As Brilavel.SmartSite.MainObject.Class235x, _
																			ByVal m As Brilavel.SmartSite.MainObject.Class2300MeasModule, _
																			ByVal fName As String)
				Me.ComModule = c
				Me.MeasModule = m
				Me.FileName = fName
			End Sub

			Public Sub Start( _
							ByVal a_IsCancelFunc As Brilavel.SmartSite.Lib.ModuleSystem.DelegateIsCancel _
						)
				IsCancelFunc = a_IsCancelFunc
				Call New Threading.Thread( _
						AddressOf Me.ThreadCollect _
					).Start()
			End Sub
			Private Sub ThreadCollect()
				Call System.Diagnostics.Debug.WriteLine( _
						"Start: FormFileSave.ThreadCollect")


				' The handle from OpenComm is used for the receive and then passed to CloseComm,
				' which runs before parsing starts.
				Dim qIdentify As Object = _
						Me.ComModule.OpenComm(Nothing)

				Dim iCommStatus As Integer
				Dim qMemPartsList As New List(Of System.IO.MemoryStream)
				' Collecting record memory to MemoryStream.
				iCommStatus = Me.ComModule.RecvFrom2300_GetRecordMemoryBlock(qIdentify, _
						qMemPartsList, _
						Me.MeasModule.ModuleID, _
						IsCancelFunc, _
						-1)

				Call Me.ComModule.CloseComm(qIdentify)

				' Deploy it if normal data.
				If (qMemPartsList.Count > 0) Then
					Try
						Dim qParser As New Brilavel.SmartSite.MainObject.Class2300MemoryBlockParser(Me.MeasModule, qMemPartsList)

						Call qParser.OutCSV(Me.FileName)
					Catch eX As Exception
						Call System.Diagnostics.Debug.WriteLine(eX.Message)
						' A parse or write failure is reported as 0, which CollectCompleted turns
						' into END_ERROR unless a cancel is pending.
						iCommStatus = 0
					Finally
						' The received streams are disposed whether or not the CSV was written.
						For iIndex As Integer = 0 To qMemPartsList.Count - 1
							Call qMemPartsList(iIndex).Dispose()
						Next
					End Try
				End If

				' CollectCompleted changes form controls, so the event is raised through
				' ModuleSystem.ExecMainThread with the status instead of directly from this worker
				' thread.
				Call Brilavel.SmartSite.Lib.ModuleSystem.ExecMainThread( _
						AddressOf Me.RaiseEventCompleted, _
						iCommStatus, _
						True)
				Call System.Diagnostics.Debug.WriteLine( _
						"  FINISH:ThreadCollect")
			End Sub

			Private Sub RaiseEventCompleted(ByVal CommStatus As Integer)


				RaiseEvent CollectCompleted(Me, CommStatus)
			End Sub
		End Class
	''' <summary>
	''' Loads captions from resources after InitializeComponent, replacing the designer texts.
	''' SetPanel3Text later overwrites Label5, Label6 and lblProgress during collection.
	''' </summary>
	Private Sub InitResources()
		'ボタン
		Me.ButtonCancel.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel
		Me.ButtonStart.Text = My.Resources.FormFileSave_Res.Res_Start

		'ファイル指定
		Me.ButtonRef.Text = My.Resources.FormFileSave_Res.Res_Ref
		Me.LabelFile.Text = My.Resources.FormFileSave_Res.Res_File

		'テキスト
		Me.Label1.Text = My.Resources.FormFileSave_Res.Res_ModuleRecData1 & Chr(13) & Chr(10) & _
																My.Resources.FormFileSave_Res.Res_ModuleRecData2 & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
																My.Resources.FormFileSave_Res.Res_ModuleRecData3 & Chr(13) & Chr(10)

		'ファイル名ヘッダ
		Me.Label4.Text = My.Resources.FormFileSave_Res.Res_Header

		'ファイル指定
		Me.ButtonRef2.Text = My.Resources.FormFileSave_Res.Res_Ref
		Me.Label2.Text = My.Resources.FormFileSave_Res.Res_SaveFolder

		'ボタン
		Me.ButtonStart2.Text = My.Resources.FormFileSave_Res.Res_Start
		Me.ButtonCancel2.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel

		Me.Label6.Text = My.Resources.FormFileSave_Res.Res_DispModule
		Me.lblProgress.Text = My.Resources.FormFileSave_Res.Res_Progress
		Me.ButtonCancel3.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel
		Me.Label5.Text = My.Resources.FormFileSave_Res.Res_Corresponding

		'フォーム名
		Text = My.Resources.FormFileSave_Res.Res_Title

		Me.Label3.Text = My.Resources.FormFileSave_Res.Res_AllModuleRecData1

		Me.Label7.Text = My.Resources.FormFileSave_Res.Res_AllModuleRecData2

		Me.Label8.Text = My.Resources.FormFileSave_Res.Res_AllModuleRecData3
	End Sub
End Class
