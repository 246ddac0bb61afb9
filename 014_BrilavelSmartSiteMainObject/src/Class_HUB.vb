' Manages a hub that holds up to 63 measurement modules and passes their monitored values on to
' them. Load restores the settings and a 63-slot table of module types, either from the definition
' file or from the current MeasModuleList. It creates one measurement module for each filled slot
' and, outside the map editor, registers the hub with the driver manager. SaveFile writes the same
' table back from MeasModuleList, which is the shared state that adding, saving and table-building
' lock through its SyncRoot. MonitorAnalyze splits the driver's list of channel dictionaries by
' ComID and module ID, hands each module its values, and flags each module as active or inactive.
' Recording, data collection and the map-editor send steps are overrides that do nothing or return
' a fixed result.
Option Strict On

Imports HiLib.LibClass
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MapSystem
Imports Brilavel.SmartSite.ModuleCOMHUB
Imports Brilavel.SmartSite.ModuleRecord
Imports Brilavel.SmartSite.MainObject.H2300

' COMHUB管理クラス
Public Class Class_HUB

  Inherits ClassComModule

  ' COMHUB基本設定
  Dim COMHUBSetting As New ClassCOMHUBSetting
  ''' <summary>
  ''' Written out by SaveFile, and replaced by LoadFile only when the saved file carries a
  ''' non-Nothing identity.
  ''' </summary>
  Dim Identity As New H2300.ClassModuleIdentity


  ''' <summary>
  ''' Only read by MapEditor_IsNewModule, which reports a new module for as long as this is Nothing.
  ''' </summary>
  Dim BackupSetting As ClassCOMHUBSetting

#Region "コンストラクタ"

  Public Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ComID As Integer)
    MyBase.New(Manager, ModuleType, ComID)
  End Sub

#End Region


#Region "フォルダ、ファイル操作"

  ''' <summary>
  '''   定義ファイルの内容を読み込む
  ''' </summary>
  ''' <param name="Node"></param>
  Public Overrides Sub Load(Node As TreeNode, fNewCreate As Boolean)
    ' Stays Nothing unless one of the branches below fills it, which lets the fallback after them
    ' build a default table.
    Dim ModuleTypes() As Integer = Nothing
    Dim dir = SystemManager.GetModuleSettingPath(True)
    Me.MyNode = Node

    ' ノードの情報を設定に値に反映
    InitSetting(Me.MyNode, COMHUBSetting, True)

    ' For a device added by the user, the table comes from whatever MeasModuleList holds at this
    ' moment, not from a file.
    If fNewCreate Then ' 機器追加時（ユーザー入力により機器が追加された時）
      '新規デフォルト設定
      ModuleTypes = MakeModuleIDList()

    Else
      ' LoadFile runs only when the XML definition file exists, and it leaves ModuleTypes as
      ' Nothing if deserialization yields nothing.
      If MyManager.IsExistXmlSettingFile(Me) Then
        ' 定義ファイルを読み込む
        LoadFile(COMHUBSetting, ModuleTypes, Identity)

      End If
    End If

    ' Covers both a missing file and a failed read, so the loop below always gets a 63-element
    ' table.
    If ModuleTypes Is Nothing Then
      ModuleTypes = MakeModuleIDList()
    End If

    ' 読み込んだモジュールタイプから計測モジュールを作成する
    For i = 0 To ModuleTypes.GetUpperBound(0)
      If ModuleTypes(i) <> -1 Then
        AddMeasModule(ModuleTypes(i), (i + 1), False)
      End If
    Next

    ' COMハブモジュールを通信管理クラスに追加する
    If Not SystemManager.InMapEditor Then
      ' Registration with the communication driver is skipped in the map editor, and also skipped
      ' when no driver manager is available.
      Dim MyComplexModuleManager As CommDriver.ClassDriverManager = SystemManager.GetDriverManager()

      If MyComplexModuleManager IsNot Nothing Then
        MyComplexModuleManager.EntryCommModule(Me, SystemManager.WanMode)
      End If
    End If

    ' Any comment read from the file is replaced here by the default COMHUB name.
    COMHUBSetting.Comment = GetDefaultModuleName(SysDefine.eLMSystem.COMHUB)

  End Sub

  ''' <summary>
  '''   Disposeで閉じられなかったリソースを解放する
  ''' </summary>
  Protected Overrides Sub DisposeFunc()

  End Sub

  ''' <summary>
  '''   削除する時の処理
  ''' </summary>
  Protected Overrides Sub RemoveFunc()

  End Sub

#End Region

#Region "プロパティ"

  ''' <summary>
  ''' モジュールコメント
  ''' </summary>
  Public Overrides ReadOnly Property ModuleComment() As String
    Get
      Return COMHUBSetting.Comment
    End Get
  End Property

  ''' <summary>
  ''' リトライ回数
  ''' </summary>
  Public Overrides Property RetryCount() As Integer
    Get
      ' The hub reports no retries, and the setter discards any value given to it.
      Return 0
    End Get
    Set(value As Integer)
    End Set
  End Property


  ''' <summary>
  ''' タイムアウト時間(msec)
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property TimeoutMs() As Integer
    Get
      Return 0
    End Get
  End Property

  Public ReadOnly Property Version As Integer
    Get
      Return 0
    End Get
  End Property

  ''' <summary>
  ''' 割り当てられたコンポートの番号を返す
  ''' </summary>
  Public ReadOnly Property ComPortNo As Integer
    Get
      Return 0
    End Get
  End Property

