' A virtual communication module that owns up to 63 child measurement modules, with IDs 1 to 63,
' and stores its settings and child type list through the module manager. Load builds a slot array
' of child types, either from the current children or from the saved record, then attaches one
' child per filled slot. SaveFile does the reverse, writing each child's type into slot ModuleID−1
' and -1 into empty slots. The only child type it creates is 102. Most communication, monitoring
' and recording overrides do nothing or return fixed success values.
Option Strict On
Imports System.Windows.Forms
Imports Brilavel.SmartSite.Ahk2300
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Lib.ExceptionSystem
Imports Brilavel.SmartSite.Ahk9442

Public Class ClassVirtualComModule
	Inherits ClassComModule

	'ユーザーが設定する設定値
	Private VComSetting As New ModuleVCOM.ClassVComSetting()
	'システムが持つ各個体のデータ
	Private Identity As New H2300.ClassModuleIdentity()

	''' <summary>
	''' MapEditor_IsNewModule reports a new module for as long as this stays Nothing.
	''' </summary>
	Private BackupSetting As ModuleVCOM.ClassVComSetting

	Public Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ComID As Integer)
		MyBase.New(Manager, ModuleType, ComID)
	End Sub

   Public Overrides Sub Load(ByVal Node As TreeNode, ByVal fNewCreate As Boolean)
     ' Starts empty, so with no settings file, or a failed deserialize, GetUpperBound(0) is -1 and
     ' no children are attached.
     Dim MeasModuleType As Integer() = New Integer() {}

     SystemManager.GetModuleSettingPath(True)
     Me.MyNode = Node
     InitSetting(Me.MyNode, VComSetting, True)

     If fNewCreate Then
       '新規作成の場合
       MeasModuleType = MakeModuleIDList()
     Else
       '設定ファイルが存在する場合
       If MyManager.IsExistXmlSettingFile(Me) Then
         ' The parameters are ByRef so LoadFile can replace the setting, slot array and identity
         ' objects outright.
         LoadFile(VComSetting, MeasModuleType, Identity)
       End If
     End If

     '測定モジュールを接続する
     For i As Integer = 0 To MeasModuleType.GetUpperBound(0)
       If MeasModuleType(i) <> -1 Then
         ' Array index i maps to ModuleID i+1; passing an explicit ID skips the free-ID search.
         AddMeasModule(MeasModuleType(i), i + 1, False)
       End If
     Next

     ' Runs after loading, so any saved comment is replaced by the default name.
     VComSetting.Comment = GetDefaultModuleName(MODULE_VCOM)
   End Sub

	Protected Overrides Sub DisposeFunc()

	End Sub

	Protected Overrides Sub RemoveFunc()

	End Sub

	Public Overrides ReadOnly Property ModuleComment() As String
		Get
			Return VComSetting.Comment
		End Get
	End Property

	Public Overrides Property RetryCount() As Integer
		Get
			Return 0
		End Get
		Set(ByVal value As Integer)

		End Set
	End Property

	Public Overrides ReadOnly Property TimeoutMs As Integer
		Get
			Return 0
		End Get
	End Property

	Public ReadOnly Property Version As Integer
		Get
			Return 0
		End Get
	End Property

	Public ReadOnly Property ComPortNo As Integer
		Get
			Return 0
		End Get
	End Property

	Public Overrides Function SaveFile() As Boolean
		Dim ComData As ModuleVCOM.StructSaveVCOM
		' 63 slots, indices 0 to 62, one for each ModuleID 1 to 63.
		Dim MeasModuleType(62) As Integer
		Dim j As Integer

		InitSetting(Me.MyNode, VComSetting)

		'測定モジュール種別を取得
		For j = 0 To MeasModuleType.GetUpperBound(0)
			MeasModuleType(j) = -1
		Next
		SyncLock MeasModuleList.SyncRoot
			For j = 0 To MeasModuleList.Count - 1
				With DirectCast(MeasModuleList(j), ClassMeasModule)
					' For example, a child with ModuleID 5 and type 102 sets MeasModuleType(4) =
					' 102; an ID outside 1 to 63 raises an out-of-range error.
					MeasModuleType(.ModuleID - 1) = .ModuleType
				End With
			Next
		End SyncLock

		ComData.ModuleType = ModuleType
		ComData.VComSetting = VComSetting
		ComData.Identity = Identity
		ComData.MeasModuleType = MeasModuleType

		Return MyManager.SerializeSetting(Me, ComData)
	End Function

   Private Sub LoadFile(ByRef Setting As ModuleVCOM.ClassVComSetting, ByRef MeasModuleType As Integer(), ByRef Iden As H2300.ClassModuleIdentity)
     ' If this returns Nothing, all three ByRef arguments keep their values.
     Dim tmp As Object = MyManager.DeserializeSetting(Me, GetType(ModuleVCOM.StructSaveVCOM))

     If tmp IsNot Nothing Then
       Dim ComData As ModuleVCOM.StructSaveVCOM = DirectCast(tmp, ModuleVCOM.StructSaveVCOM)
       Setting = ComData.VComSetting
       MeasModuleType = ComData.MeasModuleType
       ' A record without an identity keeps the existing Identity object.
       If ComData.Identity IsNot Nothing Then
         Iden = ComData.Identity
       End If
     End If
   End Sub

   Private Sub InitSetting(ByVal Node As TreeNode, ByVal Setting As ModuleVCOM.ClassVComSetting, Optional fNewCreate As Boolean = False)
     ' Only a new creation sets the default comment; the call from SaveFile changes nothing.
     If fNewCreate Then
       'Settingの初期化
       Setting.Comment = GetDefaultModuleName(ModuleType)
     End If
   End Sub

   '----------- 設定のセット/取得 -----------
   Public Sub SetSetting(ByVal c As ModuleVCOM.ClassVComSetting, ComID As Integer)
     VComSetting = c.Clone()

     ' The ComID argument is applied only inside the map editor and is ignored elsewhere.
     If SystemManager.InMapEditor Then
       Me.ComID = ComID
     End If

     ' Listeners are notified only after the new setting is in place.
     RaiseEvent_UpdateSetting()
   End Sub

   Public Function GetSetting() As ModuleVCOM.ClassVComSetting
     Return VComSetting.Clone()
   End Function

   '----------- MapEditor -----------
   Public Overrides Sub MapEditor_Init()

   End Sub

   Public Overrides Sub MapEditor_Close()

   End Sub

   Public Overrides Function MapEditor_IsNewModule() As Boolean
     Return BackupSetting Is Nothing
   End Function

   Public Overrides Function MapEditor_IsNeedSendSetting() As Boolean
     Return False
   End Function

#Region "測定モジュールの管理"

   Public Overrides Function AddMeasModule(ModuleType As Integer) As ClassMeasModule
     Return AddMeasModule(ModuleType, 0, True)
   End Function

   Private Overloads Function AddMeasModule(ByVal ModuleType As Integer, ByVal ID As Integer, fNewCreate As Boolean) As ClassMeasModule
     Dim obj As ClassMeasModule

     '新しい番号をつける
     Dim NewID As Integer
     ' ID 0 means pick the lowest free ID. With children at IDs 1, 2 and 4, IDs 1 and 2 are found
     ' and skipped, 3 is not found, so NewID = 3.
     If ID = 0 Then
       SyncLock MeasModuleList.SyncRoot
         NewID = 1
         Do
           Dim i As Integer
           For i = 0 To MeasModuleList.Count - 1
             If DirectCast(MeasModuleList(i), ClassMeasModule).ModuleID = NewID Then Exit For
           Next
           ' The For loop ran to completion without finding NewID, so i equals Count and NewID is
           ' free.
           If i = MeasModuleList.Count Then Exit Do	'空きがあった場合

           NewID += 1
         Loop While NewID <= 63
       End SyncLock
       ' The loop ends with NewID 64 only when every ID from 1 to 63 is taken.
       If NewID = 64 Then
         '空きがない
         Return Nothing
       End If
     Else
       NewID = ID
     End If

     Select Case ModuleType
       Case 102
         obj = New ClassVirtualCalcModule(MyManager, ModuleType, NewID, Me, fNewCreate)
       Case Else
         ' Any type other than 102 trips the assertion in debug builds and adds nothing to the
         ' list.
         Debug.Assert(False)
         Return Nothing
     End Select

     SyncLock MeasModuleList.SyncRoot
       MeasModuleList.Add(obj)
     End SyncLock

     Return obj
   End Function

   Public Overrides Function IsMeasModuleCountMax() As Boolean
     SyncLock MeasModuleList.SyncRoot
       ' 63 is the number of available IDs and slots.
       Return MeasModuleList.Count = 63
     End SyncLock
   End Function

   Private Function MakeModuleIDList() As Integer()
     Dim ModuleType(62) As Integer
     Dim j As Integer

     For j = 0 To ModuleType.GetUpperBound(0)
       ModuleType(j) = -1
     Next
     SyncLock MeasModuleList.SyncRoot
       For j = 0 To MeasModuleList.Count - 1
         With DirectCast(MeasModuleList(j), ClassMeasModule)
           ModuleType(.ModuleID - 1) = .ModuleType
         End With
       Next
     End SyncLock

     Return ModuleType
   End Function

   ''' <summary>
   ''' Converts a byte slot list in which &amp;HFF marks an empty slot. In simulation a Nothing list
   ''' gives all -1. Slots beyond the list's length stay 0, and a list longer than 63 entries raises
   ''' an out-of-range error.
   ''' </summary>
   Private Function MakeModuleIDList(ByVal module_list As Byte()) As Integer()
     Dim ModuleType(62) As Integer
     Dim j As Integer

     If ModuleSystem.SIMULATION AndAlso module_list Is Nothing Then
       For j = 0 To ModuleType.GetUpperBound(0)
         ModuleType(j) = -1
       Next
     Else
       For j = 0 To module_list.GetUpperBound(0)
         If module_list(j) = &HFF Then
           ModuleType(j) = -1
         Else
           ModuleType(j) = module_list(j)
         End If
       Next
     End If

     Return ModuleType
   End Function

