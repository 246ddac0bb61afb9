' Keeps the module tree and the combine tables in step with the LAN instruments the user has
' selected, and drives monitoring and recording from the main form. UpdateModuleSetting first
' removes communication modules that no longer match a non-empty LAN entry. For each checked entry
' it then either adds a module through AddModule or rebuilds the existing one through
' UpdateModule, using SetModuleSetting to read channel units and AddGENNECTXSSU_CombineList to
' link model, serial and channel to ComID, module ID and member index. QmeasCompletedInternal
' later uses those links to tag incoming measurements before passing them to the communication
' modules. The controllers attached by AddController or IView_AddController, the monitor buffer
' built in InitializeGennectIpcService and the edit flag fEdit are shared by these methods, so the
' controllers must be attached before the others run.
Imports System.Runtime.InteropServices

Imports Brilavel.SmartSite.Lib.CmdResult
Imports Brilavel.SmartSite.Lib.CmdEnum
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.SysDefine
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember
Imports Brilavel.SmartSite.MainObject.Module230x
Imports Brilavel.SmartSite.MainObject.H2300
Imports Brilavel.SmartSite.MainObject.ClassModelVersionDef
Imports MonitoringLibrary.XHelper
Imports MonitoringLibrary.XAccess
Imports BRILAVEL.GENNECT.One.Common.IpcCommunication.Guids
Imports BRILAVEL.GENNECT.One.Common.IpcCommunication.Dispatchers
Imports GENNECTXHelper
Imports Brilavel.SmartSite.Lib.ModuleSystem


Partial Public Class FormMDI
    Inherits System.Windows.Forms.Form
    Implements IView