#End Region

#Region "設定"

#Region "設定の読み書き"
  ''' <summary>
  '''   設定を書き込む
  ''' </summary>
  Public Overrides Function SaveFile() As Boolean

    Dim Setting As StructSaveCOMHUB
    ' Holds 63 elements (0 to 62), one per module ID 1 to 63.
    Dim MeasModuleTypes(62) As Integer
    Dim mobj As Object

    ' With False, InitSetting leaves the setting unchanged.
    InitSetting(Me.MyNode, COMHUBSetting, False)

    ' 計測モジュール分の配列を-1で初期化する
    For i As Integer = 0 To MeasModuleTypes.GetUpperBound(0)
      MeasModuleTypes(i) = -1
    Next

    mobj = MeasModuleList.SyncRoot
    SyncLock mobj
      For i As Integer = 0 To MeasModuleList.Count - 1
        Dim ModuleItem As ClassMeasModule = DirectCast(MeasModuleList.Item(i), ClassMeasModule)
        ' Module ID n is stored at index n-1, so an ID outside 1 to 63 would throw
        ' IndexOutOfRangeException.
        MeasModuleTypes(ModuleItem.ModuleID - 1) = ModuleItem.ModuleType
      Next
    End SyncLock

    Setting.ModuleType = Me.ModuleType
    Setting.COMHUBSetting = COMHUBSetting

    Setting.Identity = Me.Identity

    Setting.MeasModuleType = MeasModuleTypes

    ' Whether the save succeeded is whatever SerializeSetting returns.
    Return MyManager.SerializeSetting(Me, Setting)
  End Function

  ''' <summary>
  '''   定義ファイルの内容を読み込む
  ''' </summary>
  ''' <param name="Setting">設定</param>
  ''' <param name="MeasModuleType">データ収集モジュールをロードする場合の配列</param>
  Private Overloads Sub LoadFile(ByRef Setting As ClassCOMHUBSetting, ByRef MeasModuleType() As Integer, ByRef Iden As H2300.ClassModuleIdentity)
    ' When this returns Nothing, all three ByRef arguments keep the values the caller passed in.
    Dim DeserializeObj As Object = MyManager.DeserializeSetting(Me, GetType(StructSaveCOMHUB))

    If DeserializeObj IsNot Nothing Then
      Dim TypeInfo As StructSaveCOMHUB = DirectCast(DeserializeObj, StructSaveCOMHUB)
      Setting = TypeInfo.COMHUBSetting
      MeasModuleType = TypeInfo.MeasModuleType
      ' Keeps the current identity when the file holds none.
      If TypeInfo.Identity IsNot Nothing Then
        Iden = TypeInfo.Identity
      End If
    End If

  End Sub

#End Region