#End Region

   '----------- その他 -----------
   Protected Overrides Function ShowSettingFormFunc() As DialogResult
     ' No form is shown; the caller always gets OK.
     Return Windows.Forms.DialogResult.OK
   End Function

   Public Overrides Function MapEditor_GetSendResult() As Boolean
     Return True
   End Function

   Public Overrides Function MapEditor_ShowSendForm() As DialogResult
     Return Windows.Forms.DialogResult.OK
   End Function

   'モジュール本体との整合性チェックを行う
   '戻り値：変更の有無
   '１：モジュールリストへ追加　２：モジュールリストから削除　３：追加と削除
   Public Overrides Function ModuleListCheck(ByVal fAdd As Boolean, ByVal fDelete As Boolean, ByVal fSamePC As Boolean) As Integer
     Dim Ret As Integer

     ' Ret is never set, so the result is always 0, meaning nothing was added or deleted.
     Return Ret
   End Function

   Protected Overrides Sub OpenMonitor()

   End Sub

   Protected Overrides Sub CloseMonitor()

   End Sub

   Protected Overrides Function MakeMonitorCommand(fRoundFirst As Boolean) As Object
     Return Nothing
   End Function

   Protected Overrides Function MonitorAnalyze(ByVal Args As Object, ByVal CommStatus As Integer) As Boolean
     Return True
   End Function

   '----------- コマンド処理 -----------
   '記録開始
   Public Overrides Function RecordStart(ByVal Setting As ModuleRecord.ClassRecordSetting, fUsePrevCollectedDate As Boolean) As Boolean
     ' Record start and stop, alarm and data collection, and time adjust have no effect here; the
     ' Boolean ones always report success.
     Return True
   End Function

   Public Overrides Function RecordStop(fSendStopToModule As Boolean) As Boolean
     Return True
   End Function

   Public Overrides Sub AlarmCollection(IsCancelFunc As ModuleSystem.DelegateIsCancel, DoMonitor As Boolean)

   End Sub

   Public Overrides Sub DataCollection(ByVal StopDate As Date, fBlockCollect As Boolean)

   End Sub

   Public Overrides Function TimeAdjust() As Boolean
     Return True
   End Function
 End Class