#Region "ModuleSetting Property"
#End Region

    ''' <summary>
    ''' 通信確立された結果で、モジュールリストを更新する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateModuleSetting()
        ' ComID and module ID of the instrument handled in the current loop pass; the add path
        ' picks them fresh, the update path reads them back from the combine tables, and both then
        ' key SetChCountModel with them.
        Dim ComID_ModelID As Integer
        Dim ModID As Integer

        Dim bDelete As Boolean = True
        'LAN Interfaceリストに存在しない 2014.07.14 半角スペースのデータは不要
        Dim listLan As List(Of BRILAVEL.GENNECT.One.Common.Model.LanInterface) = mMainController.Model.RepositoryInterface.LanRepository
        ' Only LAN entries that are not empty count; when none remain, the Else branch wipes every
        ' communication module, every combine entry and every channel-count model and returns
        ' without looking at productInfo.
        Dim listOperation As List(Of BRILAVEL.GENNECT.One.Common.Model.LanInterface) = listLan.Where(Function(l) Not (l.IsEmpty)).ToList
        If (listOperation.Count > 0) Then
            'ComModuleを削除  
            Dim ar_comItem() As Brilavel.SmartSite.MainObject.ClassComModule
            ar_comItem = SystemManager.GetAllComModule()
            If (ar_comItem Is Nothing) = False Then
                ' A communication module survives only when its measurement module with ID 1 has a
                ' model and serial name equal to some LAN entry's Instrument and Serial; a missing
                ' measurement module, a missing name or no match leaves bDelete True. For example,
                ' a module with model XY and serial 7 is kept only if some entry has Instrument XY
                ' and Serial 7.
                For Each itm As Brilavel.SmartSite.MainObject.ClassComModule In ar_comItem
                    bDelete = True
                    Dim meas As ClassMeasModule = SystemManager.GetMeasModule(itm.ComID, 1)
                    If (meas IsNot Nothing) Then
                        For j As Integer = 0 To listOperation.Count - 1
                            Dim instrument As String = listOperation(j).Instrument
                            Dim serial As String = listOperation(j).Serial
                            Dim modelname As String = ModuleHelper.GetModelName(meas)
                            ' When the model or serial name is Nothing the inner scan stops at
                            ' once, so bDelete stays True and the module is removed.
                            If Not (modelname Is Nothing) Then
                                If Not (ModuleHelper.GetSerialName(meas) Is Nothing) Then
                                    If (modelname = instrument) _
                                        AndAlso (ModuleHelper.GetSerialName(meas) = serial) Then
                                        bDelete = False
                                        Exit For
                                    End If
                                Else
                                    Exit For
                                End If
                            Else
                                Exit For
                            End If
                        Next
                    End If
                    ' Removal also drops the combine entries and the channel-count model stored
                    ' under the same ComID with module ID 1.
                    If (bDelete) Then
                        SystemManager.GetModuleManager.RemoveComModule(itm)
                        ClearGENNECTXSSU_CombineList(itm.ComID, 1)
                        SystemManager.DeleteChCountModel(itm.ComID, 1)
                    End If
                Next
            End If
        Else
            'ComModuleを削除
            Dim ar_comItem() As Brilavel.SmartSite.MainObject.ClassComModule
            ar_comItem = SystemManager.GetAllComModule()
            If (ar_comItem Is Nothing) = False Then
                For Each itm As Brilavel.SmartSite.MainObject.ClassComModule In ar_comItem
                    ' This branch clears the combine lists and channel-count models in bulk
                    ' instead of per ComID as the branch above does.
                    SystemManager.GetModuleManager.RemoveComModule(itm)
                Next
            End If
            ClearAllGENNECTXSSU_CombineList()
            SystemManager.AllDeleteChCountModel()
            Exit Sub
        End If

        Dim ar_measItem() As Brilavel.SmartSite.MainObject.ClassMeasModule
        ar_measItem = SystemManager.GetAllMeasModule
        ' productInfo holds one dictionary per instrument with at least the keys model and serial;
        ' without it nothing is added or updated, although stale modules were already removed
        ' above.
        Dim mainListPI As List(Of Dictionary(Of String, Object)) = mMainController.RTMainController.productInfo
        If (mainListPI IsNot Nothing) Then
            If (mainListPI.Count >= 1) Then
                Dim bExistFlag As Boolean = False
                Dim sModel As String = ""
                Dim sSerial As String = ""
                Dim mesItem As ClassMeasModule = Nothing
                For index As Integer = 0 To listOperation.Count - 1
                    ' Only checked entries are added or updated; unchecked entries that still
                    ' match a module are left untouched, since the removal pass above already kept
                    ' them.
                    If (listOperation(index).IsChecked) Then '選択された項目なら修正する
                        bExistFlag = False
                        sModel = listOperation(index).Instrument
                        sSerial = listOperation(index).Serial
                        'IODeviceの設定がGENNECTに設定にある　選択されたデバイス
                        ar_measItem = SystemManager.GetAllMeasModule
                        If ar_measItem.Length >= 0 Then
                            For jIndex As Integer = 0 To ar_measItem.Length - 1
                                Dim sModeName As String = ModuleHelper.GetModelName(ar_measItem(jIndex))
                                Dim sSerialName As String = ModuleHelper.GetSerialName(ar_measItem(jIndex))
                                If (sModeName = sModel) AndAlso (sSerialName = sSerial) Then
                                    mesItem = ar_measItem(jIndex)
                                    bExistFlag = True
                                    Exit For
                                End If
                            Next
                        End If

                        'xControllerのchannels
                        Dim key As String = String.Format("{0}#{1}", sModel, sSerial)
                        ' Channel selections are looked up by model and serial joined with #, so
                        ' model XY with serial 123 uses the key XY#123.
                        Dim selectedChannelList As List(Of ChannelInfo) = mMainController.RTMainController.selectedChannels_model(key)
                        'xModel向けの設定を取得
                        Dim moduleOfModelType As Integer = SysDefine.GetModelModuleType(sModel)
                        ' A model that GetModelModuleType maps to -1, or one with no channel
                        ' selection, is skipped entirely.
                        If ((selectedChannelList IsNot Nothing) AndAlso (moduleOfModelType <> -1)) Then
                            '追加・更新対象の項目内容
                            Dim curItem As New Dictionary(Of String, Object)
                            '対象の機器の情報
                            For Each itm As Dictionary(Of String, Object) In mainListPI
                                ' When no productInfo entry has the same model and serial, curItem
                                ' stays an empty dictionary, and SetModuleSetting and
                                ' AddGENNECTXSSU_CombineList both return at once on it.
                                If (DirectCast(itm("model"), String) = sModel) AndAlso (DirectCast(itm("serial"), String) = sSerial) Then
                                    curItem = itm
                                    Exit For
                                End If
                            Next
                            '選択された項目に対して　実装
                            If (listOperation(index).IsChecked) Then
                                If (bExistFlag = False) Then
                                    'ModuleのComID,ModuleIDを取得する
                                    Dim new_comid As Integer = 1
                                    Dim ar_comItem() As Brilavel.SmartSite.MainObject.ClassComModule
                                    ar_comItem = SystemManager.GetModuleManager.GetAllComModule
                                    ' Finds the lowest ComID not yet in use: each hit bumps the
                                    ' candidate and restarts the scan. With ComIDs 1, 2 and 4
                                    ' present, 1 and then 2 are hit and 3 is chosen.
                                    Do While (True)
                                        For Each item As Brilavel.SmartSite.MainObject.ClassComModule In ar_comItem
                                            If item.ComID = new_comid Then
                                                new_comid += 1
                                                Continue Do
                                            End If
                                        Next
                                        Exit Do
                                    Loop

                                    ' New instruments are registered with module ID 1 in the
                                    ' channel-count model.
                                    Dim new_modid As Integer = 1
                                    ComID_ModelID = new_comid
                                    ModID = new_modid
                                    ' The channel-count model is set to the number of selected
                                    ' channels before SetModuleSetting and AddModule run.
                                    SystemManager.SetChCountModel(ComID_ModelID, ModID, selectedChannelList.Count)
                                    SetModuleSetting(curItem, selectedChannelList)
                                    'Module追加　この時Dataが右クリックメニューで表示されるもの
                                    Dim m As Brilavel.SmartSite.MainObject.ClassMeasModule = Nothing
                                    ' AddModule hands the new measurement module back through m; m
                                    ' stays Nothing when there is no route node or the type is not
                                    ' a measurement type, and then no combine entries are added.
                                    AddModule(moduleOfModelType, m)
                                    If Not m Is Nothing Then
                                        'GENNECTXSSU_CombineListにも追加する
                                        AddGENNECTXSSU_CombineList(curItem, selectedChannelList, m)
                                    End If
                                Else
                                    'GENNECTXSSU_Combineを更新するために必要なのでStorageで取る
                                    mController.GENNECTXSSU_Combine.GetComModID(sModel, sSerial, ComID_ModelID, ModID)
                                    ' The existing pair is reused, so the channel count and
                                    ' channel settings are rewritten under the same IDs before the
                                    ' module itself is rebuilt.
                                    SystemManager.SetChCountModel(ComID_ModelID, ModID, selectedChannelList.Count)
                                    SetModuleSetting(curItem, selectedChannelList)
                                    Dim s_com As Brilavel.SmartSite.MainObject.ClassComModule
                                    Dim ar_comItem() As Brilavel.SmartSite.MainObject.ClassComModule
                                    Dim s_meas As Brilavel.SmartSite.MainObject.ClassMeasModule

                                    Dim record As New Brilavel.SmartSite.MainObject.H2300.ClassRecord
                                    Dim LowPower As New Brilavel.SmartSite.MainObject.Module230x.ClassLowPower
                                    Dim _setting As Brilavel.SmartSite.MainObject.ModuleMeasMember.ClassMeasMemberSetting() = Nothing
                                    ar_comItem = SystemManager.GetModuleManager.GetAllComModule

                                    'COM選択
                                    For nCom As Integer = 0 To ar_comItem.Length - 1
                                        ' Only the communication module whose ComID equals the
                                        ' pair's is rebuilt, and the scan ends after the first one
                                        ' that has a measurement module at the pair's module ID.
                                        s_com = ar_comItem(nCom)
                                        'GENNECTXSSU_Combineで機器情報を取得して、Moduleを取得する
                                        '商品リストから取得しているが、現状リソース上の制約で商品リストには1CH機種と10CH機種の型式に対して10個の項目がある。
                                        '実装では10個のCHについて実装する必要がある。
                                        If s_com.ComID = ComID_ModelID Then

                                            s_meas = s_com.GetMeasModule(ModID)
                                            ' A communication module with the right ComID but no
                                            ' measurement module at ModID is passed over, and the
                                            ' scan goes on.
                                            If s_meas Is Nothing Then
                                                '20140917 GenUpdateModuleの時に、対象とするモジュールは検索対象から外す 
                                            Else
                                                Dim ms As ClassMeasMemberSetting() = Nothing
                                                ' The old module's settings are read out first
                                                ' because UpdateModule removes every measurement
                                                ' module under the communication module and adds a
                                                ' fresh one.
                                                ClassHelper.GetSetting(s_meas, record, LowPower, ms)

                                                Dim curMod As Brilavel.SmartSite.MainObject.ClassMeasModule = Nothing
                                                ' curMod receives the replacement module through the
                                                ' ByRef argument.
                                                UpdateModule(moduleOfModelType, s_com, curMod)

                                                ClassHelper.GetSetting(curMod, record, LowPower, _setting)
                                                ' The module comment comes from the measurement
                                                ' module matched earlier in this pass.
                                                LowPower.Comment = mesItem.ModuleComment
                                                'Updateするのは、CH情報だけ
                                                If (curMod.MeasMember.Length > 0) AndAlso (ms IsNot Nothing) Then
                                                    If (_setting IsNot Nothing) Then
                                                        ' Comment, alarm enable and alarm limits carry over
                                                        ' only for members whose Name is the same in the old
                                                        ' and new settings; other members keep what
                                                        ' GetSetting read from the new module.
                                                        For i As Integer = 0 To _setting.Length - 1
                                                            For j As Integer = 0 To ms.Length - 1
                                                                If (_setting(i).Name = ms(j).Name) Then
                                                                    _setting(i).Comment = ms(j).Comment
                                                                    _setting(i).Alarm.Enabled = ms(j).Alarm.Enabled
                                                                    _setting(i).Alarm.HiValue = ms(j).Alarm.HiValue
                                                                    _setting(i).Alarm.LoValue = ms(j).Alarm.LoValue
                                                                End If
                                                            Next
                                                        Next
                                                    End If
                                                    ' Writing back with curMod.ModuleID applies the
                                                    ' merged values to the replacement module.
                                                    ClassHelper.SetSetting(curMod, record, LowPower, _setting, curMod.ModuleID)
                                                End If

                                                ' A missing replacement ends the scan without
                                                ' touching the combine lists; otherwise the old
                                                ' entries for its pair are cleared because
                                                ' AddGENNECTXSSU_CombineList only appends.
                                                If curMod Is Nothing Then
                                                    Exit For
                                                Else
                                                    'GENNECTXSSU_Combineを更新するので、addModuleより先に削除する
                                                    ClearGENNECTXSSU_CombineList(curMod.ComID, curMod.ModuleID)
                                                    'GENNECTXSSU_CombineListにも追加する
                                                    AddGENNECTXSSU_CombineList(curItem, selectedChannelList, curMod)
                                                End If
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        End If
    End Sub