#Region "設定データの操作"

  ''' <summary>
  ''' 設定にノードの情報をセット
  ''' </summary>
  ''' <param name="Node"></param>
  ''' <param name="Setting"></param>
  ''' <param name="fNewCreate"></param>
  Private Sub InitSetting(ByVal Node As TreeNode, ByVal Setting As ClassCOMHUBSetting, Optional ByVal fNewCreate As Boolean = False)
    ' Only a new creation resets the comment to the default name for this module type.
    If fNewCreate Then
      Setting.Comment = GetDefaultModuleName(Me.ModuleType)
    End If

  End Sub

  ''' <summary>
  '''   設定の交換
  ''' </summary>
  '''<param name="c">設定</param>
  '''<param name="ComID">ComID(マップエディタの時は使用する)</param>
  ''' <remarks>
  '''   マップエディタの「OK」を押した時呼ばれる
  ''' </remarks>
  Public Sub SetSetting(c As ClassCOMHUBSetting, ComID As Integer)
    ' The setting is stored as a clone, so later edits to the caller's object do not reach the
    ' hub.
    COMHUBSetting = c.Clone

    ' ComID can be changed only while in the map editor.
    If SystemManager.InMapEditor Then
      Me.ComID = ComID
    End If

    ' アップデートイベント
    RaiseEvent_UpdateSetting()
  End Sub

  ''' <summary>
  '''   設定の取り出し
  ''' </summary>
  ''' <returns>設定を渡す</returns>
  ''' <remarks>
  '''   マップエディタでサーバーの設定をセットする時呼ばれる
  ''' </remarks>
  Public Function GetSetting() As ClassCOMHUBSetting
    ' Returns a clone, so the caller cannot change the hub's live setting.
    Return COMHUBSetting.Clone
  End Function

#End Region

#End Region

#Region "マップエディタ上"

  'COMHUB設定初期化
  Public Overrides Sub MapEditor_Init()
  End Sub

  'COMHUB設定終了
  Public Overrides Sub MapEditor_Close()
  End Sub

  ''' <summary>
  ''' 新規作成されたモジュールかを返す
  ''' </summary>
  ''' <returns>True 新規 False 既存</returns>
  ''' <remarks></remarks>
  Public Overrides Function MapEditor_IsNewModule() As Boolean
    Return BackupSetting Is Nothing
  End Function

  ''' <summary>
  ''' 送信が必要なモジュールなどか
  ''' </summary>
  ''' <returns>真の場合送信「ダイアログ」を出す、偽の場合なにもしない</returns>
  ''' <remarks></remarks>
  Public Overrides Function MapEditor_IsNeedSendSetting() As Boolean
    Return False
  End Function

#End Region

#Region "計測モジュール追加、削除"

  ''' <summary>
  ''' 計測モジュールタイプからモジュールを作る
  ''' </summary>
  ''' <param name="ModuleType">計測モジュールタイプ</param>
  ''' <returns>成功時 クラスモジュール 失敗 Nothingが返る</returns>
  ''' <remarks></remarks>
  Public Overrides Function AddMeasModule(ModuleType As Integer) As ClassMeasModule
    ' An ID of 0 asks the overload to pick the lowest free ID and to treat the module as newly
    ' added.
    Return AddMeasModule(ModuleType, 0, True)
  End Function

  ''' <summary>
  ''' 計測モジュールタイプからモジュールを作る
  ''' </summary>
  ''' <param name="ModuleType">計測モジュールタイプ</param>
  ''' <param name="ID">モジュールID</param>
  ''' <param name="fNewCreate">True 新規追加 False 確認時起動</param>
  ''' <returns>成功時 クラスモジュール 失敗 Nothingが返る</returns>
  ''' <remarks></remarks>
  Private Overloads Function AddMeasModule(ModuleType As Integer, ID As Integer, fNewCreate As Boolean) As ClassMeasModule
    ' 新しいIDを決定する
    If ID = 0 Then
      Dim SearchLock = MeasModuleList.SyncRoot
      SyncLock SearchLock
        Dim fNoExist As Boolean
        ' The search finds the lowest unused ID; for example, with IDs 1, 2 and 4 in use it picks
        ' 3. If all of 1 to 63 are taken, the loop ends with ID at 64.
        For ID = 1 To 63
          fNoExist = True
          For i As Integer = 0 To MeasModuleList.Count - 1
            If DirectCast(MeasModuleList.Item(i), ClassMeasModule).ModuleID = ID Then
              fNoExist = False
              Exit For
            End If
          Next

          If fNoExist Then
            Exit For
          End If
        Next
      End SyncLock

      ' An ID of 64 means no slot is free, so no module is created.
      If ID = 64 Then
        Return Nothing
      End If
    End If

    ' モジュールの作成
    Dim model = ModuleHelper.CreateMeasModule(Me, MyManager, ModuleType, ID, fNewCreate)

    ' モジュールを作成出来なかった場合
    If model Is Nothing Then
      Return Nothing
    End If

    ' 計測モジュールリストに追加する
    Dim mobj = MeasModuleList.SyncRoot
    SyncLock mobj
      MeasModuleList.Add(model)
    End SyncLock

    Return model
  End Function

  ''' <summary>
  ''' 計測モジュールの数は最大か
  ''' </summary>
  ''' <returns>True 最大 False 最大じゃない</returns>
  ''' <remarks></remarks>
  Public Overrides Function IsMeasModuleCountMax() As Boolean
    Dim mobj = MeasModuleList.SyncRoot
    SyncLock mobj
      ' 63 matches the size of the ID range and of the saved type table.
      Return Me.MeasModuleList.Count = 63
    End SyncLock
  End Function

