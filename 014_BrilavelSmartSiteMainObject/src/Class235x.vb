' Represents a communication module that sits in a device tree, either attached directly to the PC
' or nested under other communication modules. Load builds the module's settings from saved data
' or from defaults, registers its child measurement modules and hands the module to the driver
' manager. InitSetting works out where the module sits in the tree and fills in the fields that
' depend on that position. A nested module copies radio and LAN settings from the top module
' (PcMaster) and listens for PcMasterSettingChanged from it so those settings stay in step. The
' MapEditor_ members and the shared MapCheck functions compare and validate settings while the
' tree is being edited, and SaveFile writes everything back through the manager.
Option Strict On
Option Explicit On

Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Lib.PP
Imports System.Windows.Forms
Imports System.Runtime.InteropServices


Partial Public Class Class235x
    Inherits ClassComModule
    Implements H2300.I2300ComModule


    '**************************************************************************
    '**							パブリックイベント宣言							**
    '**************************************************************************
    '通信設定変更イベント
    Private Event PcMasterSettingChanged(ByVal sender As Class235x)
    ''' <summary>
    ''' Raised with an id by code that uses this class; nothing in this class raises it.
    ''' </summary>
    Public Event WaveCollected(ByVal id As Integer)


    '**************************************************************************
    '**								メンバー変数								**
    '**************************************************************************
    Protected BackupSetting As Module235x.ClassComSetting '用途：MapEditor
    ''' <summary>
    ''' Snapshot of ComSetting taken in MapEditor_Init and cleared in MapEditor_Close. While it is
    ''' Nothing, MapEditor_IsNewModule reports the module as new.
    ''' </summary>
    Protected BackupComParameter As Module235x.Class2300ComParameter	'用途：MapEditor
    ''' <summary>
    ''' Live communication settings. SetSetting replaces it with a clone and GetSetting returns a
    ''' clone, so outside code never holds this instance.
    ''' </summary>
    Protected ComSetting As New Module235x.ClassComSetting
    Protected Identity As New H2300.ClassModuleIdentity
    Protected MailSetting As New Module235x.ClassMailSetting
    Protected MailMemberList As New List(Of Module235x.ClassMailMemberSetting)
    ''' <summary>
    ''' The top communication module of the chain when this module is nested, and Nothing when it is
    ''' attached directly. InitSetting sets it and subscribes to its PcMasterSettingChanged event,
    ''' and DisposeFunc undoes both.
    ''' </summary>
    Protected PcMaster As Class235x = Nothing         'PCマスタがセット
    Protected SyncObjGetMemory As Object = New Object
    Protected SyncObjAlarm As Object = New Object
    Protected SyncObjWaveCollect As Object = New Object
    ''' <summary>
    ''' Set to True at the end of Load and exposed read-only through flagWaveCollectEnable.
    ''' </summary>
    Protected fWaveCollectEnable As Boolean

    '**************************************************************************
    '**							プロパティメソッド宣言							**
    '**************************************************************************
    Public ReadOnly Property flagWaveCollectEnable() As Boolean
        Get
            Return fWaveCollectEnable
        End Get
    End Property


    '**************************************************************************
    '**								コンストラクタ								**
    '**************************************************************************
    Public Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ComID As Integer)
        MyBase.New(Manager, ModuleType, ComID)
    End Sub


    '**************************************************************************
    '**							パブリックメソッド宣言							**
    '**************************************************************************
    ' * 関数名：Load
    ' * 引数  ：ByVal Nodeは追加するノードオブジェクト
    ' * 　    　ByVal fNewCreateは、
    ' * 　    　新規にノード追加なのかどうか、新規の場合はTrueでそうでない場合はFalse
    ' * 戻り値：なし
    ' * 機能　：オブジェクトをロードし、機器用に追加する
    Public Overrides Sub Load(ByVal Node As TreeNode, ByVal fNewCreate As Boolean)
        ' Each index i is child slot i + 1 and its value is the module type, with -1 meaning the
        ' slot is empty. If this stays Nothing, no child modules are added.
        Dim ModuleIDList() As Integer = Nothing
        Dim ComFileName As String = SystemManager.GetModuleSettingPath(True)

        MyNode = Node
        ' Defaults are always filled in first, including the default comment. When saved data
        ' exists, the loaded ComSetting then replaces them.
        InitSetting(MyNode, ComSetting, True)
        If fNewCreate Then
            ' Called without arguments for a new module. The XML branch gets the list from the
            ' saved MeasModuleType array instead.
            ModuleIDList = MakeModuleIDList()
            InitMailAdrList()
            Try
                ' If the system monitor setting cannot be read, the exception is swallowed and the
                ' interval keeps its default.
                CommonSetting.MonitorInterval = SystemManager.MonitorSetting.MonitorInterval
            Catch ex As Exception
            End Try
        Else
            If MyManager.IsExistXmlSettingFile(Me) Then
                ' Only sections present in the file replace the current values. ComSetting and the
                ' module type array are always replaced.
                LoadFile(CommonSetting, ComSetting, ModuleIDList, Identity, MailSetting, MailMemberList, FtpSetting, Rec2354Setting, Demand2354Setting)
                InitMailAdrList()
            Else
                Dim VB6Com As New Module235x.Class2300ComParameter
                Dim VB6CommonSetting As New DLLDeclare.ClassVB6ComSetting
                ' With no XML setting file, the settings are read from the module setting file
                ' through the DLL, keyed by ComID.
                DLLDeclare.ReadStructFromDLL(ComFileName, ComID, VB6Com, VB6CommonSetting)
                ToComSetting(VB6Com, VB6CommonSetting, ComSetting)
                ModuleIDList = MakeModuleIDList(VB6Com.module_list)
                ' Run again with fNewCreate False after conversion. This redoes the tree-derived
                ' fields (nesting, PcMaster, copied radio and LAN settings) without resetting
                ' defaults such as the timeout or retry count.
                InitSetting(MyNode, ComSetting, False)
                If ModuleType = 9 Then
                    InitMailAdrListVB6()
                    ReadMailSettingFileVB6()
                End If
            End If
        End If
        fWaveCollectEnable = True

        '子機を登録する
        Dim i As Integer
        If ModuleIDList IsNot Nothing Then
            ' Each slot that is not -1 becomes a child. For example, {7, -1, 9} adds type 7 as ID
            ' 1 and type 9 as ID 3.
            For i = 0 To ModuleIDList.GetUpperBound(0)
                If Not ModuleIDList(i) = -1 Then
                    AddMeasModule(ModuleIDList(i), i + 1, False)
                End If
            Next
        End If

        'ドライバマネージャに登録する
        If Not SystemManager.InMapEditor Then
            Dim DrManager As CommDriver.ClassDriverManager = SystemManager.GetDriverManager
            If DrManager IsNot Nothing Then
                ' Driver registration happens only at run time. In the map editor the module is
                ' configured but never talks to hardware.
                DrManager.EntryCommModule(Me, SystemManager.WanMode)
            End If
        End If

        If ComSetting.VersionCheck Then
            ' When the loaded setting asks for a version check, the settings are written straight
            ' back in the current format.
            SaveFile()
        End If
    End Sub

    ' * 関数名：DisposeFunc
    ' * 引数  ：なし
    ' * 戻り値：なし
    ' * 機能：解放時に継承先で処理を呼ぶ
    Protected Overrides Sub DisposeFunc()
        If PcMaster IsNot Nothing Then
            ' The handler must be removed before the reference is dropped. Otherwise the master's
            ' event would keep this module reachable and keep calling it after disposal.
            RemoveHandler PcMaster.PcMasterSettingChanged, AddressOf PcMaster_SettingChanged
            PcMaster = Nothing
        End If
    End Sub

    ' * 関数名：RemoveFunc
    ' * 引数  ：なし
    ' * 戻り値：なし
    ' * 機能：機器削除時に継承先で処理を呼ぶ
    Protected Overrides Sub RemoveFunc()
        'ドライバリストから削除する
        If Not SystemManager.InMapEditor Then
            Dim DrManager As CommDriver.ClassDriverManager = SystemManager.GetDriverManager
            If DrManager IsNot Nothing Then
                DrManager.RemoveEntryCommModule(Me)
            End If
        End If
    End Sub


    '**************************************************************************
    '**                          パブリック変数、関数宣言						**
    '**************************************************************************

    Public Overrides ReadOnly Property ModuleComment() As String
        Get
            Return ComSetting.Comment
        End Get
    End Property


    ''' <summary>
    ''' Returns 0 until an identity has been recorded through WriteVersion or loaded with
    ''' DataEnabled set.
    ''' </summary>
    Public ReadOnly Property Version() As Integer
        Get
            If Identity.DataEnabled Then
                Return Identity.Version
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Marks the identity as valid and saves at once, so the version survives a restart.
    ''' </summary>
    Public Sub WriteVersion(ByVal Ver As Integer)
        Identity.Version = Ver
        Identity.DataEnabled = True

        SaveFile()
    End Sub


    ''' <summary>
    ''' Values of 900 or more are lowered by 700 before the threshold test. For example, 950 becomes
    ''' 250 and passes, 242 fails, and an unknown version (0) fails.
    ''' </summary>
    Public ReadOnly Property IsEnabledVersionSmtpAuthAndSendDataMail() As Boolean
        Get
            Dim Ver As Integer = Version
            If Ver >= 900 Then
                Ver -= 700
            End If

            Return Ver >= 243
        End Get
    End Property

    ''' <summary>
    ''' Gives 0 unless the device is serial (CommDevice 0). GetNotUseComPortNo and MapCheckComPort
    ''' treat 0 as "no COM port".
    ''' </summary>
    Public ReadOnly Property ComPortNo() As Integer
        Get
            If ComSetting.CommDevice = 0 Then
                Return ComSetting.ComPortNo
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gives an empty string unless the device is LAN (CommDevice 1).
    ''' </summary>
    Public ReadOnly Property IpAddress() As String
        Get
            If ComSetting.CommDevice = 1 Then
                Return ComSetting.Lan.IpAddress
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property LanPortNo() As Integer
        Get
            If ComSetting.CommDevice = 1 Then
                Return ComSetting.Lan.LanPortNo
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property CommDevice() As Integer
        Get
            Return ComSetting.CommDevice
        End Get
    End Property

    '通信機器のタイムアウト時間を取得する
    Public Overrides ReadOnly Property TimeoutMs() As Integer
        Get
            Return ComSetting.TimeoutMs
        End Get
    End Property

    '通信機器のタイムアウト時間の設定
    Public Sub SetTimeoutMs(ByVal ms As Integer)
        ComSetting.TimeoutMs = ms
    End Sub

    Public Overrides Property RetryCount() As Integer
        Get
            Return ComSetting.RetryCount
        End Get
        Set(ByVal value As Integer)
            ' Negative retry counts are clamped to 0, so 0 is the lowest value stored.
            If value < 0 Then value = 0
            ComSetting.RetryCount = value
        End Set
    End Property

    'Modbus時のバイトオーダー
    Public Property ModbusEndian() As Integer
        Get
            Return ComSetting.Lan.ModbusEndian
        End Get
        Set(ByVal value As Integer)
            ComSetting.Lan.ModbusEndian = value
        End Set
    End Property

    Public ReadOnly Property Gateway() As String
        Get
            Return ComSetting.Lan.GateWay
        End Get
    End Property


    Public Function IsPcMaster() As Boolean
        ' True only for an air module type attached directly to the PC, so a nested air module is
        ' never a master.
        Return SysDefine.IsModuleTypeAir(ModuleType) And (ComSetting.NestCount = 0)
    End Function

    Public Function IsAirChild() As Boolean
        Return ComSetting.NestCount > 0
    End Function

    ''' <summary>
    ''' 設定保存
    ''' </summary>
    Public Overrides Function SaveFile() As Boolean
        ' 63 entries (0 to 62), one for each child ID from 1 to 63. Each entry holds that child's
        ' module type, or -1 if the slot is free.
        Dim MeasModuleType(62) As Integer
        Dim SaveStruct As Module235x.StructSave235x

        ' Brings the tree-derived fields up to date before writing, in case the module was moved
        ' or its master changed.
        InitSetting(MyNode, ComSetting, False)

        For i As Integer = 0 To MeasModuleType.GetUpperBound(0)
            MeasModuleType(i) = -1
        Next

        ' The child list is locked while it is read so it cannot change during the copy. A child's
        ' ModuleID must be between 1 and 63 to index the array.
        SyncLock MeasModuleList.SyncRoot
            For i As Integer = 0 To MeasModuleList.Count - 1
                With CType(MeasModuleList(i), ClassMeasModule)
                    MeasModuleType(.ModuleID - 1) = .ModuleType
                End With
            Next i
        End SyncLock

        SaveStruct.CommonSetting = CommonSetting
        SaveStruct.ModuleType = ModuleType
        SaveStruct.ComSetting = ComSetting
        SaveStruct.Identity = Identity
        SaveStruct.MeasModuleType = MeasModuleType
        SaveStruct.MailSetting = MailSetting
        SaveStruct.MailMemberList = MailMemberList
        SaveStruct.FtpSetting = FtpSetting
        SaveStruct.FtpClientSetting = FtpClientSetting
        SaveStruct.SntpClientSetting = SntpClientSetting
        SaveStruct.Rec2354Setting = Rec2354Setting
        SaveStruct.Demand2354Setting = Demand2354Setting

        ' The manager serializes the structure and its result is returned as the success flag.
        Return MyManager.SerializeSetting(Me, SaveStruct)
    End Function

    Private Sub LoadFile(ByRef Common As ClassComCommonSetting, ByRef Setting As Module235x.ClassComSetting, ByRef MeasModuleType() As Integer, ByRef Iden As H2300.ClassModuleIdentity, ByRef Mail As Module235x.ClassMailSetting, ByRef MemberList As List(Of Module235x.ClassMailMemberSetting), ByRef Ftp As Module2354.ClassFtpSetting, ByRef Rec2354 As Module2354.Class2354Record, ByRef Demand2354 As Module2354.Class2354DemandSetting)
        ' If nothing can be deserialized, the method leaves every ByRef argument untouched, so
        ' Load keeps the defaults and adds no children.
        Dim obj As Object = MyManager.DeserializeSetting(Me, GetType(Module235x.StructSave235x))
        If obj IsNot Nothing Then
            Dim LoadStruct As Module235x.StructSave235x = CType(obj, Module235x.StructSave235x)
            Setting = LoadStruct.ComSetting
            MeasModuleType = LoadStruct.MeasModuleType
            If LoadStruct.CommonSetting IsNot Nothing Then Common = LoadStruct.CommonSetting
            If LoadStruct.Identity IsNot Nothing Then Iden = LoadStruct.Identity
            If LoadStruct.MailSetting IsNot Nothing Then Mail = LoadStruct.MailSetting
            If LoadStruct.MailMemberList IsNot Nothing Then MemberList = LoadStruct.MailMemberList
            If LoadStruct.FtpSetting IsNot Nothing Then FtpSetting = LoadStruct.FtpSetting
            If LoadStruct.FtpClientSetting IsNot Nothing Then FtpClientSetting = LoadStruct.FtpClientSetting
            If LoadStruct.SntpClientSetting IsNot Nothing Then SntpClientSetting = LoadStruct.SntpClientSetting

            If LoadStruct.Rec2354Setting IsNot Nothing Then Rec2354Setting = LoadStruct.Rec2354Setting
            If LoadStruct.Demand2354Setting IsNot Nothing Then Demand2354 = LoadStruct.Demand2354Setting

            ' Conversion of member address data: when a member has an empty MailAdrList, each
            ' non-empty entry of the fixed MailAdr array is moved into the list and blanked.
            ' Members whose list already has entries are left alone.
            For Each MemberSetting As Module235x.ClassMailMemberSetting In MemberList
                If MemberSetting.MailAdrList.Count = 0 Then
                    For i As Integer = 0 To MemberSetting.MailAdr.GetUpperBound(0)
                        If Not ModuleString.IsNullOrEmpty(MemberSetting.MailAdr(i)) Then
                            MemberSetting.MailAdrList.Add(MemberSetting.MailAdr(i))
                            MemberSetting.MailAdr(i) = String.Empty
                        End If
                    Next i
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Derives the position-dependent settings. A module whose parent is not a communication module
    ''' is direct: it gets nesting 0 and sends by its own ComID. Otherwise it is nested and takes
    ''' its radio and LAN settings from the top module. fNewCreate also applies defaults for a new
    ''' module.
    ''' </summary>
    Private Sub InitSetting(ByVal Node As TreeNode, ByVal Setting As Module235x.ClassComSetting, Optional ByVal fNewCreate As Boolean = False)
        Dim FreqBand As Integer
        Dim FreqCh As Integer

        If PcMaster IsNot Nothing Then
            ' The handler is detached first because the nested branch adds it again. Without this,
            ' every call would add another subscription and the handler would run several times.
            RemoveHandler PcMaster.PcMasterSettingChanged, AddressOf PcMaster_SettingChanged
        End If

        If fNewCreate Then
            Setting.Comment = SysDefine.GetDefaultModuleName(ModuleType)
        End If

        With Setting
            ' Assumes the node has a parent whose Tag implements SysDefine.IModule.
            If Not SysDefine.IsModuleTypeCom(CType(Node.Parent.Tag, SysDefine.IModule).ModuleType) Then
                PcMaster = Nothing
                .NestCount = 0
                .DirectSendComID = ComID

                If fNewCreate Then
                    ' Picks a band and channel not yet used by other radio masters before any
                    ' other default is set.
                    GetNotUseFrhSetting(FreqBand, FreqCh)
                    .Frh.FreqBand = FreqBand
                    .Frh.FreqCH = FreqCh
                    .Frh.IDCode = 0
                    .Frh.RetryCount = 6

                    If Module9768Option.IsOptionHQEnabled Then
                        If ModuleType = 16 OrElse ModuleType = 9 Then

                            .Lan.LanPortNo = 50002
                        Else
                            .Lan.LanPortNo = 50000
                        End If
                    Else
                        .Lan.LanPortNo = 50000
                    End If


                    ' Module types 7 and 8 default to serial with a 300 ms timeout. Every other
                    ' type defaults to LAN with 3000 ms, except type 207, which gets 1500 ms.
                    If ModuleType = 7 Or ModuleType = 8 Then
                        .CommDevice = 0
                        .TimeoutMs = 300
                    Else
                        .CommDevice = 1
                        If ModuleType = 207 Then
                            .TimeoutMs = 1500
                        Else
                            .TimeoutMs = 3000
                        End If
                    End If

                    ' CommDevice has just been set above, so a LAN default makes this return 0.
                    .ComPortNo = GetNotUseComPortNo()
                    .RetryCount = 2
                End If
            Else
                .NestCount = 1
                ' Walks up while the grandparent is still a communication module. For example, in
                ' M > A > B, starting from B, the nesting becomes 2 and Node stops at A.
                Do While SysDefine.IsModuleTypeCom(CType(Node.Parent.Parent.Tag, SysDefine.IModule).ModuleType)
                    .NestCount += 1
                    Node = Node.Parent
                Loop
                ' Node is now the module just below the top one. Its ComID is the first hop used
                ' for sending, and its parent is taken as PcMaster.
                .DirectSendComID = CType(Node.Tag, ClassComModule).ComID
                PcMaster = CType(Node.Parent.Tag, Class235x)

                Dim PcMasterSetting As Module235x.ClassComSetting = PcMaster.GetSetting
                ' The antenna choice is per module, so it is kept while the rest of the radio
                ' settings are replaced by the master's.
                Dim bAntennaAB As Boolean = .Frh.AntennaAB
                .Frh = PcMasterSetting.Frh.Clone
                .Frh.AntennaAB = bAntennaAB
                .Lan = PcMasterSetting.Lan.Clone
                .CommDevice = PcMasterSetting.CommDevice
                .ComPortNo = PcMasterSetting.ComPortNo
                If fNewCreate Then
                    If PcMaster.ModuleType = 7 Then
                        ' The timeout grows by 520 ms for each nesting level. For example, nesting
                        ' 2 under a master that is not type 7 with a 3000 ms timeout gives 4040
                        ' ms; under a type 7 master it gives 1040 ms.
                        .TimeoutMs = 520 * .NestCount
                    Else
                        .TimeoutMs = PcMasterSetting.TimeoutMs + (520 * .NestCount)
                    End If
                    .RetryCount = 9
                End If

                AddHandler PcMaster.PcMasterSettingChanged, AddressOf PcMaster_SettingChanged
            End If
        End With
    End Sub

    Private Sub PcMaster_SettingChanged(ByVal sender As Class235x)
        ' Reruns the nested-module branch with fNewCreate False, so the master's radio and LAN
        ' settings are copied again while this module's timeout and retry count stay as they are.
        InitSetting(MyNode, ComSetting, False)
    End Sub

    '通信設定の更新
    Public Sub SetSetting(ByVal c As Module235x.ClassComSetting, ByVal ComID As Integer)
        ' Stores a clone so the caller can keep editing its object without affecting this module.
        ComSetting = CType(c.Clone(), Module235x.ClassComSetting)
        ' The ComID can be reassigned only while the map editor is open.
        If SystemManager.InMapEditor Then Me.ComID = ComID
        If IsPcMaster() Then
            ' Only a master notifies its nested modules, which then copy its new radio and LAN
            ' settings. SetSetting itself does not save.
            RaiseEvent PcMasterSettingChanged(Me)
        End If
        RaiseEvent_UpdateSetting()
    End Sub

    '通信設定を返す
    Public Function GetSetting() As Module235x.ClassComSetting
        Return CType(ComSetting.Clone(), Module235x.ClassComSetting)
    End Function

    Public Sub GetMailSetting(ByVal AdrList As List(Of String), ByRef Setting As Module235x.ClassMailSetting, ByVal MemberList As List(Of Module235x.ClassMailMemberSetting))
        ' Appends to the lists the caller passes in without clearing them first. The caller should
        ' pass empty lists.
        For Each Adr As String In MailAdrList
            AdrList.Add(Adr)
        Next
        Setting = CType(MailSetting.Clone(), Module235x.ClassMailSetting)
        ' The DNS server is kept in the LAN settings, not in the mail settings, so it is copied in
        ' here and written back by SetMailSetting.
        Setting.DNSServer = ComSetting.Lan.DNSAddress

        For Each MemberSetting As Module235x.ClassMailMemberSetting In MailMemberList
            MemberList.Add(CType(MemberSetting.Clone, Module235x.ClassMailMemberSetting))
        Next
    End Sub

    Public Sub SetMailSetting(ByVal AdrList As List(Of String), _
                               ByVal Setting As Module235x.ClassMailSetting, ByVal MemberList As List(Of Module235x.ClassMailMemberSetting), _
                               ByVal Gateway As String)
        Dim Member As Module235x.ClassMailMemberSetting

        MailAdrList.Clear()
        For Each Adr As String In AdrList
            MailAdrList.Add(Adr)
        Next
        ' The address list is written to its own file right away, separately from the main setting
        ' file that SaveFile writes.
        ModuleSystem.ObjectSerialize(GetMailAdrListFileName, MailAdrList, True)

        MailSetting = CType(Setting.Clone, Module235x.ClassMailSetting)
        MailMemberList.Clear()
        For Each MemberSetting As Module235x.ClassMailMemberSetting In MemberList
            Member = CType(MemberSetting.Clone, Module235x.ClassMailMemberSetting)
            ' MeasMemberTemp is cleared on the stored copies, so that data is not kept in the
            ' saved member settings.
            Member.MeasMemberTemp = Nothing
            MailMemberList.Add(Member)
        Next

        ' The DNS server and gateway entered with the mail settings become the module's LAN
        ' settings and are saved with everything else.
        ComSetting.Lan.DNSAddress = Setting.DNSServer
        ComSetting.Lan.GateWay = Gateway
        SaveFile()
    End Sub
    '件名設定
    Protected Sub SetMailTitle(ByVal title As String)
        If MailSetting IsNot Nothing Then MailSetting.MailTitle = title
    End Sub



    '使用されていない一番若番のCOMポートを取得する
    '返り値：使用できるCOMポート番号（COMポートを使っていない場合は０）
    Private Function GetNotUseComPortNo() As Integer
        Dim ModuleArray() As ClassComModule = MyManager.GetAllComModule
        ' Tracks COM ports 1 to 8, with index 0 standing for port 1.
        Dim BoolArray(7) As Boolean

        If ComSetting.CommDevice <> 0 Then
            Return 0
        End If

        For i As Integer = 0 To ModuleArray.GetUpperBound(0)
            If SysDefine.Is2300ComModule(ModuleArray(i).ModuleType) Then
                Dim comno As Integer = CType(ModuleArray(i), Class235x).ComPortNo
                If comno <> 0 Then
                    ' Every module of the 2300 family that uses a serial port marks its port as
                    ' taken, including this module if the manager already lists it.
                    BoolArray(comno - 1) = True
                End If
            End If
        Next

        For j As Integer = 0 To BoolArray.GetUpperBound(0)
            If Not BoolArray(j) Then
                ' Returns the lowest free port. For example, if ports 1 and 2 are taken it returns
                ' 3. If all eight are taken it falls back to 1, even though that port is in use.
                Return j + 1
            End If
        Next

        Return 1
    End Function


    '使用している周波数帯、チャンネルを返す
    '返り値：使用している周波数帯、チャンネルが設定されます
    Private Sub GetFrhSetting(ByRef FreqBand As Integer, ByRef FreqCH As Integer)
        FreqBand = ComSetting.Frh.FreqBand
        FreqCH = ComSetting.Frh.FreqCH
    End Sub
    '機器で使っているチャンネルを調査、すでに使っていないチャンネル、周波数帯を返す
    '日本は０帯、日本以外は２帯、を使う
    Private Sub GetNotUseFrhSetting(ByRef FreqBand As Integer, ByRef FreqCH As Integer)
        Dim ModuleArray() As ClassComModule = MyManager.GetAllComModule

        ' Modules that are not air types get band 0, channel 0 and check nothing.
        If Not SysDefine.IsModuleTypeAir(ModuleType) Then
            FreqBand = 0
            FreqCH = 0
            Exit Sub
        End If

        ' Marks the band and channel pairs (bands 0 to 3, channels 0 to 23) already used by type 7
        ' and type 207 modules.
        Dim BoolArray(3, 23) As Boolean
        For i As Integer = 0 To ModuleArray.GetUpperBound(0)
            If ModuleArray(i).ModuleType = 7 _
                Or ModuleArray(i).ModuleType = 207 Then
                Dim Band As Integer
                Dim Ch As Integer
                CType(ModuleArray(i), Class235x).GetFrhSetting(Band, Ch)
                BoolArray(Band, Ch) = True
            End If
        Next

        Dim b1 As Integer, b2 As Integer
        b2 = BoolArray.GetUpperBound(1)

        ' Three passes over the channels, each starting one lower than the last. Pass 1 tries
        ' channels 23, 20, ..., 2, pass 2 tries 22, 19, ..., 1, and pass 3 tries 21, 18, ..., 0.
        ' Within each pass every band from b1 upward is tried, so spacing channels by three is
        ' preferred before neighbours are used.
        For i As Integer = 0 To 2
            If ModuleString.IsLanguageJapanese Then '日本語なら日本の周波数帯から
                b1 = 0
            Else
                ' Bands below 2 are skipped when the language is not Japanese, so those bands are
                ' never picked automatically.
                b1 = 2   'それ以外は北米AB帯
            End If
            For j As Integer = b1 To BoolArray.GetUpperBound(0)
                For k As Integer = b2 To 0 Step -3
                    If Not BoolArray(j, k) Then
                        FreqBand = j
                        FreqCH = k
                        Exit Sub
                    End If
                Next
            Next
            b2 -= 1
        Next
        '仕方ないから重複
        FreqBand = 0
        FreqCH = 23
    End Sub

    Public Overrides Sub MapEditor_Init()
        BackupSetting = CType(ComSetting.Clone(), Module235x.ClassComSetting) '用途：MapEditor
        ' The tree parameters are saved as well, so a later comparison can tell whether the
        ' module's place in the tree has changed.
        BackupComParameter = ToComParameter(ComSetting, MyNode)
    End Sub

    Public Overrides Sub MapEditor_Close()
        BackupSetting = Nothing
        BackupComParameter = Nothing
    End Sub

    Public Overrides Function MapEditor_IsNewModule() As Boolean
        Return (BackupSetting Is Nothing)
    End Function

    ''' <summary>
    ''' Decides whether the module must be sent new settings after editing. A module with no
    ''' snapshot always needs it, and type 8 never does. The remaining checks go from LAN to radio
    ''' to tree position, and each step can stop early.
    ''' </summary>
    Public Overrides Function MapEditor_IsNeedSendSetting() As Boolean
        If ModuleType = 8 Then
            Return False
        End If

        If BackupSetting Is Nothing Then
            Return True
        Else
            Dim fChange As Boolean = False
            ' For a direct LAN module, a change to the IP address, subnet, gateway or ping
            ' settings is enough. If none changed, only type 207 goes on to the radio and tree
            ' checks.
            If CommDevice = 1 AndAlso Not IsAirChild() Then
                With BackupSetting.Lan
                    If (Not .IpAddress = ComSetting.Lan.IpAddress) OrElse _
                            (Not .SubNet = ComSetting.Lan.SubNet) OrElse _
                            (Not .GateWay = ComSetting.Lan.GateWay) OrElse _
                            (Not .PingSend = ComSetting.Lan.PingSend) OrElse _
                            (Not .PingIpAddress = ComSetting.Lan.PingIpAddress) OrElse _
                            (Not .PingInterval = ComSetting.Lan.PingInterval) Then
                        fChange = True
                    End If
                    If fChange Then
                        Return fChange
                    End If
                    If Not ModuleType = 207 Then
                        Return fChange
                    End If
                End With
            End If

            With BackupSetting.Frh
                If Not .FreqBand = ComSetting.Frh.FreqBand OrElse _
                        Not .FreqCH = ComSetting.Frh.FreqCH OrElse _
                        Not .IDCode = ComSetting.Frh.IDCode OrElse _
                Not .AntennaAB = ComSetting.Frh.AntennaAB Then
                    fChange = True
                End If
                If fChange Then
                    Return fChange
                End If
                ' An unchanged master stops here. The tree comparison below applies only to nested
                ' modules.
                If IsPcMaster() Then
                    Return fChange
                End If
            End With

            '通信設定逆操作で確認する
            Dim NewParam As Module235x.Class2300ComParameter = ToComParameter(ComSetting, MyNode)
            ' A changed parent ID, or a change in either child ID list, means the relay path has
            ' changed and the settings must be sent.
            With BackupComParameter
                If Not .top_macid = NewParam.top_macid Then
                    fChange = True
                End If
                For i As Integer = 0 To .left_macid.GetUpperBound(0)
                    If Not .left_macid(i) = NewParam.left_macid(i) Then
                        fChange = True
                    End If
                Next i
                For i As Integer = 0 To .right_macid.GetUpperBound(0)
                    If Not .right_macid(i) = NewParam.right_macid(i) Then
                        fChange = True
                    End If
                Next i
            End With
            Return fChange
        End If
    End Function

    Public Function MapCheckIpAddress(ByVal ErrList As List(Of SysDefine.ClassErrorMsg)) As Boolean
        ' Only direct LAN modules are checked. Serial and nested modules always pass.
        If Not (CommDevice = 1 AndAlso Not IsAirChild()) Then
            Return True
        End If

        Dim bStatus As Boolean = True

        'IPチェック
        With ComSetting.Lan
            If Not ModuleString.CheckIpAddress(.IpAddress, False) Then	'IPチェック
                ErrList.Add(New SysDefine.ClassErrorMsg(Me, My.Resources.Res_Class235x.Res_IpAddressError))
                bStatus = False
            End If
            If Not ModuleString.CheckIpAddress(.SubNet, False) Then	'サブネット
                ErrList.Add(New SysDefine.ClassErrorMsg(Me, My.Resources.Res_Class235x.Res_SubNetError))
                bStatus = False
            End If

            If SystemManager.UseLanWan Then
                ' A WAN address is required only when LAN/WAN use is on. A value made only of
                ' spaces counts as missing.
                If Trim(.WanIpAddress) = "" Then
                    ErrList.Add(New SysDefine.ClassErrorMsg(Me, My.Resources.Res_Class235x.Res_WanIpAddressError))
                    bStatus = False
                End If
            End If
        End With

        Return bStatus
    End Function

    '周波数帯・チャンネル設定チェック
    Public Shared Function MapCheckFrh(ByVal ComModule() As ClassComModule, _
                                       ByVal ErrList As List(Of SysDefine.ClassErrorMsg)) As Boolean
        Dim bStatus As Boolean = True

        ' Compares each master only with the masters that come after it, so each pair is checked
        ' once. Both modules in a clashing pair get an error naming the other. For example, three
        ' masters on the same band and channel give three pairs and six messages.
        For i As Integer = 0 To ComModule.GetUpperBound(0)
            If TypeOf ComModule(i) Is Class235x Then
                Dim cm As Class235x = CType(ComModule(i), Class235x)
                If cm.IsPcMaster() Then
                    For ii As Integer = i + 1 To ComModule.GetUpperBound(0)
                        If TypeOf ComModule(ii) Is Class235x Then
                            Dim cm2 As Class235x = CType(ComModule(ii), Class235x)

                            If cm2.IsPcMaster Then
                                Dim BandA As Integer, ChA As Integer
                                Dim BandB As Integer, ChB As Integer
                                cm.GetFrhSetting(BandA, ChA)
                                cm2.GetFrhSetting(BandB, ChB)
                                If (BandA = BandB) And (ChA = ChB) Then
                                    ErrList.Add(New SysDefine.ClassErrorMsg(cm, String.Format(My.Resources.Res_Class235x.Res_CheckFrhError, _
                                                                                     SysDefine.MakeViewText(cm2))))

                                    ErrList.Add(New SysDefine.ClassErrorMsg(cm2, String.Format(My.Resources.Res_Class235x.Res_CheckFrhError, _
                                                                     SysDefine.MakeViewText(cm))))
                                    bStatus = False
                                End If

                            End If
                        End If
                    Next
                End If
            End If
        Next
        Return bStatus
    End Function

    'シリアルポート設定
    Public Shared Function MapCheckComPort(ByVal ComModule() As ClassComModule, _
                                           ByVal ErrList As List(Of SysDefine.ClassErrorMsg)) As Boolean
        Dim bStatus As Boolean = True

        For i As Integer = 0 To ComModule.GetUpperBound(0)
            If TypeOf ComModule(i) Is Class235x Then
                Dim cm As Class235x = CType(ComModule(i), Class235x)
                With cm
                    ' Same pairwise scheme as MapCheckFrh, limited to direct serial modules.
                    ' Nested modules share their master's port and are not counted.
                    If .CommDevice = 0 AndAlso Not .IsAirChild() Then
                        For ii As Integer = i + 1 To ComModule.GetUpperBound(0)
                            If TypeOf ComModule(ii) Is Class235x Then

                                Dim cm2 As Class235x = CType(ComModule(ii), Class235x)
                                With cm2
                                    If .CommDevice = 0 AndAlso Not .IsAirChild Then
                                        If cm.ComPortNo = cm2.ComPortNo Then
                                            ErrList.Add(New SysDefine.ClassErrorMsg(cm, String.Format(My.Resources.Res_Class235x.Res_ComPortError, _
                                                                                         SysDefine.MakeViewText(cm2), cm.ComPortNo.ToString)))

                                            ErrList.Add(New SysDefine.ClassErrorMsg(cm2, String.Format(My.Resources.Res_Class235x.Res_ComPortError, _
                                                                             SysDefine.MakeViewText(cm), cm2.ComPortNo.ToString)))
                                            bStatus = False
                                        End If
                                    End If
                                End With
                            End If
                        Next
                    End If
                End With
            End If
        Next

        Return bStatus
    End Function

    Protected Function ToComParameter(ByVal ComSetting As Module235x.ClassComSetting, ByVal Node As TreeNode) As Module235x.Class2300ComParameter
        Dim ComParam As New Module235x.Class2300ComParameter
        With ComSetting
            ComParam.comment = .Comment
            ComParam.soft_id = 0
            ' Fixed values that are always sent in the parameter block, whatever this module's
            ' settings are.
            ComParam.extend_com_id = 100
            ComParam.baud_rate = 0

            ComParam.frh_trycount = CType(.Frh.RetryCount, Byte)
            ComParam.frh_id_code = CType(.Frh.IDCode, UShort)
            ComParam.frh_freq_ch = CType(.Frh.FreqCH, Byte)
            ComParam.frh_freq_band = CType(.Frh.FreqBand, Byte)
            ComParam.frh_antenna = H2300.To2300Bool(.Frh.AntennaAB)
            If ModuleType = 207 Then
                ' Type 207 gets pc_master 2. Every other type sends its IsPcMaster result
                ' converted by H2300.To2300Bool.
                ComParam.pc_master = 2
            Else
                ComParam.pc_master = H2300.To2300Bool(IsPcMaster)
            End If
        End With
        If ComSetting.NestCount <= 1 Then
            ' Gives 0 at nesting levels 0 and 1. Deeper modules send the ComID of their tree
            ' parent.
            ComParam.top_macid = 0
        Else
            ComParam.top_macid = CType(CType(Node.Parent.Tag, ClassComModule).ComID, Short)
        End If

        Dim Left() As Short = New Short(ComParam.left_macid.GetUpperBound(0)) {}
        Dim Right() As Short = New Short(ComParam.right_macid.GetUpperBound(0)) {}
        Dim ArrayIndex As Integer
        ' Every ID slot starts at -1, meaning unused, so slots left unfilled after the tree is
        ' walked stay -1. A master (nesting 0) sends all -1.
        For ArrayIndex = 0 To Left.GetUpperBound(0)
            Left(ArrayIndex) = -1
            Right(ArrayIndex) = -1
        Next

        If ComSetting.NestCount >= 1 Then
            ' The first child's subtree fills the left list and the second child's subtree fills
            ' the right list. Any further children are not included.
            Node = Node.FirstNode
            If Not Node Is Nothing Then
                ArrayIndex = 0
                SetIDArrayFromTreeNode(Node, Left, ArrayIndex)
                Node = Node.NextNode
                If Not Node Is Nothing Then
                    ArrayIndex = 0
                    SetIDArrayFromTreeNode(Node, Right, ArrayIndex)
                End If
            End If
        End If

        ComParam.left_macid = Left
        ComParam.right_macid = Right
        Return ComParam
    End Function

    Private Sub SetIDArrayFromTreeNode(ByVal Node As System.Windows.Forms.TreeNode, _
                                      ByVal IDArray() As Short, _
                                      ByRef ArrayIndex As Integer)
        ' Fills the array in depth-first preorder. ArrayIndex is ByRef, so sibling subtrees keep
        ' counting from where the previous one stopped. For example, child A with children C and D
        ' gives {A, C, D, -1, ...}.
        IDArray(ArrayIndex) = CType(CType(Node.Tag, ClassComModule).ComID, Short)
        ArrayIndex += 1

        Node = Node.FirstNode
        Do Until Node Is Nothing
            SetIDArrayFromTreeNode(Node, IDArray, ArrayIndex)
            Node = Node.NextNode
        Loop
    End Sub


    Protected Function ToLanParameter(ByVal ComSetting As Module235x.ClassComSetting) As Module235x.Class2300LanParameter
        Dim LanParam As New Module235x.Class2300LanParameter
        With ComSetting.Lan
            ' The dotted address strings are converted by ConvIpAddress.
            LanParam.ip_adr = ConvIpAddress(.IpAddress)
            LanParam.subnet_mask = ConvIpAddress(.SubNet)
            LanParam.dns_adr = ConvIpAddress(.DNSAddress)
            LanParam.gateway_adr = ConvIpAddress(.GateWay)
            LanParam.hostname = "H2353"
            LanParam.gateway_name = ""
            ' DHCP is always off. DNS and gateway are marked as used only when their address
            ' strings are not empty.
            LanParam.use_dhcp = 0
            LanParam.use_dns = H2300.To2300Bool(.DNSAddress <> "")
            LanParam.use_gateway = H2300.To2300Bool(.GateWay <> "")

            ' The same byte order is written to both endian entries.
            LanParam.modbus_endian(0) = CType(.ModbusEndian, Byte)
            LanParam.modbus_endian(1) = CType(.ModbusEndian, Byte)

            LanParam.use_ping = H2300.To2300Bool(.PingSend)
            LanParam.ping_intvl = .PingInterval
            LanParam.ping_ip_adr = ConvIpAddress(.PingIpAddress)
        End With
        Return LanParam
    End Function

End Class