#Region "ChCount Model"
    Public Sub GetChCount_ComIDModID(ByVal _ComID As Integer, ByVal _ModID As Integer)
        Dim Model As String = String.Empty
        Dim Serial As String = String.Empty
        mMainController.RTMainController.GENNECTXSSU_Combine.GetModelSerial(_ComID, _ModID, Model, Serial)
    End Sub

#End Region

#Region "ModuleControl"
    'モジュールを追加する
    Private Function AddModule( _
                               ByVal ModuleType As Integer, _
                               ByRef _module As Brilavel.SmartSite.MainObject.ClassMeasModule) As Boolean
        '選択されている項目が取得できない場合、処理は実行されない
        Dim node As TreeNode = SystemManager.GetModuleManager.GetRouteTreeNode
        ' Without a route node nothing is created and False is returned; in every other case the
        ' result is True, even when the type is not a measurement type and _module is left as it
        ' was.
        If node Is Nothing Then Return False

        Dim curModule As Brilavel.SmartSite.MainObject.SysDefine.IModule = Nothing
        Dim curModuleMeas As Brilavel.SmartSite.MainObject.ClassMeasModule = Nothing

        '測定系モジュールの場合の追加
        If Brilavel.SmartSite.MainObject.SysDefine.IsModuleTypeMeas(ModuleType) = True Then
            Dim newComModule As Brilavel.SmartSite.MainObject.ClassComModule
            ' A new communication module is created under the route node, then the tree node that
            ' represents it is looked up so the measurement module is added beneath it.
            newComModule = Me.SystemManager.GetModuleManager.AddModuleCom(17, node)
            node = Brilavel.SmartSite.MainObject.SysDefine.SearchTreeNode(node, newComModule)
            curModuleMeas = Me.SystemManager.GetModuleManager.AddModuleMeas(ModuleType, node)
            curModule = curModuleMeas
        End If

        If Not (curModule Is Nothing) Then
            ' Marks the setting as edited through fEdit.
            SetDoEdit()
            _module = curModuleMeas
        End If

        Return True
    End Function

    'モジュールを更新する
    Private Function UpdateModule( _
                               ByVal ModuleType As Integer, _
                               ByVal _comModule As ClassComModule, _
                               ByRef _module As Brilavel.SmartSite.MainObject.ClassMeasModule) As Boolean
        '選択されている項目が取得できない場合、処理は実行されない
        Dim node As TreeNode = SystemManager.GetModuleManager.GetRouteTreeNode
        ' Same contract as AddModule: False only when there is no route node, otherwise True, with
        ' _module set only for a measurement type.
        If node Is Nothing Then Return False

        Dim curModule As Brilavel.SmartSite.MainObject.SysDefine.IModule = Nothing
        Dim curModuleMeas As Brilavel.SmartSite.MainObject.ClassMeasModule = Nothing

        '測定系モジュールの場合の追加
        If Brilavel.SmartSite.MainObject.SysDefine.IsModuleTypeMeas(ModuleType) = True Then
            ' Every measurement module of the communication module is removed and its child tree
            ' nodes are cleared before one module of ModuleType is added. The returned module is
            ' therefore a new object with its own settings, which is why UpdateModuleSetting
            ' copies channel settings across.
            node = Brilavel.SmartSite.MainObject.SysDefine.SearchTreeNode(node, _comModule)
            Dim meass As Brilavel.SmartSite.MainObject.ClassMeasModule() = _comModule.GetAllMeasModule()
            For Each mea As Brilavel.SmartSite.MainObject.ClassMeasModule In meass
                Me.SystemManager.GetModuleManager.RemoveMeasModule(mea)
            Next
            node.Nodes.Clear()
            curModuleMeas = Me.SystemManager.GetModuleManager.AddModuleMeas(ModuleType, node)
            curModule = curModuleMeas
        End If

        If Not (curModule Is Nothing) Then
            SetDoEdit()
            _module = curModuleMeas
        End If

        Return True
    End Function
    'LANにより新しいMeasModuleが作成されたら、
    'SSUに元あったのChannelの設定を消して新しいMeasModuleを登録する
    Public Sub SetModuleSetting(_item As Dictionary(Of String, Object), _selectedChannel As List(Of ChannelInfo))
        ' _item must carry company, model, serial, version, connection and commonConfiguration; a
        ' missing key throws from the Dictionary indexer and a value of the wrong type throws from
        ' DirectCast.
        If _item Is Nothing OrElse _item.Count <= 0 Then Exit Sub

        '指定モジュールのチャネル定義を取得する
        Dim ProductList As New BRILAVEL.GENNECT.Communication.ProductList
        Dim company As String = DirectCast(_item("company"), String)
        Dim model As String = DirectCast(_item("model"), String)
        Dim serial As String = DirectCast(_item("serial"), String)
        Dim version As String = DirectCast(_item("version"), String)
        Dim connection As BRILAVEL.GENNECT.Communication.ConnectionLan = DirectCast(_item("connection"), BRILAVEL.GENNECT.Communication.ConnectionLan)
        ' commonConfiguration is the dictionary object held inside _item, so writing channels into
        ' it also changes the productInfo entry that the controller holds.
        Dim commonConfiguration As Dictionary(Of String, Object) = DirectCast(_item("commonConfiguration"), Dictionary(Of String, Object))
        'selectedChannelsがcommonConfigurationのchannelsへ引継ぎを行う
        '↓のmoduleSetting.channelsはDictionary(Of String,Object)を要求してくる為
        'selectedChannelsの内容はIDと名称のみ抽出しDictionaryに変換。
        If _selectedChannel Is Nothing Then
            commonConfiguration("channels") = New Dictionary(Of String, Object)
        Else
            ' Channels become an Id-to-Name map; ToDictionary throws if two selected channels
            ' share an Id.
            commonConfiguration("channels") = _selectedChannel?.ToDictionary(Function(c) c.Id, Function(c) c.Name)
        End If

        ProductList.AddProduct(company, model, serial, version, connection, commonConfiguration)
        'モジュールの設定情報から測定器から単位を取得する
        Dim agenchanel As Boolean = False
        Dim chindex As New List(Of String)
        Dim chname As New List(Of String)
        Dim unit As New List(Of String)
        ' Exactly one product was added, so it is read back as item 0, and its communication is
        ' started before the unit queries.
        Dim product As BRILAVEL.GENNECT.Communication.ProductBase = ProductList.Products.Item(0)
        product.StartupCommnication()
        Try
            ' chindex, chname and unit stay the same length: the Id and Name are added before the
            ' inner Try, and every path inside it adds exactly one unit, an empty string on
            ' failure.
            For iIndex As Integer = 0 To _selectedChannel.Count - 1
                chindex.Add(_selectedChannel(iIndex).Id)
                chname.Add(_selectedChannel(iIndex).Name)
                Try
                    ' After the first channel whose PrepareGetUnit ends with a non-Normal status,
                    ' agenchanel stays True and every later channel gets an empty unit without
                    ' further communication. For example, a failure on the second of four channels
                    ' leaves a unit only for the first.
                    If agenchanel Then
                        unit.Add("")
                        Continue For
                    End If
                    product.PrepareGetUnit(_selectedChannel(iIndex).Id)
                    If (product.EndStatus <> BRILAVEL.GENNECT.Communication.HTcpClient.EndStatus.Normal) Then
                        agenchanel = True
                        unit.Add("")
                        Continue For
                    End If
                    unit.Add(product.GetDefaultUnit_Monitoring(_selectedChannel(iIndex).Id))
                Catch ex As Exception
                    unit.Add("")
                End Try
            Next

        Catch ex As Exception
        Finally
            Try
                ' The product is closed in Finally whether the loop finished or threw, and an
                ' error while closing is swallowed.
                product.Close()
            Catch ex As Exception

            End Try
        End Try

        Dim dic_unit As New Dictionary(Of String, String)
        ' dic_unit maps channel Id to the unit the existing module already shows for this model
        ' and serial, read through the combine entries before UpdateModuleSetting clears them; any
        ' missing link along the chain gives an empty string.
        For Each item As MonitoringLibrary.XAccess.MeasItemCombineTable In mMainController.RTMainController.GENNECTXSSU_Combine.MeasItemCombineList
            ' The match needs the same model and serial, so model "AB" does not match an entry
            ' for "ABC".
            If (item.Model = model) AndAlso (item.Serial = serial) Then
                dic_unit(item.ChId) = If(SystemManager?.GetMeasModule(item.ComID, item.ModID)?.MeasMember(item.MeasMemberIndex)?.UnitWithoutExp, String.Empty)
            End If
        Next

        ' The earlier units in dic_unit and the newly read Id, name and unit lists go to
        ' SetModuleChannel together, selected by model and serial.
        SystemManager.SetModuleChannel(dic_unit, model, serial, chindex, chname, unit)

    End Sub

    'GENNECTXSSU_Combineに追加する
    Public Sub AddGENNECTXSSU_CombineList(_item As Dictionary(Of String, Object),
                                          _selectedChannel As List(Of ChannelInfo),
                                          _im As ClassMeasModule)

        ' Returns at once on an empty item. One MeasurementCombineTable links model and serial to
        ' the module's ComID and ModuleID, and one MeasItemCombineTable per selected channel adds
        ' the channel Id and its position.
        If _item Is Nothing OrElse _item.Count <= 0 Then Exit Sub
        '指定モジュールのチャネル定義を取得する
        Dim Model As String = DirectCast(_item("model"), String)
        Dim Serial As String = DirectCast(_item("serial"), String)
        '追加
        Dim mct As New MeasurementCombineTable
        mct.ComID = _im.ComID
        mct.ModID = _im.ModuleID
        mct.Model = Model
        mct.Serial = Serial
        ' Hash codes are taken over the same #-joined text used as keys elsewhere: model#serial
        ' here and model#serial#channel for each item.
        mct.ModelSerialHashCode = String.Format("{0}#{1}", Model, Serial).GetHashCode
        ' Entries are only appended; when a module is rebuilt the caller clears its pair first, or
        ' a second set for the same ComID and ModID would be added.
        mMainController.RTMainController.GENNECTXSSU_Combine.MeasurementCombineList.Add(mct)

        For i As Integer = 0 To _selectedChannel.Count - 1
            Dim mict As New MeasItemCombineTable
            mict.ComID = _im.ComID
            mict.ModID = _im.ModuleID
            ' MeasMemberIndex is the channel's position in the selection list, so the first
            ' selected channel maps to member 0; SetModuleSetting reads MeasMember at this index
            ' to find units.
            mict.MeasMemberIndex = i
            mict.Model = Model
            mict.Serial = Serial
            mict.ChId = _selectedChannel(i).Id
            mict.ModelSerialChIdHashCode = String.Format("{0}#{1}#{2}", Model, Serial, _selectedChannel(i).Id).GetHashCode
            mMainController.RTMainController.GENNECTXSSU_Combine.MeasItemCombineList.Add(mict)
        Next

    End Sub
    ''' <summary>
    ''' Each list is cleared only when it exists, so a list that was never created stays Nothing.
    ''' </summary>
    Private Sub ClearAllGENNECTXSSU_CombineList()
        If Not (mMainController.RTMainController.GENNECTXSSU_Combine.MeasurementCombineList Is Nothing) Then
            mMainController.RTMainController.GENNECTXSSU_Combine.MeasurementCombineList.Clear()
        End If
        If Not (mMainController.RTMainController.GENNECTXSSU_Combine.MeasItemCombineList Is Nothing) Then
            mMainController.RTMainController.GENNECTXSSU_Combine.MeasItemCombineList.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Removes the entries for one ComID and module ID pair from both lists, again only where a
    ''' list exists.
    ''' </summary>
    Private Sub ClearGENNECTXSSU_CombineList(_ComID As Integer, _ModID As Integer)
        If Not (mMainController.RTMainController.GENNECTXSSU_Combine.MeasurementCombineList Is Nothing) Then
            mMainController.RTMainController.GENNECTXSSU_Combine.RemoveMeasurementCombineTable(_ComID, _ModID)
        End If
        If Not (mMainController.RTMainController.GENNECTXSSU_Combine.MeasItemCombineList Is Nothing) Then
            mMainController.RTMainController.GENNECTXSSU_Combine.RemoveMeasItemCombineTable(_ComID, _ModID)
        End If
    End Sub

    'モジュールを削除する
    Private Function RemoveModule() As Boolean


    End Function

#End Region

#Region "ModuleSetting State"
    ''' <summary>
    ''' fEdit records whether a module was added or rebuilt; AddModule and UpdateModule set it
    ''' through SetDoEdit, and InitDoEdit resets it.
    ''' </summary>
    Private Sub InitDoEdit()
        fEdit = False
    End Sub
    Private Sub SetDoEdit()
        fEdit = True
    End Sub
    Private Function GetDoEdit() As Boolean
        Return fEdit
    End Function
#End Region

#Region "MVC"
    ''' <summary>
    ''' コントローラー追加
    ''' </summary>
    ''' <param name="controller"></param>
    ''' <remarks></remarks>
    Public Sub AddController(ByVal controller As IController)

        ' Only a MainViewController is accepted here; any other controller throws
        ' InvalidCastException, unlike IView_AddController, which ignores unknown types.
        If Not (TypeOf controller Is MonitoringLibrary.XController.MainViewController) Then
            Throw New InvalidCastException("Only MainViewController is required as IController initiation.")
        End If

        mMainController = DirectCast(controller, MonitoringLibrary.XController.MainViewController)

    End Sub
    ''' <summary>
    ''' Through the IView interface either controller type can be attached, so calling it once with
    ''' each sets both mMainController and mController; other types are ignored without error.
    ''' </summary>
    Private Sub IView_AddController(controller As IController) Implements IView.AddController

        If TypeOf controller Is MonitoringLibrary.XController.MainViewController Then
            mMainController = DirectCast(controller, MonitoringLibrary.XController.MainViewController)
        End If
        If TypeOf controller Is MonitoringLibrary.XController.RealTimeLoggingMainController Then
            mController = DirectCast(controller, MonitoringLibrary.XController.RealTimeLoggingMainController)
        End If

    End Sub