#End Region

#Region "電源投入時処理"

  ''' <summary>
  '''   計測モジュールタイプの一覧を作る
  ''' </summary>
  ''' <remarks></remarks>
  Private Function MakeModuleIDList() As Integer()
    ' Empty slots are marked -1 first, so only IDs present in MeasModuleList get a type.
    Dim ModuleTypes(62) As Integer

    ' ない時によってデフォルト設定値を変更する場合があるのでその名残
    For i As Integer = 0 To ModuleTypes.GetUpperBound(0)
      ModuleTypes(i) = -1
    Next

    Dim mobj = MeasModuleList.SyncRoot
    SyncLock mobj
      For i As Integer = 0 To MeasModuleList.Count - 1
        Dim ModuleItem As ClassMeasModule = DirectCast(MeasModuleList.Item(i), ClassMeasModule)
        ModuleTypes(ModuleItem.ModuleID - 1) = ModuleItem.ModuleType
      Next
    End SyncLock

    Return ModuleTypes
  End Function

  ''' <summary>
  ''' Builds the table from a byte list in which 255 marks an empty slot.
  ''' </summary>
  Private Function MakeModuleIDList(module_list As Byte()) As Integer()
    Dim ModuleTypes(62) As Integer
    Dim i As Integer


    ' ない時によってデフォルト設定値を変更する場合があるのでその名残
    If ModuleSystem.SIMULATION AndAlso module_list Is Nothing Then
      For i = 0 To ModuleTypes.GetUpperBound(0)
        ModuleTypes(i) = -1
      Next
      Return ModuleTypes
    End If

    'Module_List
    For i = 0 To module_list.GetUpperBound(0)
      ' For example, bytes {5, 255} give slots {5, -1}. Slots past the end of the byte list keep
      ' the default 0, not -1.
      If module_list(i) = 255 Then
        ModuleTypes(i) = -1
      Else
        ModuleTypes(i) = module_list(i)
      End If
    Next

    Return ModuleTypes
  End Function

#End Region

#Region "COMポートの設定"

  ''' <summary>
  '''   設定を行う時
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Protected Overloads Overrides Function ShowSettingFormFunc() As DialogResult
    ' The hub shows no settings form and always reports OK.
    Return DialogResult.OK
  End Function

#End Region

#Region "送信の前処理"

  ''' <summary>
  '''   送信結果チェック
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides Function MapEditor_GetSendResult() As Boolean
    Return True
  End Function

  ''' <summary>
  '''   送信の確認フォームを表示
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides Function MapEditor_ShowSendForm() As DialogResult
    Return DialogResult.OK
  End Function

#End Region

#Region "連続計測リスト送信"

  ''' <summary>
  ''' Has no Return statement, so it yields Integer's default value, 0.
  ''' </summary>
  Public Overrides Function ModuleListCheck(fAdd As Boolean, fDelete As Boolean, fSamePC As Boolean) As Integer

  End Function

