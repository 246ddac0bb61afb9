' Holds the settings of one serial link measurement module and moves them between a serialized
' settings file, a legacy record read through DLLDeclare plus a CSV file, the device itself, and
' the measurement member array the base class works with. Setting2343 and MeasMemberSetting are
' the shared state: the constructor, LoadFile, SetSetting, SettingCheck and
' GetSettingFromRealModule can replace or refresh them, and each then calls SetMeasMember so the
' base class sees the same member list. For the device, the settings are split into two
' structures: To2300RsLink carries the communication parameters, and To2300RsLink2 carries a
' length-prefixed command buffer built by one of the command list functions. MakeValue decodes
' measurement reply bytes with those same settings, so a reply only decodes while its layout
' matches the current read list. Step results are compared against 1, and most other values are
' passed straight back to the caller.
Imports Brilavel.SmartSite
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.H2300

Public Class Class2343
	Inherits Brilavel.SmartSite.MainObject.Class2300MeasModule

	''' <summary>
	''' There are three paths. An existing serialized settings file is loaded and ends construction.
	''' Otherwise defaults are built, and when fNewCreate is False (an import), the legacy DLL
	''' record and CSV file fill them in. A failed LoadFile is handled like a new creation, so the
	''' defaults below overwrite whatever the failed load left in Setting2343 and MeasMemberSetting.
	''' </summary>
	Public Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule, ByVal fNewCreate As Boolean)
		MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

		If fNewCreate = False AndAlso MyManager.IsExistXmlSettingFile(Me) Then
			If LoadFile() = True Then
				Exit Sub
			Else
				' Falling through with True skips the legacy import below and keeps the plain
				' defaults.
				fNewCreate = True
			End If
		End If

		' 新規作成、または、旧データからのインポートであれば、データ初期化する
		' 設定のデフォルト値設定	ファイルからの復帰ではデータ生成が完結しているため初期化しない
		Setting2343 = New Module2343.ClassSetting2343
		' An empty read list gives an empty member array, so a new module starts with no
		' measurement members.
		MeasMemberSetting = CreateMeasMemberSetting(New List(Of Module2343.ClassSetting2343.Class2343_Read), Nothing)

		If fNewCreate = False Then
			'旧データなら、データ生成が未完のため、ここでデータ完成させる
			Dim SettingPath As String = SystemManager.GetModuleSettingPath(False)
			Dim rs As New Module2343.Class2300RsLink
			Dim r As New H2300.Class2300Record
			' The DLL record supplies the communication settings and the model type.
			' ReadVB6PCSettingFile relies on that Model_Type to pick how the CSV lines are parsed,
			' so it must run after this block. If the DLL read fails, the Model_Type of the new
			' ClassSetting2343 decides instead.
			If DLLDeclare.ReadStructFromDLL(SettingPath, Me.Parent.ComID, ModuleID, r, rs) = True Then
				ToPCRecord(r, Me.Record)
				Me.ToPCSetting2343(rs, Me.Setting2343, MeasMemberSetting)
			End If

			'旧データからのインポートの場合に、旧データ取得
			'コマンドリストの設定取得・リスト作成
			ReadVB6PCSettingFile(SettingPath, Me.Parent.ComID, ModuleID)
			'旧データからインポート用のリストを作成して、データをセット
			MeasMemberSetting = SetMemberVB6()
		End If

		' Applies the member list to the base class on both the new and the import path; the load
		' path already did this inside LoadFile.
		Call SetMeasMember(MeasMemberSetting)
	End Sub

	'旧データの読込ルーチン
	Private Sub ReadVB6PCSettingFile(ByVal SettingPath As String, ByVal ComID As Integer, ByVal ModID As Integer)
		Dim Datas() As String
		Dim i As Integer, l As Integer
		Dim Count As Integer
		Dim Position As Integer, PosCount As Integer
		' Parses the legacy CSV named after the comm and module IDs: ComID 3 and ModID 12 give
		' RS0003_0012.csv, read as Shift_jis with comma separators. A missing file leaves the
		' settings as they are. The first non-comment line carries Interval and CommandWait, and
		' later lines are read according to Setting2343.Model_Type.
		Dim fn As String = SettingPath & "\RS" & ComID.ToString("0000") & "_" & ModID.ToString("0000") & ".csv"
		If System.IO.File.Exists(fn) Then
			Try
				'csvファイルを開く
				Using objReader As New Microsoft.VisualBasic.FileIO.TextFieldParser( _
					fn, System.Text.Encoding.GetEncoding("Shift_jis"))

				objReader.SetDelimiters(",")
				Count = 0
				PosCount = 1
				' The Other read list is replaced up front, so its items only come from this file;
				' the Melsec read and write lists are appended to as they stand.
				Setting2343.SettingAny.ReadList = New List(Of Module2343.ClassSetting2343.Class2343_Any)
				While Not objReader.EndOfData
					Datas = objReader.ReadFields()
					If Datas(0).StartsWith("'") Then Continue While	'コメント

					With Setting2343
						' Count counts non-comment lines. It stays 1 for all Melsec lines but
						' advances on each Other line, where it selects the field layout.
						If Count = 0 Then
							.Comm.Interval = CInt(Datas(1))
							.Comm.CommandWait = CInt(Datas(2))
							Count += 1	'	次の行から
						Else
							Select Case Setting2343.Model_Type
								Case Module2343.enModelType.Melsec
									'メルセックモード
									.SettingMelsec.AgencyCode = Convert.ToInt32(Mid(Datas(0), 1, 2), 16)
									.SettingMelsec.PCCode = Mid(Datas(0), 3, 2)
									' The length beyond the 10 fixed characters decides the kind:
									' a remainder under 6 means a read command with that remainder
									' as DeviceFigure. For example, "00FFWR0D012301" has 14
									' characters, leaves 4, and becomes a read with DeviceFigure
									' 4. Longer strings go to the write branch.
									If Datas(0).Length - 4 - 6 < 6 Then
										.SettingMelsec.DeviceFigure = Datas(0).Length - 4 - 6
										Dim Command As New Module2343.ClassSetting2343.Class2343_Read
										Dim DevString As String
										DevString = Mid(Datas(0), 4 + 4, 2)
										' The device name starts at character 8. Two-letter names
										' such as TS are tried first, and a single letter only
										' when that fails. In the example, "D0" is not in
										' DeviceString, so "D" gives index 0.
										Command.Device = Array.IndexOf(DeviceString, UCase(DevString))
										If Command.Device = -1 Then
											DevString = Mid(Datas(0), 4 + 4, 1)
											Command.Device = Array.IndexOf(DeviceString, UCase(DevString))
										End If
										Command.Comment = Datas(3)
										Command.Unit = Datas(4)
										' The device name and code together fill 5 characters when
										' the remainder is 4, otherwise 7. A one-letter device
										' therefore leaves 4 or 6 code characters and a two-letter
										' device 3 or 5. In the example the code is "0123".
										If Datas(0).Length - 4 - 6 = 4 Then
											If DevString.Length = 1 Then
												Command.DeviceCode = Mid(Datas(0), 9, 4)
											Else
												Command.DeviceCode = Mid(Datas(0), 10, 3)
											End If
										Else
											If DevString.Length = 1 Then
												Command.DeviceCode = Mid(Datas(0), 9, 6)
											Else
												Command.DeviceCode = Mid(Datas(0), 10, 5)
											End If
										End If
										' Legacy type names are mapped onto DataTypeString. LONG
										' becomes DWORD, and BCD takes its digit count from field
										' 1, so BCD with 8 becomes BCD8. A name not in the table
										' is stored as -1.
										If Datas(2) = "LONG" Then
											Datas(2) = "DWORD"
										End If
										If Datas(2) = "BCD" Then
											Datas(2) = "BCD" & Datas(1)
										End If
										Command.DataType = Array.IndexOf(DataTypeString, UCase(Datas(2)))
										' PosCount numbers Melsec lines from 1 across both reads
										' and writes, keeping their order in the file.
										Command.Index = PosCount
										.SettingMelsec.ReadList.Add(Command)
									Else
										' For write commands, DeviceFigure is 4 when the remainder
										' is a multiple of 4 and otherwise 6; the device and its
										' code are found the same way as for reads.
										Dim Write As New Module2343.ClassSetting2343.Class2343_Write
										If (Datas(0).Length - 4 - 6) Mod 4 = 0 Then
											.SettingMelsec.DeviceFigure = 4
										Else
											.SettingMelsec.DeviceFigure = 6
										End If
										Dim DevString As String
										DevString = Mid(Datas(0), 4 + 4, 2)
										Write.Device = Array.IndexOf(DeviceString, UCase(DevString))
										If Write.Device = -1 Then
											DevString = Mid(Datas(0), 4 + 4, 1)
											Write.Device = Array.IndexOf(DeviceString, UCase(DevString))
										End If
										If .SettingMelsec.DeviceFigure = 4 Then
											If DevString.Length = 1 Then
												Write.DeviceCode = Mid(Datas(0), 9, 4)
											Else
												Write.DeviceCode = Mid(Datas(0), 10, 3)
											End If
										Else
											If DevString.Length = 1 Then
												Write.DeviceCode = Mid(Datas(0), 9, 6)
											Else
												Write.DeviceCode = Mid(Datas(0), 10, 5)
											End If
										End If
										' After the device code come two hex characters holding
										' the number of 4-character data groups, then the data
										' itself. With DeviceFigure 4 these start at characters 13
										' and 15, and a count of "02" takes 8 data characters.
										Write.CharLength = Convert.ToInt32(Mid(Datas(0), 4 + 4 + .SettingMelsec.DeviceFigure + 1, 2), 16)
										Write.Index = PosCount
										Write.WriteData = Mid(Datas(0), 4 + 4 + .SettingMelsec.DeviceFigure + 3, Write.CharLength * 4)
										.SettingMelsec.WriteList.Add(Write)
									End If
									PosCount += 1
								Case Module2343.enModelType.Other
									' Other lines after the first are read by Count. Count 1 holds
									' AnalyzeType, and Count 2 holds the number of commands l and
									' the hex flag. The next l lines are the commands, the line
									' after them is an optional separator line, and every later
									' line is a read item. With l = 2, the commands are Count 3
									' and 4, Count 5 is the separator and Count 6 onward are
									' items.
									If Count = 1 Then
										.SettingAny.AnalyzeType = CInt(Datas(0))
									ElseIf Count = 2 Then
										l = CInt(Datas(0))
										.SettingAny.fInputBinHex = CInt(Datas(1)) = 1
										' With l = 0 no command array is created, and the next
										' line is taken as the separator line.
										If l <> 0 Then .SettingAny.CommandList = New String(l - 1) {}
									ElseIf Count > 2 And Count < 3 + l Then
										.SettingAny.CommandList(Count - 3) = Datas(0)
									ElseIf Count = 3 + l Then
										' The separator is set only when the line has exactly two
										' fields, taken from field 1 as a character code; 44 gives
										' a comma.
										If Datas.Length = 2 Then
											.SettingAny.SeparateChar = Chr(CInt(Datas(1)))
										End If
									Else
										' Item fields depend on AnalyzeType. The ASCII types store
										' a 1-based ItemPosition, and the binary types store a
										' byte ReadPosition and a DataTypeStringA index. Other
										' analyze types add an item with its default fields.
										Dim Read As New Module2343.ClassSetting2343.Class2343_Any
										Select Case Setting2343.SettingAny.AnalyzeType
											Case Module2343.enAnalyze.AsciiFloat, Module2343.enAnalyze.AsciixSV
												Read.ItemPosition = CInt(Datas(0))
												Read.Comment = Datas(1)
												Read.Unit = Datas(2)
											Case Module2343.enAnalyze.Binary, Module2343.enAnalyze.BinaryLittle
												Read.ReadPosition = CInt(Datas(0))
												Read.DataType = Array.IndexOf(DataTypeStringA, UCase(Datas(1)))
												' BIT items carry an extra hex bit mask in field 2,
												' which moves the comment and unit one field to the
												' right.
												If DataTypeStringA(Read.DataType) = "BIT" Then
													Read.BitPosition = Datas(2)
													Read.Comment = Datas(3)
													Read.Unit = Datas(4)
												Else
													Read.Comment = Datas(2)
													Read.Unit = Datas(3)
												End If
										End Select
										.SettingAny.ReadList.Add(Read)
									End If
									Count += 1
								' A model type that is neither Melsec nor Other is switched to
								' Other, and reading stops at the line after the Interval line.
								Case Else
									Setting2343.Model_Type = Module2343.enModelType.Other
									Exit While
							End Select
						End If
					End With
				End While
				End Using
			Catch ex As Exception    '例外が発生した時
				' Any parse or conversion error stops the read and shows the message; whatever was
				' filled in before the error stays in Setting2343.
				System.Windows.Forms.MessageBox.Show(ex.Message)
			End Try
		End If
	End Sub

	''' <summary>
	''' Builds the member array from the list that matches the model type: Melsec uses its read
	''' commands and every other model uses the Other read items.
	''' </summary>
	Private Function SetMemberVB6() As ModuleMeasMember.ClassMeasMemberSetting()
		If Setting2343.Model_Type = Module2343.enModelType.Melsec Then
			Return Me.CreateMeasMemberSetting(Setting2343.SettingMelsec.ReadList, Nothing)
		Else
			Return Me.CreateMeasMemberSetting(Nothing, Setting2343.SettingAny.ReadList)
		End If
	End Function