#End Region

#Region "Monitor control"
    'モニタリングに関するイベントを追加
    Private Sub InitMonitor()
        ' AlarmModeChanged is routed to MonitorStopped below, so the monitor button text follows
        ' the alarm-watch mode.
        AddHandler SystemManager.MonitorStarted, AddressOf MonitorStarted
        AddHandler SystemManager.MonitorStopped, AddressOf MonitorStopped
        AddHandler SystemManager.AlarmModeChanged, AddressOf AlarmModeChanged

    End Sub

    'Monitor Start/Stop Action
    Public Sub ActionMonitor()
        ' Starting is refused while controls are disabled or while the visible monitor list holds
        ' more than 32 items; a hidden list or one not yet created does not block the start.
        If SystemManager.IsMonitoring = False Then

            If AllControlDisable = True Then Return

            If (Not fMonitorList Is Nothing) AndAlso fMonitorList.Visible = True Then
                If fMonitorList.GetMonitorItemCount > 32 Then
                    '測定する項目数が規定値を超えている場合には、測定を開始しない
                    MsgBox(My.Resources.FormMDI_Res.Res_CloseMonitorListBeforeMonitor & vbCrLf & String.Format(My.Resources.FormMDI_Res.Res_ReduceMeasItemsWithCount, 32))
                    Return
                End If
            End If
            'Monitor開始
            Dim _cp As New Dictionary(Of String, Object)
            ' The setting command receives this form, the product information and the selected
            ' channels in one dictionary and reports failure by setting result to False, which
            ' aborts the start before any handler is added.
            _cp("systemManager") = Me
            _cp("result") = True
            _cp("productInfo") = mMainController.RTMainController.productInfo
            _cp("channels") = mMainController.RTMainController.selectedChannels

            mMainController.Execute(mMainController.CommandSettingMonitor, _cp, Nothing)

            If Not CBool(_cp("result")) Then
                Exit Sub
            End If

            AddMonitorEventHandler()
            ' The alarm watch uses the controller interval when IntervalMs is positive and the
            ' buffer's own Interval otherwise; without a monitor buffer no alarm watch starts.
            If mMonitorBuffer IsNot Nothing Then mMonitorBuffer.StartWatchAlarm(If(mController.IntervalMs > 0, mController.GetInterval(), mMonitorBuffer.Interval), 8, 0)
            SystemManager.StartMonitor()

        Else
            ' ClosingProc returning False cancels the stop and leaves monitoring running.
            If (mController.ClosingProc() = False) Then
                Exit Sub
            End If
            ' The button stays disabled while stopping and is enabled again by the MonitorStopped
            ' call below.
            ToolBar1.Buttons("BUTTON_MON").Enabled = False
            SystemManager.StopMonitor()
            If mMonitorBuffer IsNot Nothing Then mMonitorBuffer.StopWatchAlarm()
            mMainController.Execute(mMainController.CommandStopMonitor, New Dictionary(Of String, Object), Nothing)
            '20140930 モニタリング処理の中でエラー発生時に呼ばれる処理
            RemoveMonitorEventHandler()
            ' MonitorStopped is called directly to restore the toolbar after the handlers are
            ' removed, and the monitoring flag is then cleared explicitly.
            MonitorStopped(SystemManager)
            SystemManager._IsMonitoring = False

        End If
    End Sub

