' Keeps the application's persisted user settings in one serializable object and gives the rest of
' the program access to it through a module. InitSSUSetting must run first: it loads the object
' from SSUtil.xml beside the application, or falls back to defaults. Missing, unreadable or empty
' files all lead to the defaults, and the last list name can be taken from SSUtil.ini. It then
' applies overrides driven by options. Property setters change only the in-memory object, apart
' from ManageModeSetting, so SaveSSUSetting must be called to write changes back. A separate
' BackUpInfo.xml per backup folder records a list name and time.
Imports System.Windows.Forms
Imports Brilavel.SmartSite.Lib

''' <summary>
''' Every field is public so the whole object can go through ObjectSerialize/ObjectDeserialize. The
''' Structure-typed members are value types, so reading one through the module yields a copy that
''' must be assigned back as a whole to take effect.
''' </summary>
<Serializable()> _
Public Class ClassSSUSetting

    ''' <summary>
    ''' The constructor sets this to the standard-list resource string. InitSSUSetting may replace
    ''' it with the ini value when no XML file exists.
    ''' </summary>
    Public LastModuleListName As String

#Region "各種設定の保持"
    ''' <summary>管理モードの設定</summary>
    ''' <remarks>2007/08/02追加</remarks>
    Public ManageModeSetting As StructManageModeSetting

    ''' <summary>FormMDI 各種設定を保持</summary>
    Public FormMDISetting As StructFormMDISetting

    ''' <summary>FormModuleList 各種設定を保持</summary>
    Public FormModuleListSetting As StructFormModuleListSetting

    ''' <summary>FormRoundCollect 最後の選択を保用</summary>
    Public FormRoundCollectSetting As StructFormRoundCollectSetting

    ''' <summary>
    ''' The constructor sets nothing here, so on a fresh object every display flag in this structure
    ''' is False.
    ''' </summary>
    Public HighLevelSetting As StructHighLevelSetting

    Public Check968830 As StructCheck968830