#Region " データクラス関数 "
	Protected Overrides Sub DisposeFunc()
		MyBase.DisposeFunc()
	End Sub
	Protected Overrides Sub RemoveFunc()
		MyBase.RemoveFunc()
	End Sub
#End Region

#Region " インターフェース実装 "

	Public Overrides ReadOnly Property ModuleComment() As String
		Get
			Return Setting2343.Comment
		End Get
	End Property
	Public Overrides ReadOnly Property MonitorClassID() As Integer
		Get
			Return &H73
		End Get
	End Property

#End Region

#Region "セーブ・ロード"
	''' <summary>
	''' Writes identity, settings, record and member settings as one StructSave2343 through the
	''' manager; LoadFile reads back the same structure type.
	''' </summary>
	Public Overrides Function SaveFile() As Boolean
		Dim Struct As Module2343.StructSave2343
		Struct.Identity = Me.Identity
		Struct.Setting2343 = Setting2343
		Struct.Record = Record
		Struct.MemberSetting = MeasMemberSetting
		Return MyManager.SerializeSetting(Me, Struct)
	End Function

	''' <summary>
	''' Restores the four fields saved by SaveFile and applies the members. If deserializing returns
	''' Nothing, the cast throws, or identity, record or setting is missing, only Record is put back
	''' to its previous value. A message naming the parent and module IDs is then shown; parent 3
	''' and module 5 format as 03 and -05.
	''' </summary>
	Public Overrides Function LoadFile() As Boolean
		Dim PrevRecord As H2300.ClassRecord = Me.Record
		Dim Struct As Object = MyManager.DeserializeSetting(Me, GetType(Module2343.StructSave2343))
		If Struct IsNot Nothing Then
			Try
				With CType(Struct, Module2343.StructSave2343)
					Identity = .Identity
					Setting2343 = .Setting2343
					Record = .Record
					MeasMemberSetting = .MemberSetting
				End With
				' A deserialized structure missing any of these counts as a failed load.
				If Identity Is Nothing OrElse Record Is Nothing OrElse Setting2343 Is Nothing Then
					GoTo ERR_RETURN
				End If
			Catch ex As Exception
				GoTo ERR_RETURN
			End Try
			SetMeasMember(MeasMemberSetting)
			Return True
		End If

ERR_RETURN:
		Me.Record = PrevRecord
		System.Windows.Forms.MessageBox.Show( _
				String.Format(My.Resources.Res_Class2343.Res_SettingFileError, Parent.ID.ToString("00"), ID.ToString("-00")))
		Return False
	End Function
#End Region