#End Region

#Region "計測"

  ''' <summary>
  ''' Rebuilds MeasList as at most one assembly holding the channels whose ComID and ModID match
  ''' this hub and the given module. Any missing key or wrong value type throws inside the Try, and
  ''' the exception is swallowed, which leaves MeasList empty.
  ''' </summary>
  Private Sub MakeMeasAssmbly(ModID As Integer, Args As List(Of Dictionary(Of String, Object)), MeasList As List(Of ClassMeasAssmbly))
    MeasList.Clear()

    Try
      Dim MeasCount As Integer = 0
      Dim Meas As ClassMeasAssmbly = New ClassMeasAssmbly

      ' The arrays are sized for every entry, then trimmed after the loop to the number of entries
      ' that matched.
      ReDim Meas.Meas(Args.Count - 1)
      ReDim Meas.Value(Args.Count - 1)
      ReDim Meas.Exp(Args.Count - 1)
      ReDim Meas.ssi(Args.Count - 1)
      ReDim Meas.Unit(Args.Count - 1)

      For Each ch In Args
        ' Each entry's "sensor" value must be a Dictionary(Of String, String) with the keys model,
        ' serial and ch.
        Dim model = DirectCast(ch("sensor"), Dictionary(Of String, String))("model")
        Dim serial = DirectCast(ch("sensor"), Dictionary(Of String, String))("serial")
        Dim sensor_ch = DirectCast(ch("sensor"), Dictionary(Of String, String))("ch")
        Dim d As Double = Double.NaN
        Dim v As String = DirectCast(ch("value"), String)
        Dim exp As String = DirectCast(ch("exp"), String)
        Dim ssi As String = DirectCast(ch("si"), String)
        Dim si As String = DirectCast(ch("unit"), String)
        ' DirectCast needs a boxed Integer here, so a value stored as any other numeric type
        ' throws.
        Dim ComID As Integer = DirectCast(ch("ComID"), Integer)
        Dim ArgModID As Integer = DirectCast(ch("ModID"), Integer)
        Dim ChIndex As Integer = DirectCast(ch("ChIndex"), Integer)

        If ComID = Me.ComID AndAlso ArgModID = ModID Then
          ' The text is parsed with invariant culture, so "12.5" gives 12.5. Text that does not
          ' parse still keeps its string, but its numeric value becomes NaN.
          If Double.TryParse(v, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then
            Meas.ModuleID = ArgModID
            Meas.Meas(MeasCount) = CSng(d)
            Meas.Value(MeasCount) = v
            Meas.Exp(MeasCount) = exp
            Meas.ssi(MeasCount) = ssi
            Meas.Unit(MeasCount) = si
          Else
            Meas.ModuleID = ArgModID
            Meas.Meas(MeasCount) = Single.NaN
            Meas.Value(MeasCount) = v
            Meas.Exp(MeasCount) = exp
            Meas.ssi(MeasCount) = ssi
            Meas.Unit(MeasCount) = si
          End If

          ' The counter advances only on a match, so the matching channels fill the arrays from
          ' index 0 with no gaps.
          MeasCount += 1
        End If
      Next

      ' If nothing matched, MeasCount is 0 and each array becomes empty, but the assembly is still
      ' added to the list.
      ReDim Preserve Meas.Meas(MeasCount - 1)
      ReDim Preserve Meas.Value(MeasCount - 1)
      ReDim Preserve Meas.Exp(MeasCount - 1)
      ReDim Preserve Meas.ssi(MeasCount - 1)
      ReDim Preserve Meas.Unit(MeasCount - 1)

      MeasList.Add(Meas)
    Catch ex As Exception
    End Try

  End Sub


  Protected Overrides Sub OpenMonitor()
  End Sub

  Protected Overrides Sub CloseMonitor()

  End Sub

  Protected Overrides Function MakeMonitorCommand(fRoundFirst As Boolean) As Object
    Return Nothing
  End Function

  ''' <summary>
  ''' Any status other than Success or 0 returns at once, without changing any module's status.
  ''' </summary>
  Protected Overrides Function MonitorAnalyze(ArgsObj As Object, CommStatus As Integer) As Boolean

    If CommStatus <> CommDriver.CommDrvReturn.Success AndAlso
      CommStatus <> 0 Then
      Return True
    End If

    If ArgsObj Is Nothing Then Return True

    Dim ActiveModuleList As New List(Of ClassMeasModule)
    Dim MeasList As List(Of ClassMeasAssmbly)

    ' When CommStatus is 0 and differs from Success, no values are collected, so the loop below
    ' marks every module inactive.
    If CommStatus = CommDriver.CommDrvReturn.Success Then
      MeasList = New List(Of ClassMeasAssmbly)

      Dim ModEnumArgs As List(Of Dictionary(Of String, Object)) = DirectCast(ArgsObj, List(Of Dictionary(Of String, Object)))

      For i As Integer = 0 To Me.MeasModuleList.Count - 1
        Dim model As ClassMeasModule = DirectCast(Me.MeasModuleList(i), ClassMeasModule)
        '計測値の収集
        MakeMeasAssmbly(model.ModuleID, ModEnumArgs, MeasList)
        If MeasList.Count > 0 Then
          '計測モジュールへの設定
          model.SetMeasValue_Monitoring(model.UnitType, MeasList.Item(0).Meas, MeasList.Item(0))
          ActiveModuleList.Add(model)
        End If
      Next
    End If

    For Each item In GetAllMeasModule()
      ' A module counts as active only if it received values in this pass.
      item.SetModuleStatus(ActiveModuleList.IndexOf(item) >= 0)
    Next

    Return True
  End Function

  Private Function RndMon(ByVal Lower As Single, ByVal Upper As Single) As Single
    ' Rnd returns a value in [0, 1), so the result lies in [Lower, Upper). For example, Lower 10,
    ' Upper 20 and Rnd 0.25 give 12.5.
    Return CSng((Upper - Lower) * Rnd()) + Lower
  End Function