#Region "LAN"
    ''' <summary>
    ''' The constructor sets none of the three LAN flags, so all of them start False.
    ''' </summary>
    Public LanEveryDisconnect As Boolean
    Public LanUDPEnabled As Boolean
    Public LanRetryOnConnectError As Boolean
#End Region

    ''' <summary>イベントリスト上での記録を停止</summary>
    ''' <remarks>20090413Add修正18追加</remarks>
    Public RecordNotStop As Boolean

    ''' <summary>イベントリスト上でのメモリカード満杯での記録中止を表示するかどうか</summary>
    ''' <remarks>20090706Add修正41追加</remarks>
    Public fDispMemoryFullStop As Boolean

    ''' <summary>ModuleAddFormで仮想演算モジュールを表示するかどうか</summary>
    ''' <remarks>20090909Add修正17追加</remarks>
    Public DispVirtualCalcModule As Boolean

    Public DispExtAppSetting As Boolean
    ''' <summary>
    ''' Created inline so a fresh settings object never holds Nothing here. Its own constructor
    ''' gives IntervalMinute 10, and the field initializer gives OffsetMinute 3.
    ''' </summary>
    Public RadioLog As New ClassRadioLogSetting

    ''' <summary>サーバー関連設定</summary>
    ''' <remarks>20101025Add処理追加番号5</remarks>
    Public ServerSetting As New ClassServerSetting

    ''' <summary>波形記録時に停止しないようにする</summary>
    ''' <remarks>20110310Add処理追加番号5追加</remarks>
    Public RecordNotWave As Boolean

    Public ToolBarEmphasis As Boolean

    ''' <summary>記録時上付きを記録しないようにする</summary>
    ''' <remarks>20110512Add処理追加番号33追加</remarks>
    Public NoSuperscriptionRecord As Boolean

    Public DivideRecFolderForComModule As Boolean

    ''' <summary>E-mail送信機能の新フォームを表示する</summary>
    ''' <remarks>2011/10/07追加</remarks>
    Public UseNewMailForm As Boolean

    ''' <summary>2354Cfエラーの警告を無効にする</summary>
    Public Disable2354CfErrorWarning As Boolean

    ''' <summary>拡張領域:将来の拡張用</summary>
    Public AnyData As Integer

#End Region

    ''' <summary>
    ''' Defaults used whenever no stored file can be read. Fields not set here keep their type
    ''' defaults (False, 0 or Nothing).
    ''' </summary>
    Public Sub New()
        LastModuleListName = My.Resources.Res_Common.Res_Standard
        ' The module list starts visible, with the splitter at 280, the first tab selected and the
        ' top view hidden.
        With FormModuleListSetting
            .ModuleListVisible = True
            .SplitterDistance = 280
            .TabSelectedIndex = 0
            .TopViewVisible = False
        End With
        With FormRoundCollectSetting
            ' The list is created here because the FormRoundCollectSetting getter walks
            ' ConstDate.Count and expects a non-Nothing list.
            .ConstDate = New System.Collections.Generic.List(Of DateTime)
            .Hour = 1
        End With
        ' Manage mode is on and two-step entry is off by default, with an empty password.
        ManageModeSetting.fManageMode = True
        ManageModeSetting.fUseTwoMode = False
        ManageModeSetting.Password = ""

    End Sub

#Region "Classes"

    ''' <summary>
    ''' Radio log timing settings. The module hands out this object by reference, so callers that
    ''' want an independent copy use Clone.
    ''' </summary>
    <Serializable()> _
Public Class ClassRadioLogSetting

        Public Sub New()
            IntervalMinute = 10
        End Sub

        ''' <summary>
        ''' Copies through the shared serializable-clone helper, which is why the class carries the
        ''' Serializable attribute.
        ''' </summary>
        Public Function Clone() As ClassRadioLogSetting
            Return ModuleSystem.CloneSerializableObject(Me)
        End Function
        Public Enabled As Boolean
        ''' <remarks>20081010Add項目10追加</remarks>
        Public IntervalMinute As Integer
        ''' <remarks>20081010Add項目10追加</remarks>
        Public OffsetMinute As Integer = 3
    End Class

    <Serializable()> _
    Public Class ClassServerSetting

        Public Function Clone() As ClassServerSetting
            Return ModuleSystem.CloneSerializableObject(Me)
        End Function

        ''' <summary>アラーム中に測定値を保持するかどうか</summary>
        ''' <remarks>20101025Add処理追加番号5追加</remarks>
        Public fMeasValueHoldInAlarm As Boolean
    End Class

    Public Structure StructCheck968830
        Public fExist As Boolean
        Public Path9688 As String
    End Structure


    Public Structure StructFormMDISetting
        Public fDataEnabled As Boolean
        Public WindowState As FormWindowState
        Public Location As System.Drawing.Point
        Public FormSize As System.Drawing.Size
        Public FullScreenState As Boolean
    End Structure

    Public Structure StructFormModuleListSetting
        Public ModuleListVisible As Boolean
        Public SplitterDistance As Integer
        Public TabSelectedIndex As Integer
        Public TopViewVisible As Boolean
    End Structure

    ''' <summary>
    ''' The structure holds a List, which is a reference type. Copying the structure alone therefore
    ''' shares the same list between both copies.
    ''' </summary>
    Public Structure StructFormRoundCollectSetting
        Public fBlockCollect As Boolean
        Public Hour As Integer
        Public Minute As Integer
        Public ConstDate As Generic.List(Of Date)
    End Structure

    Public Structure StructHighLevelSetting
        Public fDispIntAlarmWatch As Boolean
        Public fDispIntegMonitor As Boolean
        Public fDispZeroSuppress As Boolean
        Public fDispAlarmAtRecInterval As Boolean
        Public fDisp2341OperatingTime As Boolean
        Public fDisp2304EdgeSelect As Boolean
        Public fDisp2305PreHeat As Boolean

        ''' <summary>
        ''' ログインモードを表示するかどうか
        ''' </summary>
        ''' <remarks>2103/03/03追加</remarks>
        Public fDispLoginMode As Boolean
    End Structure

    ''' <summary>
    ''' Stored separately from the login mode in effect. IsManageMode does not read fManageMode.
    ''' </summary>
    Public Structure StructManageModeSetting
        ''' <summary>管理モードかどうか</summary>
        ''' <remarks>管理モードでのみ削除などができる</remarks>
        Public fManageMode As Boolean

        ''' <summary>二段階認証を有効にするかどうか</summary>
        Public fUseTwoMode As Boolean

        ''' <summary>二段階認証で入力すべきパスワード</summary>
        Public Password As String

        ''' <summary>ログインモードを使用かどうか</summary>
        Public fUseLoginMode As Boolean
    End Structure
#End Region
End Class

Public Module ModuleAppSetting

    ''' <summary>
    ''' Resolved against AppPathYen, so the settings file lives in the application folder.
    ''' </summary>
    Private SSU_XML_FILE As String = "SSUtil.xml"

    Public SysManNewCount As Integer
    Public SysManFinalizeCount As Integer

    ''' <summary>
    ''' Nothing until InitSSUSetting runs. Every property below dereferences it.
    ''' </summary>
    Private SSUSetting As ClassSSUSetting

    Public Sub InitSSUSetting()
        Dim FileName As String = AppPathYen & SSU_XML_FILE
        ' Starts from defaults so that every failure path below still leaves a usable object.
        SSUSetting = New ClassSSUSetting
        If System.IO.File.Exists(FileName) Then
            Try
                ' An exception and a Nothing result are handled the same way: the settings
                ' silently reset to defaults.
                SSUSetting = ObjectDeserialize(FileName, SSUSetting.GetType, 3)
                If SSUSetting Is Nothing Then
                    SSUSetting = New ClassSSUSetting
                End If
            Catch ex As Exception
                SSUSetting = New ClassSSUSetting
            End Try
        Else
            ' Used only when no XML file exists. Only System/LastConfiguration is carried over
            ' from SSUtil.ini, and every other setting keeps its default.
            If System.IO.File.Exists(AppPathYen & "SSUtil.ini") Then
                SSUSetting.LastModuleListName = ReadIniFile(AppPathYen & "SSUtil.ini", "System", "LastConfiguration", My.Resources.Res_Common.Res_Standard)
            End If
        End If

        ' Bit 0 of AnyData marks that the PV option's default has already been applied. Example:
        ' AnyData 0 on the first PV run sets RecordNotStop True, makes AnyData 1 and saves. Later
        ' runs see the bit set and keep whatever RecordNotStop the user chose.
        If Module9768Option.IsOptionPVEnabled Then
            If (SSUSetting.AnyData And &H1I) = 0 Then
                SSUSetting.RecordNotStop = True
                SSUSetting.AnyData = SSUSetting.AnyData Or &H1I
                SaveSSUSetting()
            End If
        End If

        ' Forced on at each startup while the option is enabled, overriding the stored value in
        ' memory. It is not saved here.
        If Module9768Option.IsOptionSoltetiaCityEnabled Then
            SSUSetting.UseNewMailForm = True
        End If

    End Sub

    ''' <summary>
    ''' Writes the entire settings object at once. Nothing is written until this is called.
    ''' </summary>
    Public Sub SaveSSUSetting()
        ObjectSerialize(AppPathYen & SSU_XML_FILE, SSUSetting, True)
    End Sub

    Public Function GetLastModuleListName() As String
        Return SSUSetting.LastModuleListName
    End Function

    Public Sub SetLastModuleListName(m As String)
        SSUSetting.LastModuleListName = m
    End Sub

    ''' <summary>
    ''' Unlike the other setters, this one persists immediately. Callers must assign a whole
    ''' modified structure, because changing a field of the returned copy alters nothing.
    ''' </summary>
    Public Property ManageModeSetting() As ClassSSUSetting.StructManageModeSetting
        Get
            Return SSUSetting.ManageModeSetting
        End Get
        Set(ByVal Value As ClassSSUSetting.StructManageModeSetting)
            SSUSetting.ManageModeSetting = Value
            SaveSSUSetting()
        End Set
    End Property


    ''' <summary>
    ''' Decided by the current login user, not the stored fManageMode flag: any mode other than User
    ''' counts as manage mode.
    ''' </summary>
    Public Function IsManageMode() As Boolean
        Return ClassLoginUser.CurrentMode <> ClassLoginUser.EnumLoginMode.User
    End Function

    Public Function IsLoginMode() As Boolean
        Return SSUSetting.ManageModeSetting.fUseLoginMode
    End Function

    Public Property FormMDISetting() As ClassSSUSetting.StructFormMDISetting
        Get
            Return SSUSetting.FormMDISetting
        End Get
        Set(ByVal Value As ClassSSUSetting.StructFormMDISetting)
            SSUSetting.FormMDISetting = Value
        End Set
    End Property

    Public Property FormModuleListSetting() As ClassSSUSetting.StructFormModuleListSetting
        Get
            Return SSUSetting.FormModuleListSetting
        End Get
        Set(ByVal Value As ClassSSUSetting.StructFormModuleListSetting)
            SSUSetting.FormModuleListSetting = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns a new ConstDate list holding the same dates, so a caller can edit the
    ''' returned list without touching stored settings. The setter stores the caller's list
    ''' reference directly, so later edits to that list do reach the settings.
    ''' </summary>
    Public Property FormRoundCollectSetting() As ClassSSUSetting.StructFormRoundCollectSetting
        Get
            Dim s As ClassSSUSetting.StructFormRoundCollectSetting = SSUSetting.FormRoundCollectSetting
            With SSUSetting.FormRoundCollectSetting
                s.ConstDate = New System.Collections.Generic.List(Of Date)
                For i As Integer = 0 To .ConstDate.Count - 1
                    s.ConstDate.Add(.ConstDate(i))
                Next
            End With
            Return s
        End Get
        Set(ByVal Value As ClassSSUSetting.StructFormRoundCollectSetting)
            SSUSetting.FormRoundCollectSetting = Value
        End Set
    End Property


    Public Property HighLevelSetting() As ClassSSUSetting.StructHighLevelSetting
        Get
            Return SSUSetting.HighLevelSetting
        End Get
        Set(ByVal Value As ClassSSUSetting.StructHighLevelSetting)
            SSUSetting.HighLevelSetting = Value
        End Set
    End Property
    Public Property Setting968830() As ClassSSUSetting.StructCheck968830
        Get
            Return SSUSetting.Check968830
        End Get
        Set(ByVal Value As ClassSSUSetting.StructCheck968830)
            SSUSetting.Check968830 = Value
        End Set
    End Property

    Public Property LanEveryDisconnect() As Boolean
        Get
            Return SSUSetting.LanEveryDisconnect
        End Get
        Set(ByVal Value As Boolean)
            SSUSetting.LanEveryDisconnect = Value
        End Set
    End Property

    Public Property LanUDPEnabled() As Boolean
        Get
            Return SSUSetting.LanUDPEnabled
        End Get
        Set(ByVal Value As Boolean)
            SSUSetting.LanUDPEnabled = Value
        End Set
    End Property

    Public Property LanRetryOnConnectError() As Boolean
        Get
            Return SSUSetting.LanRetryOnConnectError
        End Get
        Set(ByVal value As Boolean)
            SSUSetting.LanRetryOnConnectError = value
        End Set
    End Property


    Public Property SystemSettingRecordNotStop() As Boolean
        Get
            Return SSUSetting.RecordNotStop
        End Get
        Set(ByVal Value As Boolean)
            SSUSetting.RecordNotStop = Value
        End Set
    End Property


    Public Property DispMemoryFullStopConfig() As Boolean
        Get
            Return SSUSetting.fDispMemoryFullStop
        End Get
        Set(ByVal Value As Boolean)
            SSUSetting.fDispMemoryFullStop = Value
        End Set
    End Property

    Public Property DispVirtualCalcModule() As Boolean
        Get
            Return SSUSetting.DispVirtualCalcModule
        End Get
        Set(ByVal Value As Boolean)
            SSUSetting.DispVirtualCalcModule = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live object, so setting its fields changes the stored settings directly without
    ''' an assignment back.
    ''' </summary>
    Public Property RadioLogSetting As ClassSSUSetting.ClassRadioLogSetting
        Get
            Return SSUSetting.RadioLog
        End Get
        Set(value As ClassSSUSetting.ClassRadioLogSetting)
            SSUSetting.RadioLog = value
        End Set
    End Property

    Public Property DispExtAppSetting() As Boolean
        Get
            Return SSUSetting.DispExtAppSetting
        End Get
        Set(ByVal Value As Boolean)
            SSUSetting.DispExtAppSetting = Value
        End Set
    End Property

    ''' <summary>
    ''' Like RadioLogSetting, this returns the stored instance itself rather than a copy.
    ''' </summary>
    Public Property ServerSetting As ClassSSUSetting.ClassServerSetting
        Get
            Return SSUSetting.ServerSetting
        End Get
        Set(value As ClassSSUSetting.ClassServerSetting)
            SSUSetting.ServerSetting = value
        End Set
    End Property

    Public Property SystemSettingRecordNotWave() As Boolean
        Get
            Return SSUSetting.RecordNotWave
        End Get
        Set(ByVal Value As Boolean)
            SSUSetting.RecordNotWave = Value
        End Set
    End Property

    Public Property ToolBarEmphasisSetting() As Boolean
        Get
            Return SSUSetting.ToolBarEmphasis
        End Get
        Set(ByVal Value As Boolean)
            SSUSetting.ToolBarEmphasis = Value
        End Set
    End Property


    Public Property NoSuperscriptionRecordSetting() As Boolean
        Get
            Return SSUSetting.NoSuperscriptionRecord
        End Get
        Set(ByVal Value As Boolean)
            SSUSetting.NoSuperscriptionRecord = Value
        End Set
    End Property

    Public Property DivideRecFolderForComModule() As Boolean
        Get
            Return SSUSetting.DivideRecFolderForComModule
        End Get
        Set(ByVal Value As Boolean)
            SSUSetting.DivideRecFolderForComModule = Value
        End Set
    End Property

    Public Property UseNewMailForm As Boolean
        Get
            Return SSUSetting.UseNewMailForm
        End Get
        Set(value As Boolean)
            SSUSetting.UseNewMailForm = value
        End Set
    End Property

    Public Property Disable2354CfErrorWarning As Boolean
        Get
            Return SSUSetting.Disable2354CfErrorWarning
        End Get
        Set(value As Boolean)
            SSUSetting.Disable2354CfErrorWarning = value
        End Set
    End Property

    ''' <summary>
    ''' Records which list was backed up and when, as BackUpInfo.xml inside the given folder,
    ''' stamped with the local time from Now.
    ''' </summary>
    Public Sub WriteBackUpInfo(FolderPath As String, Listname As String)
        Dim info As New ClassBackUpInfo
        info.ListName = Listname
        info.BackUpDate = Now
        ObjectSerialize(IO.Path.Combine(FolderPath, "BackUpInfo.xml"), info, False)
    End Sub

    ''' <summary>
    ''' Returns Nothing when the folder has no BackUpInfo.xml. There is no Try here, so whatever
    ''' ObjectDeserialize raises reaches the caller.
    ''' </summary>
    Public Function GetBackUpInfo(FolderPath As String) As ClassBackUpInfo
        If Not System.IO.File.Exists(IO.Path.Combine(FolderPath, "BackUpInfo.xml")) Then
            Return Nothing
        End If
        Return ObjectDeserialize(IO.Path.Combine(FolderPath, "BackUpInfo.xml"), GetType(ClassBackUpInfo), 3)
    End Function

    <Serializable()> Public Class ClassBackUpInfo
        Public ListName As String
        Public BackUpDate As DateTime
    End Class

End Module