#End Region

#Region "MVC"
    Private Sub InitializeMVC()
        Dim factory As New FactoryMainView()
        factory.Initialize(Me)
    End Sub

    ''' <summary>
    ''' Without an IPC receiver neither the dispatcher nor mMonitorBuffer is created here, which is
    ''' why every buffer call in this file checks for Nothing. The dispatcher and its id are built
    ''' first because the buffer takes both.
    ''' </summary>
    Private Sub InitializeGennectIpcService()

        'ガード
        If GennectGlobalVariable.IpcGuidReceiver Is Nothing Then Return
        'IPC Guid電文送受中継サービスへの依頼に使用するserviceIdの登録
        mDispatcherId = New IpcGuidDispatcher(GennectGlobalVariable.AppFriendlyName)
        'IPC Guid電文送受中継サービスの起動
        mDispatcher = New Dispatcher(GennectGlobalVariable.AppFriendlyName, GennectGlobalVariable.IpcGuidReceiver)
        mDispatcher.Start()
        mMonitorBuffer = New ClassFuncMonitorBuffer(GennectGlobalVariable.DataRootDir, GennectGlobalVariable.AppFriendlyName, mDispatcher, mDispatcherId)
    End Sub

    Private Sub InitializeRTLoggingController(ByRef mainController As MonitoringLibrary.XController.MainViewController)
        '以下はRTLoggingのcontollerである
        Dim factory As New FactoryRealTimeLogging
        factory.Initialize(Me, mainController)
    End Sub


    Private Delegate Sub QmeasCompletedDelegate(ByVal _parameter As Dictionary(Of String, Object))

    ''' <summary>
    ''' Invoke runs the handler on the thread that owns the form and blocks the caller until it
    ''' finishes.
    ''' </summary>
    Private Sub Monitor_QmeasCompleted(ByVal _parameter As Dictionary(Of String, Object))
        Me.Invoke(New QmeasCompletedDelegate(AddressOf QmeasCompletedInternal), _parameter)
    End Sub

    Private Sub QmeasCompletedInternal(ByVal _parameter As Dictionary(Of String, Object))
        ' The buffer gets the raw event data before the check for communication modules, so
        ' buffering goes on even when no module exists.
        Dim listM As List(Of Dictionary(Of String, Object)) = DirectCast(_parameter("QmeasCompletedEventArgs"), BRILAVEL.GENNECT.Communication.QmeasCompletedEventArgs).Qmeas
        If mMonitorBuffer IsNot Nothing Then mMonitorBuffer.AddBuffer(DirectCast(_parameter("QmeasCompletedEventArgs"), BRILAVEL.GENNECT.Communication.QmeasCompletedEventArgs), mController.GetTimeResolution())


        'SystemManagerのmodel,serial,chは全部modID.chIndexは決まり
        'PCのモジュール情報のリストから　con、mod、chを取得してSystemManagerの二次元配列から必要な値を取って方に戻す
        'データが取れないなどのエラーは後段で対応するためここで特に制御せず
        If (SystemManager.GetAllComModule Is Nothing) OrElse (SystemManager.GetAllComModule.Length = 0) Then
            Exit Sub
        End If

        If Not (listM Is Nothing) Then

            ' Each measurement's sensor dictionary gives model, serial and ch, which the combine
            ' tables turn into ComID, ModID and ChIndex written back into the same dictionary; -1
            ' is the value each of these holds when passed to the lookup.
            For index As Integer = 0 To listM.Count - 1
                Dim sens As Dictionary(Of String, String) = DirectCast(listM(index)("sensor"), Dictionary(Of String, String))
                Dim model As String = sens("model")
                Dim serial As String = sens("serial")
                Dim sch As String = sens("ch")
                Dim ComID As Integer = -1
                Dim ModID As Integer = -1
                Dim ChIndex As Integer = -1
                mMainController.RTMainController.GENNECTXSSU_Combine.GetComModIDChIndex(model, serial, sch, ComID, ModID, ChIndex)
                listM(index)("ComID") = ComID
                listM(index)("ModID") = ModID
                listM(index)("ChIndex") = ChIndex
            Next

            '測定データにComID,MODID情報を付加
            '現状測定値データが1CHTrigger times以外の機種はDeltaの手配情報に該当無いため適当に全部の機種に対してParseする（そのうち廃止する）
            For i1 As Integer = 0 To SystemManager.GetAllComModule.Length - 1
                ' Every communication module receives the whole tagged list, not only the entries
                ' whose ComID matches its own.
                Dim ComID As Integer = SystemManager.GetAllComModule(i1).ComID
                SystemManager.GetComModule(ComID).MonitorSetValue(listM, 1)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Switches the monitor button to its stop state, worded by the alarm-watch mode, and disables
    ''' the map and check buttons while monitoring runs; SetToolBar then applies the recording
    ''' state.
    ''' </summary>
    Private Sub MonitorStarted(ByVal sender As Brilavel.SmartSite.MainObject.ClassSystemManager)
        With ToolBar1.Buttons("BUTTON_MON")
            .ImageIndex = 8
            If sender.IsIntAlarmWatchMode = True Then
                .Text = My.Resources.FormMDI_Res.Res_AlarmWatchStop '★チェック「アラームウォッチを中止」
            Else
                .Text = My.Resources.FormMDI_Res.Res_MonitorStop
            End If
            MenuMonitorStart.Text = .Text
        End With
        With ToolBar1
            .Buttons("BUTTON_MAP").Enabled = False
            .Buttons("BUTTON_CHECK").Enabled = False
        End With

        SetToolBar(SystemManager.IsRecording())

    End Sub

    ''' <summary>
    ''' Restores the start state, enables the monitor button that ActionMonitor disabled, and
    ''' enables the map and check buttons again; AlarmModeChanged reuses this to refresh the wording
    ''' when the alarm mode changes.
    ''' </summary>
    Private Sub MonitorStopped(ByVal sender As Brilavel.SmartSite.MainObject.ClassSystemManager)
        With ToolBar1.Buttons("BUTTON_MON")
            .ImageIndex = 3
            If SystemManager.IsIntAlarmWatchMode = True Then
                .Text = My.Resources.FormMDI_Res.Res_AlarmWatchStart2 '★チェック「アラームウォッチを開始」
                MenuMonitorStart.Text = .Text
            Else
                .Text = My.Resources.FormMDI_Res.Res_MON
                MenuMonitorStart.Text = My.Resources.FormMDI_Res.Res_MonitorStart
            End If
            .Enabled = True
        End With
        With ToolBar1
            .Buttons("BUTTON_MAP").Enabled = True
            .Buttons("BUTTON_CHECK").Enabled = True
        End With

        SetToolBar(SystemManager.IsRecording())

    End Sub
    Public Sub AlarmModeChanged(sender As ClassSystemManager)
        MonitorStopped(sender)

    End Sub
    'Monitor List Open/Close Action
    Private Sub ActionMonitorList()
        ' Does nothing until the monitor list form exists.
        If fMonitorList Is Nothing Then Exit Sub

        Dim nItems As Integer = fMonitorList.GetMonitorItemCount

        ' Showing a hidden list with more than 32 items is refused while monitoring; with 40 items
        ' the message shows 40 and the limit 32. Hiding is never refused.
        If nItems > 32 And
            SystemManager.IsMonitoring() = True And
            fMonitorList.Visible = False Then
            MsgBox(String.Format(My.Resources.FormMDI_Res.Res_TooManyMeasItemsWithCount, nItems) & vbCrLf & _
                String.Format(My.Resources.FormMDI_Res.Res_ReduceMeasItemsInstructionWithCount, 32))
            ' The toolbar button is set back to the list's actual visibility, so it does not show
            ' a list that stayed hidden as open.
            ToolBar1.Buttons("BUTTON_MONLIST").Pushed = fMonitorList.Visible
            Exit Sub
        End If

        fMonitorList.Visible = Not fMonitorList.Visible
    End Sub
    Private Sub MonitorList_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Keeps the toolbar button's pushed state equal to the list's visibility whichever way it
        ' changed.
        ToolBar1.Buttons("BUTTON_MONLIST").Pushed = fMonitorList.Visible
    End Sub

    Private Sub AlarmOccured(ByVal sender As Brilavel.SmartSite.MainObject.ClassAlarmManager, _
                            ByVal AlarmList() As Brilavel.SmartSite.MainObject.ClassAlarmData)
        ' Alarms reach the monitor buffer only when the buffer was created.
        If mMonitorBuffer IsNot Nothing Then mMonitorBuffer.TriggerBuffer(AlarmList)
    End Sub
    Private Sub ActionRecord()
        If AllControlDisable = True Then Return
        ' Before starting, at least one measurement module must report a nonzero
        ' RecMemberCount(-1); when recording is already running the dialog opens without this
        ' check.
        If SystemManager.IsRecording = False Then
            '一つでもデータがRecording対象になっているかを調べる
            Dim bExist As Boolean = False
            For Each mItem As Brilavel.SmartSite.MainObject.ClassMeasModule In SystemManager.GetAllMeasModule
                If mItem.RecMemberCount(-1) <> 0 Then
                    bExist = True
                    Exit For
                End If
            Next
            'Recordingの対象なし
            If bExist = False Then
                MsgBox(My.Resources.FormMDI_Res.Res_SelectItem, MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If

        ' The start/stop dialog is shown modally and disposed before SetAllControlProperty
        ' refreshes the controls.
        Dim fss As New FormStartStop(SystemManager)
        fss.ShowDialog()
        fss.Dispose()
        SetAllControlProperty()

    End Sub

    Private Sub ActionCollect()
        SystemManager.GetRecordManager.DataCollect(False)
    End Sub

#End Region

End Class