#End Region

#Region "記録"

  ''' <summary>
  ''' 記録を開始する
  ''' </summary>
  ''' <param name="Setting"></param>
  ''' <param name="fUsePrevCollectedDate">前回収集データを開始日時にする</param>
  ''' <returns>True 成功 False 失敗</returns>
  ''' <remarks></remarks>
  Public Overrides Function RecordStart(Setting As ClassRecordSetting, fUsePrevCollectedDate As Boolean) As Boolean
    ' Recording is not handled by the hub, and starting it always reports success.
    Return True
  End Function

  ''' <summary>
  ''' 記録を停止する
  ''' </summary>
  ''' <param name="fSendStopToModule">モジュールへ停止命令を送る（停止を要求された時に送る）</param>
  ''' <returns>True 成功 False 失敗</returns>
  ''' <remarks></remarks>
  Public Overrides Function RecordStop(fSendStopToModule As Boolean) As Boolean
    Return True
  End Function


#End Region

#Region "データ収集"

  ''' <summary>
  ''' アラーム検出を収集する
  ''' </summary>
  ''' <param name="IsCancelFunc">UI側から通信を中断する為の関数</param>
  ''' <param name="DoMonitor">モニタリングしてほしい時True モニタリングしたくない時False</param>
  ''' <remarks></remarks>
  Public Overrides Sub AlarmCollection(IsCancelFunc As ModuleSystem.DelegateIsCancel, DoMonitor As Boolean)
  End Sub


  ''' <summary>
  '''   データ収集
  ''' </summary>
  ''' <param name="StopDate">記録停止日時を含むヘッダの生成</param>
  ''' <param name="fBlockCollect"></param>
  ''' <remarks></remarks>
  Public Overrides Sub DataCollection(StopDate As DateTime, fBlockCollect As Boolean)

  End Sub

#End Region

  ''' <summary>
  '''   時計合わせ
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides Function TimeAdjust() As Boolean
    ' The hub has no clock to set, so this always reports success.
    Return True
  End Function

End Class