#Region " 設定変更 "
	''' <summary>
	''' Hands out independent clones of the record, the settings and each member setting, so a
	''' settings form can edit them without touching the live module until SetSetting. An empty
	''' member array yields an empty copy.
	''' </summary>
	Public Sub GetSetting( _
			ByRef r As H2300.ClassRecord, _
			ByRef l As Module2343.ClassSetting2343, _
			ByRef m() As ModuleMeasMember.ClassMeasMemberSetting _
	)
		r = Record.Clone
		l = Setting2343.Clone
		Dim TempM(MeasMemberSetting.GetUpperBound(0)) As ModuleMeasMember.ClassMeasMemberSetting
		For i As Integer = 0 To TempM.GetUpperBound(0)
			TempM(i) = MeasMemberSetting(i).Clone
		Next i
		m = TempM
	End Sub
	''' <summary>
	''' Applies edited values as clones, resizing the member array only when the count changed, and
	''' then reapplies the members. SetModuleID runs before the copies, so later steps see the new
	''' module ID.
	''' </summary>
	Public Sub SetSetting( _
			ByVal r As H2300.ClassRecord, _
			ByVal l As Module2343.ClassSetting2343, _
			ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, _
			ByVal ModuleID As Integer _
	)
		Call SetModuleID(ModuleID)
		Record = r.Clone
		Setting2343 = l.Clone
		If MeasMemberSetting.GetUpperBound(0) <> m.GetUpperBound(0) Then
			ReDim MeasMemberSetting(m.GetUpperBound(0))
		End If
		For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
			MeasMemberSetting(i) = m(i).Clone
		Next i
		Call SetMeasMember(MeasMemberSetting)	'不同を吸収するため再セット
	End Sub

	Public Delegate Sub DelegateTest2343(ByVal Status As Integer, ByVal RecvData As Byte())
	''' <summary>
	''' Only one callback is held, so a second Send2343Test before the reply arrives replaces the
	''' first.
	''' </summary>
	Private ResultCallBack As DelegateTest2343
	''' <summary>
	''' Opens a comm session whose completion goes to RecvHandler and sends a four-byte D-type
	''' request whose first byte is the module ID; the reply reaches Handler from there.
	''' </summary>
	Public Sub Send2343Test(ByVal Handler As DelegateTest2343)
		ResultCallBack = Handler
		Dim CommRes As Object = OpenComm(New ClassComModule.DelegateCommCompleted(AddressOf RecvHandler))

		'リクエストの生成
		Dim Args As New CommDriver.ClassSendArgs2300()
		Args.SendData = New Byte(3) {}
		Args.CommandType = "D"
		With Args
			.SendData(0) = CByte(ModuleID)
			' <<function id>>
			.SendData(1) = &H1
			' <<Class id>>
			.SendData(2) = &HAB
			' <<Instance id>>
			.SendData(3) = &H1
		End With

		Send(CommRes, Args)
	End Sub
	''' <summary>
	''' Replies of 14 bytes or more (&amp;HD + 1) lose their first 10 bytes, so a 20-byte reply
	''' gives a 10-byte value; shorter replies pass Nothing. The session is closed before the
	''' callback runs.
	''' </summary>
	Private Sub RecvHandler(ByVal sender As Object, ByVal Args As Object, ByVal CommStatus As Integer)
		Dim value() As Byte = Nothing
		Dim RecvArgs As CommDriver.ClassRecvArgs2300 = CType(Args, CommDriver.ClassRecvArgs2300)
		If RecvArgs.RecvSize >= (&HD + 1) Then
			ReDim value(RecvArgs.RecvSize - 10 - 1)
			For i As Integer = 0 To value.GetUpperBound(0)
				value(i) = RecvArgs.RecvData(i + 10)
			Next
		End If
		CloseComm(sender)
		ResultCallBack.Invoke(CommStatus, value)
	End Sub

	Protected Overrides Function ShowSettingFormFunc() As System.Windows.Forms.DialogResult
		Return ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
	End Function

	''' <summary>
	''' This is a one-shot flag. SetForceSendSetting sets it, and the first FuncSendSetting that
	''' sends while recording clears it.
	''' </summary>
	Private fForceSendSetting As Boolean

	''' <summary>
	''' 一度だけPCの設定を送信する
	''' </summary>
	Public Sub SetForceSendSetting()
		fForceSendSetting = True
	End Sub

	''' <summary>
	''' Sends the settings in a fixed order: the base settings, then RS link, then the RS link2
	''' command buffer. A 0 from the first RS link send triggers a service call, a wait of 1050 ms
	''' (500 * 2 + 50) and a second send of the same data. It also marks that a closing service call
	''' is needed after RS link2.
	''' </summary>
	Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
		'マッピングモードなど内部シミュレーション中なら何もせず成功にする
		If ModuleSystem.SIMULATION = True Then Return 1

		Dim Result As Integer
		'「記録中」ならば設定を送らずに成功扱いにする（一度だけの強制送信が指定されていれば送信する）
		If IsRecording() = True Then
			' While recording, nothing is sent and success is reported unless the flag is set; the
			' flag is consumed here.
			If fForceSendSetting = False Then Return 1
			fForceSendSetting = False
		End If
		Result = MyBase.FuncSendSetting(CommRes)
		If Result <> 1 Then
			Return Result
		End If

		'設定の実データを装置へ書き込み
		Dim NeedPowerOff As Boolean = False
		Result = SendTo2300_RsLink(CommRes, Setting2343, MeasMemberSetting)
		If Result = 0 Then
			'通信条件を変更したので、セッションを終了に設定し、装置をパワーオンする
			Result = CType(Parent, H2300.I2300ComModule).SendService(CommRes, ModuleID, &H66, &H1, &H7)
			If Result <> 1 Then Return Result
			Threading.Thread.Sleep(500 * 2 + 50)
			'通信条件が変わっても同じコマンドで設定ができるまで実行する
			Result = SendTo2300_RsLink(CommRes, Setting2343, MeasMemberSetting)
			If Result <> 1 Then Return Result
			NeedPowerOff = True
		ElseIf Result <> 1 Then
			Return Result
		End If

		' LINK 設定を送る
		Result = SendTo2300_RsLink2(CommRes, Setting2343, MeasMemberSetting)
		' SendTo2300_RsLink2 returns 0 when the command buffer is empty, and that 0 is passed back
		' here as the result.
		If Result <> 1 Then
			Return Result
		End If
		'通信条件を変更したので、セッションを終了に設定し、装置をパワーオンする
		If NeedPowerOff = True Then
			' Runs only after the 0 path above, pairing the earlier service call with one whose
			' last argument is &H6.
			Result = CType(Parent, H2300.I2300ComModule).SendService(CommRes, ModuleID, &H66, &H1, &H6)
			If Result <> 1 Then Return Result
		End If

		Return 1
	End Function

	''' <summary>
	''' Compares the RS link read from the device with the one built from the PC settings, after
	''' masking both. On a difference fResultSame becomes False and fToPC picks the direction: True
	''' writes the PC settings to the device, while False copies the device values into Setting2343
	''' and reapplies the members. When they match, fResultSame keeps the value the base call gave
	''' it.
	''' </summary>
	Public Overrides Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
		Dim Result As Integer = MyBase.SettingCheck(CommRes, fToPC, fResultSame)
		If Result <> 1 Then
			Return Result
		End If

		Dim rs As New Module2343.Class2300RsLink
		Result = Me.RecvFrom2300_RsLink(CommRes, rs)
		If Result <> 1 Then Return Result

		'PC の設定を RSLINK に変換
		Dim pcrs As Module2343.Class2300RsLink = To2300RsLink(Setting2343, MeasMemberSetting)
		' Masking passes each structure through ToPCSetting2343 and To2300RsLink, so only the
		' fields those two carry can make the comparison fail.
		rs = Mask2300RsLink(rs)
		pcrs = Mask2300RsLink(pcrs)
		'比較
		If H2300.CompMemory(rs, pcrs) = False Then
			fResultSame = False
			If fToPC Then
				Result = SendTo2300_RsLink(CommRes, Setting2343, MeasMemberSetting)
				Return Result
			Else
				'設定変更
				ToPCSetting2343(rs, Setting2343, MeasMemberSetting)
				SetMeasMember(MeasMemberSetting)	'不同を吸収するため再セット

				Return 1
			End If
		End If

		Return 1
	End Function

	''' <summary>
	''' Reads the RS link from the device and, on success, overwrites the PC communication settings
	''' and reapplies the members. A failed read leaves them unchanged.
	''' </summary>
	Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
		Dim Result As Integer = MyBase.GetSettingFromRealModule(CommRes)
		If Result <> 1 Then
			Return Result
		End If

		Dim rs As New Module2343.Class2300RsLink
		Result = Me.RecvFrom2300_RsLink(CommRes, rs)

		If Result = 1 Then
			ToPCSetting2343(rs, Setting2343, MeasMemberSetting)
			SetMeasMember(MeasMemberSetting)	'不同を吸収するため再セット
		End If

		Return Result
	End Function

	''' <summary>
	''' Rebuilds a structure from only the fields ToPCSetting2343 copies. Everything else comes from
	''' the defaults of a fresh ClassSetting2343.
	''' </summary>
	Private Function Mask2300RsLink(ByVal Org As Module2343.Class2300RsLink) As Module2343.Class2300RsLink
		' この設定は意味を持たないため、内部設定からマスクをかける
		Dim cs As New Module2343.ClassSetting2343
		ToPCSetting2343(Org, cs, MeasMemberSetting)
		Return To2300RsLink(cs, MeasMemberSetting)
	End Function

	''' <summary>
	''' Converts the settings and writes them to the device RAM through the parent comm module.
	''' </summary>
	Private Function SendTo2300_RsLink(ByVal CommRes As Object, ByVal pc As Module2343.ClassSetting2343, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Integer
		Dim rs1 As Module2343.Class2300RsLink = To2300RsLink(pc, Member)
		Return CType(Parent, H2300.I2300ComModule).SetAttributeAll(CommRes, rs1, ModuleID, H2300.I2300ComModule.SaveMode.RAM)
	End Function
	Private Function SendTo2300_RsLink2(ByVal CommRes As Object, ByVal pc As Module2343.ClassSetting2343, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Integer
		Dim rs2 As Module2343.Class2300RsLink2 = To2300RsLink2(pc, Member)
		' An empty buffer means To2300RsLink2 rejected or could not fit the commands. Nothing is
		' sent and 0 is returned, which FuncSendSetting passes on.
		If rs2.CommandList.Length = 0 Then Return 0
		Return CType(Parent, H2300.I2300ComModule).SetAttributeAll(CommRes, rs2, ModuleID, H2300.I2300ComModule.SaveMode.RAM)
	End Function

	''' <summary>
	''' In simulation the structure is built from the current settings. Otherwise the device values
	''' are fetched into c, and 1 is returned after the fetch succeeds.
	''' </summary>
	Private Function RecvFrom2300_RsLink(ByVal CommRes As Object, ByRef c As Module2343.Class2300RsLink) As Integer
		Dim Result As Integer
		If ModuleSystem.SIMULATION Then
			c = To2300RsLink(Setting2343, MeasMemberSetting)
			Result = 1
		Else
			Dim Data As H2300.I2300ClassData = c
			Result = CType(Parent, H2300.I2300ComModule).GetAttributeAll(CommRes, Data, ModuleID, H2300.I2300ComModule.GetMode.RAM)
			If Result <> 1 Then
				Return Result
			End If
			c = CType(Data, Module2343.Class2300RsLink)
			' A comment equal to this fixed text is replaced by the default module name of the
			' module type.
			If c.Comment = "2343 RS LINK MODULE" Then
				c.Comment = SysDefine.GetDefaultModuleName(ModuleType)
			End If
		End If
		Return 1
	End Function


#End Region

#Region " レコーダ参照 "

	Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
		Get
			Return True
		End Get
	End Property
	''' <summary>
	''' Returns the same class ID as MonitorClassID whatever RecordMode is; ChoiceRecMeasMember
	''' rejects recorded data with any other ID.
	''' </summary>
	Public Overrides ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer
		Get
			Return &H73
		End Get
	End Property

	''' <summary>
	''' Turns one recorded measurement set into scaled values for enabled members only. Nothing is
	''' returned when the set is missing, when its class ID differs, or when its member count
	''' differs from MeasMemberSetting. With members 0 and 2 enabled out of three, slots 0 and 1
	''' hold the scaled values of members 0 and 2.
	''' </summary>
	Public Overrides Function ChoiceRecMeasMember(ByVal MeasAssmbly As H2300.ClassMeasAssmbly) As Single()
		If MeasAssmbly Is Nothing OrElse MeasAssmbly.Meas.GetUpperBound(0) <> MeasMemberSetting.GetUpperBound(0) Then
			Return Nothing
		End If
		If MeasAssmbly.ClassID <> RecClassID() Then
			Return Nothing
		End If
		Dim Values(RecMemberCount(-1) - 1) As Single
		Dim cnt As Integer = 0
		For i As Integer = 0 To MeasAssmbly.Meas.GetUpperBound(0)
			If Me.MeasMember(i).Enabled Then
				Values(cnt) = CSng(MeasMemberSetting(i).CalcScalingValue(MeasAssmbly.Meas(i)))
				cnt += 1
			End If
		Next i
		Return Values
	End Function
#End Region

#Region " 変数・定数宣言"
	''' <summary>
	''' Holds the current settings. LoadFile, SetSetting and the constructor replace it as a whole,
	''' and ToPCSetting2343 overwrites part of it.
	''' </summary>
	Private Setting2343 As Module2343.ClassSetting2343
	''' <summary>
	''' Built from a read list by CreateMeasMemberSetting, or taken from a loaded file or
	''' SetSetting; this is the array passed to SetMeasMember.
	''' </summary>
	Private MeasMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting

	''' <summary>
	''' Runs parallel to DeviceString. True makes the Melsec builders use the bit commands BR/BW or
	''' JR/JW, and False the word commands WR/WW or QR/QW.
	''' </summary>
	Private Device_DataType_Bit() As Boolean = {False, True, True, True, True, True, True, True, True, True, False, True, True, False, False, False}
	''' <summary>
	''' Lists the device names. Reads and writes store an index into this array, and parsing matches
	''' the two-letter names before single letters.
	''' </summary>
	Private DeviceString() As String = {"D", "X", "Y", "M", "L", "S", "B", "F", "TS", "TC", "TN", "CS", "CC", "CN", "W", "R"}
	''' <summary>
	''' Melsec data type names, indexed by Class2343_Read.DataType; TypeString_Byte and
	''' TypeString_Range use the same index.
	''' </summary>
	Private DataTypeString() As String = {"BIT", "WORD", "UWORD", "DWORD", "BCD4", "BCD8", "BCD12"}
	''' <summary>
	''' Type names for the binary Other items, indexed by Class2343_Any.DataType.
	''' </summary>
	Private DataTypeStringA() As String = {"BIT", "BYTE", "UBYTE", "WORD", "UWORD", "DWORD", "FLOAT"}
	''' <summary>
	''' Gives the number of characters each Melsec type takes in a reply, used by MakeValue to check
	''' the length and step through the data.
	''' </summary>
	Private TypeString_Byte() As Integer = {1, 4, 4, 8, 4, 8, 12}
	''' <summary>
	''' Gives the two-digit count appended to read commands. For every type except BIT it equals
	''' TypeString_Byte divided by 4, so BCD12 gives 03.
	''' </summary>
	Private TypeString_Range() As String = {"01", "01", "01", "02", "01", "02", "03"}

	''' <summary>
	''' Makes one member setting per entry of OpList when OpList is given, otherwise per entry of
	''' MelList. It returns an empty array when both are Nothing or the chosen list is empty.
	''' </summary>
	Public Function CreateMeasMemberSetting(ByVal MelList As List(Of Module2343.ClassSetting2343.Class2343_Read), _
		ByVal OpList As List(Of Module2343.ClassSetting2343.Class2343_Any)) As ModuleMeasMember.ClassMeasMemberSetting()

		Dim tmpList() As ModuleMeasMember.ClassMeasMemberSetting = {}
		If OpList Is Nothing And MelList Is Nothing Then
			'元データがない
			Return tmpList
		End If

		Dim tmpL As Integer
		If OpList Is Nothing Then
			tmpL = MelList.Count - 1
		Else
			tmpL = OpList.Count - 1
		End If
		If tmpL < 0 Then Return tmpList

		ReDim tmpList(tmpL)

		For i As Integer = 0 To tmpList.GetUpperBound(0)
			If OpList Is Nothing Then
				' An entry that already owns a member setting keeps it. Only its name, comment and
				' default unit are refreshed, plus the display unit when no scaling is set. The
				' same object is placed in the array, and the defaults below are skipped.
				If MelList(i).MeasMember Is Nothing Then
					tmpList(i) = New ModuleMeasMember.ClassMeasMemberSetting
				Else
					MelList(i).MeasMember.Name = MelList(i).Comment
					MelList(i).MeasMember.Comment = MelList(i).Comment
					MelList(i).MeasMember.Disp.DefUnitWithoutExp = MelList(i).Unit
					If MelList(i).MeasMember.Disp.ScaleMode = ModuleMeasMember.enDispScaleMode.None Then
						MelList(i).MeasMember.Disp.UnitWithoutExp = MelList(i).Unit
					End If
					tmpList(i) = MelList(i).MeasMember
					Continue For
				End If
				tmpList(i).Name = MelList(i).Comment
				tmpList(i).Disp.DefUnitWithoutExp = MelList(i).Unit
			Else
				If OpList(i).MeasMember Is Nothing Then
					tmpList(i) = New ModuleMeasMember.ClassMeasMemberSetting
				Else
					OpList(i).MeasMember.Name = OpList(i).Comment
					OpList(i).MeasMember.Comment = OpList(i).Comment
					OpList(i).MeasMember.Disp.DefUnitWithoutExp = OpList(i).Unit
					If OpList(i).MeasMember.Disp.ScaleMode = ModuleMeasMember.enDispScaleMode.None Then
						OpList(i).MeasMember.Disp.UnitWithoutExp = OpList(i).Unit
					End If
					tmpList(i) = OpList(i).MeasMember
					Continue For
				End If
				tmpList(i).Name = OpList(i).Comment
				tmpList(i).Disp.DefUnitWithoutExp = OpList(i).Unit
			End If
			' Fresh members start enabled with scaling on and no module scaling or alarms; their
			' display unit and digits are taken from the defaults.
			With tmpList(i)
				.Comment = .Name
				.Enabled = True
				.ScaleEnabled = True
				.ModuleScale = False
				.ModuleAlarm = False
				.ModuleAlarmOut = False
				With .Disp
					.DgtCustomized = False
					' The default digit count is 0 for Melsec members and -1 for Other members.
					.DefDgtNum = CInt(IIf(OpList Is Nothing, 0, -1))
					.DefDgtExpIndex = ToExpIndex(0)
					.UnitWithoutExp = .DefUnitWithoutExp
					.DgtNum = .DefDgtNum
					.DgtExpIndex = .DefDgtExpIndex
				End With
			End With
		Next i

		Return tmpList
	End Function


	''' <summary>
	''' 機器の計測データ部分のデータを表示単位に変換する
	''' </summary>
	''' <param name="StartIndex">データ部の開始位置（開始コマンドなどを含む）</param>
	''' <returns>変換後の値</returns>
	''' <remarks></remarks>
	Public Function MakeValue(ByVal Bytes() As Byte, ByVal StartIndex As Integer) As Single()
		' Decodes one reply into one value per read item, using the current model and analyze
		' type.
		Dim tmp() As Single = {}
		Dim iDataIndex As Integer = StartIndex
		Dim enc As Text.Encoding = Text.Encoding.ASCII	'シフト不要なこのデータには ASCII を使う
		Try
			' The reply length is read at StartIndex, and every branch checks the data against it
			' before reading. Any failed check returns an empty array instead of partial values.
			Dim Length As Integer = ToShort(Bytes, StartIndex, True)
			Select Case Setting2343.Model_Type
				Case Module2343.enModelType.Melsec
					'三菱なら
					iDataIndex += 4	'データ長さを割愛
					Dim List As List(Of Module2343.ClassSetting2343.Class2343_Read) = Setting2343.SettingMelsec.ReadList
					If List.Count - 1 < 0 Then Return tmp
					ReDim tmp(List.Count - 1)
					' Sorting by DataIndex reorders the settings list itself, so the reply is read
					' in command order.
					List.Sort(AddressOf SortComp)
					'データ長さの確認
					Dim CmpLen As Integer = 0
					' The reply must be exactly the sum of the type sizes; WORD, DWORD and BIT
					' need 4 + 8 + 1 = 13.
					For i As Integer = 0 To tmp.GetUpperBound(0)
						Select Case DataTypeString(List(i).DataType)
							Case "BIT"
								CmpLen += 1
							Case "WORD", "UWORD", "BCD4"
								CmpLen += 4
							Case "DWORD", "BCD8"
								CmpLen += 8
							Case "BCD12"
								CmpLen += 12
						End Select
					Next
					If Length <> CmpLen Then Return New Single() {}

					For i As Integer = 0 To tmp.GetUpperBound(0)
						Select Case DataTypeString(List(i).DataType)
							Case "BIT"
								tmp(i) = CSng(enc.GetString(Bytes, iDataIndex, 1))
							Case "WORD"
								tmp(i) = Convert.ToInt16(enc.GetString(Bytes, iDataIndex, 4), 16)
							Case "UWORD"
								tmp(i) = Convert.ToUInt16(enc.GetString(Bytes, iDataIndex, 4), 16)
							Case "DWORD"
								' Double-word values arrive low group first, so "5678" followed by
								' "1234" joins to "12345678" before the hex parse.
								Dim s1 As String = enc.GetString(Bytes, iDataIndex, 4)
								s1 = enc.GetString(Bytes, iDataIndex + 4, 4) & s1
								tmp(i) = Convert.ToInt32(s1, 16)
							Case "BCD4"
								' BCD values are read as decimal text, so "0123" gives 123.
								tmp(i) = CSng(enc.GetString(Bytes, iDataIndex, 4))
							Case "BCD8"
								Dim s1 As String = enc.GetString(Bytes, iDataIndex, 4)
								s1 = enc.GetString(Bytes, iDataIndex + 4, 4) & s1
								tmp(i) = CSng(s1)
							Case "BCD12"
								Dim s1 As String = enc.GetString(Bytes, iDataIndex, 4)
								s1 = enc.GetString(Bytes, iDataIndex + 4, 4) & s1
								s1 = enc.GetString(Bytes, iDataIndex + 8, 4) & s1
								tmp(i) = CSng(s1)
						End Select
						iDataIndex += TypeString_Byte(List(i).DataType)
					Next
				Case Module2343.enModelType.Other	'LINK
					'デリミタでもらうデータ
					Dim L As List(Of Module2343.ClassSetting2343.Class2343_Any) = Setting2343.SettingAny.ReadList
					If L.Count - 1 < 0 Then Return tmp
					ReDim tmp(L.Count - 1)
					Select Case Setting2343.SettingAny.AnalyzeType
						Case Module2343.enAnalyze.AsciiFloat '"F?? or F?????" 固定長のデータ
							' Each AsciiFloat item reads four bytes at ItemPosition times 4 from
							' StartIndex, after checking that Length reaches that offset.
							For i As Integer = 0 To tmp.GetUpperBound(0)
								If Length < L(i).ItemPosition * 4 Then Return New Single() {}
								tmp(i) = ToSingle(Bytes, StartIndex + L(i).ItemPosition * 4, True)
							Next

						Case Module2343.enAnalyze.Mewtocol
							' Mewtocol values sit in consecutive four-byte slots starting 4 bytes
							' after StartIndex, and Length must cover all of them.
							If Length < tmp.Length * 4 Then Return New Single() {}
							For i As Integer = 0 To tmp.GetUpperBound(0)
								tmp(i) = ToSingle(Bytes, StartIndex + 4 + i * 4, True)
							Next

						Case Module2343.enAnalyze.AsciixSV
							Dim DataList() As String = _
								Split(enc.GetString(Bytes, iDataIndex + 4, Length), Setting2343.SettingAny.SeparateChar)
							' An empty text splits into one empty string, which is turned into no
							' fields. ItemPosition is 1-based, so with "1.5,2.0,3" and position 2
							' the value is 2.0.
							If DataList.Length = 1 And DataList(0) = "" Then ReDim DataList(-1)
							For i As Integer = 0 To tmp.GetUpperBound(0)
								If DataList.Length < L(i).ItemPosition Then Return New Single() {}
								tmp(i) = CSng(DataList(L(i).ItemPosition - 1))
							Next
						Case Module2343.enAnalyze.Binary, Module2343.enAnalyze.BinaryLittle
							' Binary passes True and BinaryLittle passes False as the third
							' argument to the converters; this is the only difference between the
							' two here.
							Dim IsExistBitPosition As Boolean = (Setting2343.SettingAny.AnalyzeType = Module2343.enAnalyze.Binary)
							Dim BitPosition As Integer
							' All offsets are checked before any value is read. Each type needs 1,
							' 2 or 4 bytes from ReadPosition, and the values then start 3 bytes
							' further on from iDataIndex.
							For i As Integer = 0 To tmp.GetUpperBound(0)
								Select Case DataTypeStringA(L(i).DataType)
									Case "BIT", "BYTE", "UBYTE"
										If Length < L(i).ReadPosition Then Return New Single() {}
									Case "WORD", "UWORD"
										If Length < L(i).ReadPosition + 1 Then Return New Single() {}
									Case "DWORD", "FLOAT"
										If Length < L(i).ReadPosition + 3 Then Return New Single() {}
								End Select
							Next
							For i As Integer = 0 To tmp.GetUpperBound(0)
								Select Case DataTypeStringA(L(i).DataType)
									Case "BIT"
										' The hex mask keeps the selected bits, then mask and
										' value are shifted right until the lowest mask bit is
										' set. With byte &HB4 and mask "30", &HB4 And &H30 is
										' &H30, and four shifts give 3.
										Dim addr As Byte = Bytes(iDataIndex + L(i).ReadPosition + 3)
										Dim mask As Byte = Convert.ToByte(Convert.ToInt32(L(i).BitPosition, 16))
										addr = addr And mask
										While mask <> 0 AndAlso (mask And &H1) = 0
											mask = CByte(mask \ 2)
											addr = CByte(addr \ 2)
										End While
										tmp(i) = addr
									Case "BYTE"
										tmp(i) = Convert.ToSByte(Bytes(iDataIndex + L(i).ReadPosition + 3))
									Case "UBYTE"
										tmp(i) = Bytes(iDataIndex + L(i).ReadPosition + 3)
									Case "WORD"
										tmp(i) = ToShort(Bytes, iDataIndex + L(i).ReadPosition + 3, IsExistBitPosition)
									Case "UWORD"
										tmp(i) = ToUShort(Bytes, iDataIndex + L(i).ReadPosition + 3, IsExistBitPosition)
									Case "DWORD"
										tmp(i) = ToInteger(Bytes, iDataIndex + L(i).ReadPosition + 3, IsExistBitPosition)
									Case "FLOAT"
										tmp(i) = ToSingle(Bytes, iDataIndex + L(i).ReadPosition + 3, IsExistBitPosition)
								End Select
							Next
						Case Module2343.enAnalyze.Modbus
							' Each item is its own reply frame. Byte 2 must equal the data size
							' (1, 2 or 4), and the value starts at byte 3. A frame takes 3 + size
							' + 2 bytes (6, 7 or 9), and the next frame follows directly.
							Const DataIndexAdjust As Integer = 4
							Dim DataIndex As Integer = iDataIndex + DataIndexAdjust
							Dim DataSize As Integer
							For i As Integer = 0 To tmp.GetUpperBound(0)
								Select Case L(i).DataType
									Case Module2343.enDataTypeAny.Bit
										DataSize = 6
										If (Length < DataSize) OrElse (Bytes(DataIndex + 2) <> &H1) Then
											Return New Single() {}
										End If
										tmp(i) = Bytes(DataIndex + 3)
									Case Module2343.enDataTypeAny.Int16
										DataSize = 7
										If (Length < DataSize) OrElse (Bytes(DataIndex + 2) <> &H2) Then
											Return New Single() {}
										End If
										tmp(i) = ToShort(Bytes, DataIndex + 3, True)
									Case Module2343.enDataTypeAny.UInt16
										DataSize = 7
										If (Length < DataSize) OrElse (Bytes(DataIndex + 2) <> &H2) Then
											Return New Single() {}
										End If
										tmp(i) = ToUShort(Bytes, DataIndex + 3, True)
									Case Module2343.enDataTypeAny.Int32
										DataSize = 9
										If (Length < DataSize) OrElse (Bytes(DataIndex + 2) <> &H4) Then
											Return New Single() {}
										End If
										tmp(i) = ToInteger(Bytes, DataIndex + 3, True)
									Case Module2343.enDataTypeAny.Float
										DataSize = 9
										If (Length < DataSize) OrElse (Bytes(DataIndex + 2) <> &H4) Then
											Return New Single() {}
										End If
										tmp(i) = ToSingle(Bytes, DataIndex + 3, True)
										' Non-finite results and magnitudes below 1.0E-20 become
										' 0.
										If Single.IsInfinity(tmp(i)) OrElse Single.IsNaN(tmp(i)) Then
											tmp(i) = 0
										ElseIf tmp(i) > Single.MaxValue Then
											tmp(i) = Single.MaxValue
										ElseIf tmp(i) < Single.MinValue Then
											tmp(i) = Single.MinValue
										ElseIf Math.Abs(tmp(i)) < 1.0E-20F Then
											tmp(i) = 0
										End If
									Case Else
										Return New Single() {}
								End Select
								' Length is reduced per frame, so each later frame is checked
								' against what remains.
								Length -= DataSize
								DataIndex += DataSize
							Next
						Case Else
					End Select
			End Select
		Catch ex As Exception
			' Any error, including an index past the received bytes, is logged at level 900 and
			' gives an empty result.
			ModuleSystem.ClassLog.OutLog("Class2343 MakeValue: " & ex.Message, 900)
			ReDim tmp(-1)
		End Try

		'不足は0を戻す
		Return tmp
	End Function

	''' <summary>
	''' Copies only the communication parameters, comment and model type from the device structure
	''' into Pc. The read lists, command lists and analyze type are left as they are.
	''' </summary>
	Private Sub ToPCSetting2343(ByVal Source As Module2343.Class2300RsLink, ByVal Pc As Module2343.ClassSetting2343, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting)
		With Source
			Pc.Comm.BaudRate = .BaudRate
			Pc.Comm.ByteTimeOut = .ByteTimeOut
			Pc.Comment = .Comment
			Pc.Model_Type = .ModelType
			' Any model type other than 4 or 5 becomes 5, the value To2300RsLink writes for the
			' Other model.
			If .ModelType <> 5 And .ModelType <> 4 Then
				Pc.Model_Type = 5
			End If
			Pc.Comm.Length = .Length
			Pc.Comm.Parity = .Parity
			Pc.Comm.ReceiveDelimiter = .ReceiveDelimiter
			Pc.Comm.SendDelimiter = .SendDelimiter
			Pc.Comm.StopBit = .StopBit
			Pc.Comm.TimeOut = .TimeOut
		End With
	End Sub

	''' <summary>
	''' Builds the RS link structure from the settings. Communication values are narrowed to Byte or
	''' UShort, and the model and comm types follow the model and analyze types. For the Other model
	''' it also fills the setting data bytes and the init commands.
	''' </summary>
	Private Function To2300RsLink(ByVal Pc As Module2343.ClassSetting2343, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Module2343.Class2300RsLink
		Dim rs As New Module2343.Class2300RsLink
		With rs
			.Comment = Pc.Comment
			.BaudRate = CByte(Pc.Comm.BaudRate)
			.Parity = CByte(Pc.Comm.Parity)
			.Length = CByte(Pc.Comm.Length)
			.StopBit = CByte(Pc.Comm.StopBit)
			.SendDelimiter = CByte(Pc.Comm.SendDelimiter)
			.ReceiveDelimiter = CByte(Pc.Comm.ReceiveDelimiter)
			.TimeOut = CUShort(Pc.Comm.TimeOut)
			.ByteTimeOut = CUShort(Pc.Comm.ByteTimeOut)
			If Pc.Model_Type = Module2343.enModelType.Melsec Then
				.CommType = &H1
				.ModelType = &H4
			ElseIf Pc.Model_Type = Module2343.enModelType.Other Then
				.ModelType = &H5
				' Binary, Modbus and any other analyze type share comm type 3.
				Select Case CType(Pc.SettingAny.AnalyzeType, Module2343.enAnalyze)
					Case Module2343.enAnalyze.AsciiFloat
						.CommType = &H2
					Case Module2343.enAnalyze.AsciixSV
						.CommType = &H0
					Case Module2343.enAnalyze.Mewtocol
						.CommType = &H4
					Case Else
						.CommType = &H3
				End Select
				With Pc.SettingAny
					If .UsedMemberBitOnAsciiFloat IsNot Nothing AndAlso .AnalyzeType = Module2343.enAnalyze.AsciiFloat Then
						Dim i As Integer
						For i = 0 To .UsedMemberBitOnAsciiFloat.GetUpperBound(0)
							' CByte of a Boolean gives 255 for True and 0 for False, so after Not
							' a True entry is stored as 0 and a False entry as 255.
							rs.SettingData(i) = CByte(Not .UsedMemberBitOnAsciiFloat(i))
						Next
					End If
					' For Mewtocol, byte c holds the item type code and byte c + 30 holds the bit
					' mask of Bit items.
					If .AnalyzeType = Module2343.enAnalyze.Mewtocol Then
						Dim c As Integer
						For c = 0 To Pc.SettingAny.ReadList.Count - 1
							Select Case Pc.SettingAny.ReadList(c).DataType
								Case Module2343.enDataTypeAny.Bit
									Dim v As Integer = Convert.ToInt32(Pc.SettingAny.ReadList(c).BitPosition, 16)
									' A mask up to &HFF is stored as is with code 0. A larger mask
									' stores its high byte with code 1, so "0100" gives code 1 and
									' byte 1.
									If v <= &HFF Then
										rs.SettingData(c) = &H0
										rs.SettingData(c + 30) = CByte(v)
									Else
										rs.SettingData(c) = &H1
										rs.SettingData(c + 30) = CByte(v >> 8)
									End If
								Case Module2343.enDataTypeAny.UInt16
									rs.SettingData(c) = &H2
								Case Module2343.enDataTypeAny.UInt32
									rs.SettingData(c) = &H3
								Case Module2343.enDataTypeAny.Int32
									rs.SettingData(c) = &H5
								Case Else
									rs.SettingData(c) = &H4
							End Select
						Next
					End If
					' Init commands are always encoded as ASCII text, sized to the structure's own
					' buffer.
					If .InitCommandList IsNot Nothing AndAlso .InitCommandList.Count > 0 Then
						rs.InitCommandCount = CType(Pc.SettingAny.InitCommandList.Count, Byte)
						rs.InitCommandList = MakeAnyCommandList(.InitCommandList.ToArray(), False, rs.InitCommandList.Length)
					End If
				End With
			End If
			.SaveMode = &H1	'常にROMモードにしないと次回に備えられなくなるので
			.Tag = &H0
		End With
		Return rs
	End Function

	''' <summary>
	''' Builds the RS link2 structure: the interval, the command wait and, for Other, the separator,
	''' plus a command buffer. The buffer is chosen by analyze type, or for Melsec built from reads
	''' and writes merged in DataIndex order.
	''' </summary>
	Private Function To2300RsLink2(ByVal Pc As Module2343.ClassSetting2343, ByVal Member() As ModuleMeasMember.ClassMeasMemberSetting) As Module2343.Class2300RsLink2
		Dim rs2 As New Module2343.Class2300RsLink2
		Try
			With rs2
				' CByte and CShort throw on out-of-range values. The exception is logged at 900
				' and rs2 is returned with an empty command list.
				.Interval = CByte(Pc.Comm.Interval)
				.CommandWait = CShort(Pc.Comm.CommandWait)
				If Pc.Model_Type = Module2343.enModelType.Other Then
					' The separator is sent as its character code in one byte.
					.SeparateChar = CByte(AscW(Pc.SettingAny.SeparateChar))
					If Pc.SettingAny.AnalyzeType = Module2343.enAnalyze.Modbus Then
						.CommandList = MakeModbusCommandList(Pc.SettingAny.ModbusCommandList, .CommandList.Length)
						.CommandCount = CByte(Pc.SettingAny.ModbusCommandList.Count)
					ElseIf Pc.SettingAny.AnalyzeType = Module2343.enAnalyze.Mewtocol Then	'MEWTOCOL : Module2343.enAnalyze=5になっている
						.CommandList = MakeMewtocolCommandList(Pc.SettingAny.ReadList, .CommandList.Length)
						.CommandCount = CByte(Pc.SettingAny.ReadList.Count)
					Else
						.CommandList = MakeAnyCommandList(Pc.SettingAny.CommandList, Pc.SettingAny.fInputBinHex, .CommandList.Length)
						.CommandCount = CByte(Pc.SettingAny.CommandList.Length)
					End If
				ElseIf Pc.Model_Type = Module2343.enModelType.Melsec Then
					Dim MList As List(Of Module2343.ClassSetting2343.I2343DataIndex) = _
							Me.SortDataList(Pc.SettingMelsec.ReadList, Pc.SettingMelsec.WriteList)
					.CommandList = MakeMelCommandList(MList, Pc.SettingMelsec)
					.CommandCount = CByte(MList.Count)
				End If
				' rs2.CommandList.Length = 0 の場合、設定を行わない
				If .CommandList.Length = 0 Then
					' An empty buffer from a builder, whether too long or otherwise rejected,
					' shows this message. The empty buffer then makes SendTo2300_RsLink2 send
					' nothing and return 0.
					MsgBox(My.Resources.Res_Class2343.Res_ComListOverError, MsgBoxStyle.Exclamation)
					Return rs2
				End If
			End With
		Catch ex As Exception
			' Conversion errors are logged and leave an empty command buffer, which also stops the
			' send.
			ModuleSystem.ClassLog.OutLog("Class2343 To2300RsLink2: " & ex.Message, 900)
			rs2.CommandList = New Byte() {}
		End Try
		Return rs2
	End Function

	''' <summary>
	''' Packs commands into a MaxLength buffer as a length byte followed by the command bytes,
	''' leaving unused bytes at 0. If the next command would pass MaxLength, the whole result is an
	''' empty array.
	''' </summary>
	Private Function MakeAnyCommandList(ByVal Data() As String, ByVal fInputBinHex As Boolean, ByVal MaxLength As Integer) As Byte()
		Dim CommandList(MaxLength - 1) As Byte
		Dim blank(-1) As Byte
		Dim asciiEnc As New System.Text.ASCIIEncoding ' 2343インスタンスのエンコードは設定ファイルのエンコードに関係なくアスキー固定なので注意！

		If fInputBinHex Then ' 空白区切りの数字の集合を1バイトコードに変換
			Dim pos As Integer = 0
			For Each s As String In Data
				If s <> "" Then	'空文字は1つのコマンドの終端を表している (1つのコマンドを2つのコマンドに自動分轄していれている)
					' Space-separated hex pairs become one byte each, so "02 41 03" is stored as
					' 3, &H02, &H41, &H03.
					Dim strAry() As String = Split(Trim(s), " ")
					If pos + 1 + strAry.Length > MaxLength Then
						ReDim CommandList(-1)
						Return CommandList
					End If

					CommandList(pos) = CByte(strAry.Length)
					pos += 1
					For i As Integer = pos To pos + strAry.GetUpperBound(0)
						CommandList(i) = CByte("&H" & strAry(i - pos))
					Next
					pos += strAry.Length
				End If
			Next
		Else ' 文字列をASCIIでエンコード
			Dim pos As Integer = 0
			For Each s As String In Data
				' In text mode every entry is stored, and an empty entry becomes a single 0 length
				' byte.
				blank = asciiEnc.GetBytes(Trim(s))
				If pos + 1 + blank.Length > MaxLength Then
					ReDim CommandList(-1)
					Return CommandList
				End If
				CommandList(pos) = CByte(blank.Length)
				pos += 1
				For i As Integer = pos To pos + blank.GetUpperBound(0)
					CommandList(i) = blank(i - pos)
				Next
				pos += blank.Length
			Next
		End If
		Return CommandList
	End Function
	''' <summary>
	''' Packs each non-empty Modbus frame as a length byte plus its bytes. A Nothing list, or a list
	''' that passes MaxLength, gives an empty array.
	''' </summary>
	Private Function MakeModbusCommandList(ByVal l As List(Of Byte()), ByVal MaxLength As Integer) As Byte()
		Dim CommandList(MaxLength - 1) As Byte
		If l Is Nothing Then
			ReDim CommandList(-1)
			Return CommandList
		End If
		Dim pos As Integer = 0
		For i As Integer = 0 To l.Count - 1
			If l(i) Is Nothing OrElse l(i).Length = 0 Then Continue For
			If pos + 1 + l(i).Length > MaxLength Then
				ReDim CommandList(-1)
				Return CommandList
			End If
			CommandList(pos) = CByte(l(i).Length)
			pos += 1
			For j As Integer = 0 To l(i).GetUpperBound(0)
				CommandList(pos) = l(i)(j)
				pos += 1
			Next
		Next
		Return CommandList
	End Function
	''' <summary>
	''' Builds one 19-character ASCII read command per item, each stored after its length byte.
	''' </summary>
	Private Function MakeMewtocolCommandList(ByVal ReadList As List(Of Module2343.ClassSetting2343.Class2343_Any), ByVal MaxLength As Integer) As Byte()
		Dim CommandList(MaxLength - 1) As Byte
		Dim strData As String
		Dim enc As New System.Text.ASCIIEncoding

		Dim Data() As Byte
		Dim Pos As Integer = 0
		For Each tmp As Module2343.ClassSetting2343.Class2343_Any In ReadList
			With tmp
				' ItemPosition fills two digits and ReadPosition the five-digit start; the end is
				' start + 1 for 32-bit types. ItemPosition 1, ReadPosition 100 and Int32 give
				' "%01#RDD0010000101**".
				strData = "%" & .ItemPosition.ToString("00") & "#RDD" & .ReadPosition.ToString("00000")
				If .DataType = Module2343.enDataTypeAny.Int32 OrElse .DataType = Module2343.enDataTypeAny.UInt32 Then
					strData &= (.ReadPosition + 1).ToString("00000") & "**"
				Else
					strData &= (.ReadPosition + 0).ToString("00000") & "**"
				End If
			End With
			Data = enc.GetBytes(strData)
			If Pos + 1 + Data.Length > MaxLength Then
				ReDim CommandList(-1)
				Return CommandList
			End If
			' A number wider than its field makes the string longer than 19 characters, and the
			' whole buffer is then rejected.
			If Data.Length <> 19 Then
				ReDim CommandList(-1)
				Return CommandList
			End If
			CommandList(Pos) = CByte(Data.Length)
			Pos += 1
			For i As Integer = Pos To Pos + Data.GetUpperBound(0)
				CommandList(i) = Data(i - Pos)
			Next
			Pos += Data.Length
		Next
		Return CommandList
	End Function
	''' <summary>
	''' Packs Melsec read and write commands, in list order, into a fixed 700-byte buffer. A command
	''' that would pass 700 bytes makes the result empty.
	''' </summary>
	Private Function MakeMelCommandList(ByVal Data As List(Of Module2343.ClassSetting2343.I2343DataIndex), ByVal PC As Module2343.ClassSetting2343.StructSettingMelsec) As Byte()
		Dim CommandList(699) As Byte
		Dim blank(-1) As Byte

		Dim Pos As Integer = 0
		For Each tmp As Module2343.ClassSetting2343.I2343DataIndex In Data
			If TypeOf tmp Is Module2343.ClassSetting2343.Class2343_Read Then
				Dim C As Module2343.ClassSetting2343.Class2343_Read = CType(tmp, Module2343.ClassSetting2343.Class2343_Read)
				blank = MakeMelRCommandString(C, PC)
			ElseIf TypeOf tmp Is Module2343.ClassSetting2343.Class2343_Write Then
				Dim C As Module2343.ClassSetting2343.Class2343_Write = CType(tmp, Module2343.ClassSetting2343.Class2343_Write)
				blank = MakeMelWCommandString(C, PC)
			End If
			If Pos + 1 + blank.Length > 700 Then
				ReDim CommandList(-1)
				Return CommandList
			End If

			CommandList(Pos) = CByte(blank.Length)
			Pos += 1
			For i As Integer = Pos To Pos + blank.GetUpperBound(0)
				CommandList(i) = blank(i - Pos)
			Next
			Pos += blank.Length
		Next
		Return CommandList
	End Function

	Private Function MakeMelRCommandString(ByVal Data As Module2343.ClassSetting2343.Class2343_Read, ByVal PC As Module2343.ClassSetting2343.StructSettingMelsec) As Byte()
		Dim blank As String
		' Both codes are padded to two characters; a longer hex agency code or PC code is kept
		' whole.
		Dim agncd As String = Hex(PC.AgencyCode)
		If agncd.Length < 2 Then
			agncd = "0" & agncd
		End If
		Dim pccd As String
		If PC.PCCode.Length < 2 Then
			pccd = "0" & PC.PCCode
		Else
			pccd = PC.PCCode
		End If
		Dim com As String
		' Four-digit device codes use BR or WR and six-digit ones JR or QR, chosen by the bit flag
		' of the device.
		If PC.DeviceFigure = 4 Then
			If Device_DataType_Bit(Data.Device) Then
				com = "BR"
			Else
				com = "WR"
			End If
		Else
			If Device_DataType_Bit(Data.Device) Then
				com = "JR"
			Else
				com = "QR"
			End If
		End If
		Dim devcd As String
		If PC.DeviceFigure = 4 Then
			'四桁で定義されていたデバイスコードは比較のために全て大文字にする
			devcd = UCase(MakeDeviceCodeString(Data.DeviceCode, 5 - (DeviceString(Data.Device).Length + Data.DeviceCode.Length)))
		Else
			'四桁確定モードでは四桁の定義に変換しないため、大文字にしない
			devcd = MakeDeviceCodeString(Data.DeviceCode, 7 - (DeviceString(Data.Device).Length + Data.DeviceCode.Length))
		End If
		' With agency code 0, PC code "FF", device D, code "123" and WORD this gives
		' "00FFWR0D012301", the same form ReadVB6PCSettingFile parses.
		blank = agncd & pccd & com & "0" & DeviceString(Data.Device) & devcd & TypeString_Range(Data.DataType)
		Return New System.Text.ASCIIEncoding().GetBytes(blank)
	End Function
	''' <summary>
	''' Builds a write command like the read command, but with the W commands. In place of the range
	''' it appends two hex digits of CharLength followed by the upper-cased WriteData.
	''' </summary>
	Private Function MakeMelWCommandString(ByVal Data As Module2343.ClassSetting2343.Class2343_Write, ByVal PC As Module2343.ClassSetting2343.StructSettingMelsec) As Byte()
		Dim blank As String
		Dim agncd As String = Hex(PC.AgencyCode)
		If agncd.Length < 2 Then
			agncd = "0" & agncd
		End If
		Dim pccd As String
		If PC.PCCode.Length < 2 Then
			pccd = "0" & PC.PCCode
		Else

			pccd = PC.PCCode
		End If
		Dim com As String
		If PC.DeviceFigure = 4 Then
			If Device_DataType_Bit(Data.Device) Then
				com = "BW"
			Else
				com = "WW"
			End If
		Else
			If Device_DataType_Bit(Data.Device) Then
				com = "JW"
			Else
				com = "QW"
			End If
		End If
		Dim devcd As String
		If PC.DeviceFigure = 4 Then
			devcd = UCase(MakeDeviceCodeString(Data.DeviceCode, 5 - (DeviceString(Data.Device).Length + Data.DeviceCode.Length)))
		Else
			devcd = MakeDeviceCodeString(Data.DeviceCode, 7 - (DeviceString(Data.Device).Length + Data.DeviceCode.Length))
		End If
		Dim len As String = Hex(Data.CharLength)
		If len.Length < 2 Then
			len = "0" & len
		End If
		blank = agncd & pccd & com & "0" & DeviceString(Data.Device) & devcd & len & UCase(Data.WriteData)
		Return New System.Text.ASCIIEncoding().GetBytes(blank)
	End Function
	''' <summary>
	''' Left-pads Code with ZeroCount zeros. A count below 1 returns it unchanged, so a code that is
	''' already too long is never cut.
	''' </summary>
	Private Function MakeDeviceCodeString(ByVal Code As String, ByVal ZeroCount As Integer) As String
		If ZeroCount < 1 Then Return Code
		For i As Integer = 0 To ZeroCount - 1
			Code = "0" & Code
		Next
		Return Code
	End Function

	''' <summary>
	''' Both overloads sort ascending by DataIndex. This one serves the merged read and write list,
	''' and the next one serves the read list in MakeValue.
	''' </summary>
	Private Function SortComp(ByVal a As Module2343.ClassSetting2343.I2343DataIndex, ByVal b As Module2343.ClassSetting2343.I2343DataIndex) As Integer
		Return a.DataIndex - b.DataIndex
	End Function
	Private Function SortComp(ByVal a As Module2343.ClassSetting2343.Class2343_Read, ByVal b As Module2343.ClassSetting2343.Class2343_Read) As Integer
		Return a.DataIndex - b.DataIndex
	End Function

	''' <summary>
	''' Reads are added before writes, then the list is sorted. List.Sort is not stable, so items
	''' with the same DataIndex may come out in any order.
	''' </summary>
	Private Function SortDataList(ByVal RData As List(Of Module2343.ClassSetting2343.Class2343_Read), ByVal WData As List(Of Module2343.ClassSetting2343.Class2343_Write)) As List(Of Module2343.ClassSetting2343.I2343DataIndex)
		Dim Data As New List(Of Module2343.ClassSetting2343.I2343DataIndex)
		For Each tmp As Module2343.ClassSetting2343.Class2343_Read In RData
			Data.Add(tmp)
		Next
		For Each tmp As Module2343.ClassSetting2343.Class2343_Write In WData
			Data.Add(tmp)
		Next
		Data.Sort(AddressOf SortComp)
		Return Data
	End Function

	''' <summary>
	''' Returns the two setting structures in the same order as the IDs listed by
	''' _GetListOfModuleSettingsCommand: RS link first, RS link2 second.
	''' </summary>
	Protected Overrides Function _GetListOfModuleSettings() As List(Of H2300.I2300ClassData)
		Return New List(Of H2300.I2300ClassData) From { _
				To2300RsLink(Setting2343, MeasMemberSetting), _
				To2300RsLink2(Setting2343, MeasMemberSetting)}
	End Function

	Protected Overrides Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As List(Of Byte), ByVal InstIDList As List(Of Byte))
		' RSLINK
		ClassIDList.Add(CByte(H2300.ClassID.ModuleSettting))
		InstIDList.Add(CByte(H2300.ModuleSettting.RS_Link))
		' RSLINK2
		ClassIDList.Add(CByte(H2300.ClassID.MonitorTrigger))
		InstIDList.Add(CByte(H2300.MonitorTrigger.RSLink2))
	End Sub

#End Region

End Class
