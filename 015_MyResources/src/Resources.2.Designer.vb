Namespace Global.Brilavel.SmartSite.LibLayout.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class DialogLayoutSave_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.DialogLayoutSave_Res", GetType(DialogLayoutSave_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 入力された名前のレイアウトが存在します。上書きしますか?.
        '''</summary>
        Public Shared ReadOnly Property Res_AlreadyExist() As String
            Get
                Return ResourceManager.GetString("Res_AlreadyExist", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 現在のレイアウトを新規レイアウトとして保存する.
        '''</summary>
        Public Shared ReadOnly Property Res_CreateNewLayout() As String
            Get
                Return ResourceManager.GetString("Res_CreateNewLayout", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ファイル名に使用出来ない文字({0})が含まれます。使用出来る文字は0～9、A～Z、a～z、スペース、!#$%()+,-.;=@[]^_`{}~、漢字、ひらがな、全角カタカナ, 半角カタカナです。.
        '''</summary>
        Public Shared ReadOnly Property Res_NameError() As String
            Get
                Return ResourceManager.GetString("Res_NameError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to レイアウト名一覧.
        '''</summary>
        Public Shared ReadOnly Property Res_NameList() As String
            Get
                Return ResourceManager.GetString("Res_NameList", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 新規レイアウト.
        '''</summary>
        Public Shared ReadOnly Property Res_NewLayout() As String
            Get
                Return ResourceManager.GetString("Res_NewLayout", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to なし.
        '''</summary>
        Public Shared ReadOnly Property Res_Nothing() As String
            Get
                Return ResourceManager.GetString("Res_Nothing", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to OK.
        '''</summary>
        Public Shared ReadOnly Property Res_OK() As String
            Get
                Return ResourceManager.GetString("Res_OK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 入力された名前はSmartJobsで使用している標準レイアウト名です。別の名称を入力してください。.
        '''</summary>
        Public Shared ReadOnly Property Res_ReservedNameError() As String
            Get
                Return ResourceManager.GetString("Res_ReservedNameError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 別名で保存.
        '''</summary>
        Public Shared ReadOnly Property Res_SaveAs() As String
            Get
                Return ResourceManager.GetString("Res_SaveAs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 名前を入力:.
        '''</summary>
        Public Shared ReadOnly Property Res_SaveName() As String
            Get
                Return ResourceManager.GetString("Res_SaveName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 現在のレイアウトに対してショートカットキーを割り当てる.
        '''</summary>
        Public Shared ReadOnly Property Res_ShortCut() As String
            Get
                Return ResourceManager.GetString("Res_ShortCut", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 既に割り当てられているショートカットをリセットして、現在のレイアウトに割り当てる.
        '''</summary>
        Public Shared ReadOnly Property Res_ShortCutKeyReplace() As String
            Get
                Return ResourceManager.GetString("Res_ShortCutKeyReplace", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to レイアウト保存.
        '''</summary>
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class
End Namespace

Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class DialogMaintenance_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.DialogMaintenance_Res", GetType(DialogMaintenance_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 1モジュールのみ.
        '''</summary>
        Public Shared ReadOnly Property Res_1Module() As String
            Get
                Return ResourceManager.GetString("Res_1Module", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to すべて.
        '''</summary>
        Public Shared ReadOnly Property Res_All() As String
            Get
                Return ResourceManager.GetString("Res_All", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to BigEndian.
        '''</summary>
        Public Shared ReadOnly Property Res_BigEndian() As String
            Get
                Return ResourceManager.GetString("Res_BigEndian", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to バックアップ.
        '''</summary>
        Public Shared ReadOnly Property Res_BroadWin() As String
            Get
                Return ResourceManager.GetString("Res_BroadWin", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to キャンセル.
        '''</summary>
        Public Shared ReadOnly Property Res_Cancel1() As String
            Get
                Return ResourceManager.GetString("Res_Cancel1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to CAN通信設定.
        '''</summary>
        Public Shared ReadOnly Property Res_CANCom() As String
            Get
                Return ResourceManager.GetString("Res_CANCom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to コマンド.
        '''</summary>
        Public Shared ReadOnly Property Res_Command() As String
            Get
                Return ResourceManager.GetString("Res_Command", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 通信モジュール(設定).
        '''</summary>
        Public Shared ReadOnly Property Res_ComModule() As String
            Get
                Return ResourceManager.GetString("Res_ComModule", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 通信モジュール(データ).
        '''</summary>
        Public Shared ReadOnly Property Res_ComModule2() As String
            Get
                Return ResourceManager.GetString("Res_ComModule2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 継続.
        '''</summary>
        Public Shared ReadOnly Property Res_Continue() As String
            Get
                Return ResourceManager.GetString("Res_Continue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to デバイスX．.
        '''</summary>
        Public Shared ReadOnly Property Res_DeviceXplorer() As String
            Get
                Return ResourceManager.GetString("Res_DeviceXplorer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 現在設定を取得するとIPアドレス等も読み込まれます。OKを押すと続行します。変更した設定値は失われます。.
        '''</summary>
        Public Shared ReadOnly Property Res_GetSettingError() As String
            Get
                Return ResourceManager.GetString("Res_GetSettingError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to LittleEndian.
        '''</summary>
        Public Shared ReadOnly Property Res_LittleEndian() As String
            Get
                Return ResourceManager.GetString("Res_LittleEndian", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Modbus共有レジスタ.
        '''</summary>
        Public Shared ReadOnly Property Res_ModbusRegister() As String
            Get
                Return ResourceManager.GetString("Res_ModbusRegister", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to モニタ周期設定.
        '''</summary>
        Public Shared ReadOnly Property Res_MoniCycle() As String
            Get
                Return ResourceManager.GetString("Res_MoniCycle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 通信データ書込みをOKチェックを行っていないですが　CAN通信速度を変更してもいいですか?.
        '''</summary>
        Public Shared ReadOnly Property Res_SendCANBpsConfirm1() As String
            Get
                Return ResourceManager.GetString("Res_SendCANBpsConfirm1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 通信データ書込みをOKチェックした場合　ローカルに保存されたデータからCAN通信速度を変更　OKチェックしていない場合　能力から見れるデータからCAN通信速度を変更する.
        '''</summary>
        Public Shared ReadOnly Property Res_SendCANBpsConfirm2() As String
            Get
                Return ResourceManager.GetString("Res_SendCANBpsConfirm2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to チェックを入れた場合、作成済みの通信関連の設定データを変更して次の作成を開始できます。.
        '''</summary>
        Public Shared ReadOnly Property Res_SendCANBpsConfirm3() As String
            Get
                Return ResourceManager.GetString("Res_SendCANBpsConfirm3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to チェックを入れた場合、作成済みの通信関連の設定データを変更せずに継続して次の作成を開始します.
        '''</summary>
        Public Shared ReadOnly Property Res_SendCANBpsConfirm4() As String
            Get
                Return ResourceManager.GetString("Res_SendCANBpsConfirm4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to CAN通信速度変更を書き込みボタンを押せません.
        '''</summary>
        Public Shared ReadOnly Property Res_SendCANError1() As String
            Get
                Return ResourceManager.GetString("Res_SendCANError1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to データを作成中とデータ確認中はできません.
        '''</summary>
        Public Shared ReadOnly Property Res_SendCANError2() As String
            Get
                Return ResourceManager.GetString("Res_SendCANError2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to CAN通信速度を送信完了しました.
        '''</summary>
        Public Shared ReadOnly Property Res_SendCANOK() As String
            Get
                Return ResourceManager.GetString("Res_SendCANOK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to HL2内に保存済みの該当のIOフォルダ内のファイルをすべて先に削除して上書きする形です。本当に通信データを書き込みますか？.
        '''</summary>
        Public Shared ReadOnly Property Res_SendConfirm() As String
            Get
                Return ResourceManager.GetString("Res_SendConfirm", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Modbus通信のエンディアンを正しく書き込み完了しました.
        '''</summary>
        Public Shared ReadOnly Property Res_SendModbusEndianOK() As String
            Get
                Return ResourceManager.GetString("Res_SendModbusEndianOK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 情報を表示.
        '''</summary>
        Public Shared ReadOnly Property Res_ShowInfo() As String
            Get
                Return ResourceManager.GetString("Res_ShowInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 停止.
        '''</summary>
        Public Shared ReadOnly Property Res_Stop() As String
            Get
                Return ResourceManager.GetString("Res_Stop", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 保守用 (CPUの更新、デバイスX．).
        '''</summary>
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to CPUの更新、デバイスX．実行を開始.
        '''</summary>
        Public Shared ReadOnly Property Res_VerComment() As String
            Get
                Return ResourceManager.GetString("Res_VerComment", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class DialogManageMode_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.DialogManageMode_Res", GetType(DialogManageMode_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 設定を変更する.
        '''</summary>
        Public Shared ReadOnly Property Res_ChangeSetting() As String
            Get
                Return ResourceManager.GetString("Res_ChangeSetting", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 入力.
        '''</summary>
        Public Shared ReadOnly Property Res_Entry() As String
            Get
                Return ResourceManager.GetString("Res_Entry", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to モード操作.
        '''</summary>
        Public Shared ReadOnly Property Res_LoginMode() As String
            Get
                Return ResourceManager.GetString("Res_LoginMode", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 使わない.
        '''</summary>
        Public Shared ReadOnly Property Res_NotUse() As String
            Get
                Return ResourceManager.GetString("Res_NotUse", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to パスワード1.
        '''</summary>
        Public Shared ReadOnly Property Res_Password1() As String
            Get
                Return ResourceManager.GetString("Res_Password1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to パスワード2.
        '''</summary>
        Public Shared ReadOnly Property Res_Password2() As String
            Get
                Return ResourceManager.GetString("Res_Password2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to パスワード1と２の入力が異なっています.
        '''</summary>
        Public Shared ReadOnly Property Res_PasswordInputError() As String
            Get
                Return ResourceManager.GetString("Res_PasswordInputError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to パスワードを入力してください.
        '''</summary>
        Public Shared ReadOnly Property Res_PasswordNothingError() As String
            Get
                Return ResourceManager.GetString("Res_PasswordNothingError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to モード管理.
        '''</summary>
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to モード操作を使用.
        '''</summary>
        Public Shared ReadOnly Property Res_UseNote() As String
            Get
                Return ResourceManager.GetString("Res_UseNote", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class DialogMonitorSetting_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.DialogMonitorSetting_Res", GetType(DialogMonitorSetting_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 通信モジュールのモニタ周期設定をすることでSmartSiteを開いた際に自動で通信を開始します.
        '''</summary>
        Public Shared ReadOnly Property Res_AutoStart() As String
            Get
                Return ResourceManager.GetString("Res_AutoStart", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to モニタ周期設定を行わないと通信が自動で開始されない場合があります.
        '''</summary>
        Public Shared ReadOnly Property Res_AutoStartToolTip() As String
            Get
                Return ResourceManager.GetString("Res_AutoStartToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 通信モジュール.
        '''</summary>
        Public Shared ReadOnly Property Res_ComCycle() As String
            Get
                Return ResourceManager.GetString("Res_ComCycle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to (2000～45000)[ms].
        '''</summary>
        Public Shared ReadOnly Property Res_msRange() As String
            Get
                Return ResourceManager.GetString("Res_msRange", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to モニタ対象の通信モジュールのモニタ周期[ms]を指定してください.
        '''</summary>
        Public Shared ReadOnly Property Res_NumIntervalToolTip() As String
            Get
                Return ResourceManager.GetString("Res_NumIntervalToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to モニタ周期設定.
        '''</summary>
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class DialogVersionUp_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.DialogVersionUp_Res", GetType(DialogVersionUp_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 1モジュールのみ.
        '''</summary>
        Public Shared ReadOnly Property Res_1Module() As String
            Get
                Return ResourceManager.GetString("Res_1Module", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to すべての通信モジュール.
        '''</summary>
        Public Shared ReadOnly Property Res_AllComModule() As String
            Get
                Return ResourceManager.GetString("Res_AllComModule", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to すべて.
        '''</summary>
        Public Shared ReadOnly Property Res_AllModule() As String
            Get
                Return ResourceManager.GetString("Res_AllModule", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to キャンセル.
        '''</summary>
        Public Shared ReadOnly Property Res_Cancel() As String
            Get
                Return ResourceManager.GetString("Res_Cancel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 通信モジュール.
        '''</summary>
        Public Shared ReadOnly Property Res_ComModule() As String
            Get
                Return ResourceManager.GetString("Res_ComModule", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 通信モジュール.
        '''</summary>
        Public Shared ReadOnly Property Res_ComModule2() As String
            Get
                Return ResourceManager.GetString("Res_ComModule2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 計測およびその他モジュール.
        '''</summary>
        Public Shared ReadOnly Property Res_MeasModule() As String
            Get
                Return ResourceManager.GetString("Res_MeasModule", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 開始.
        '''</summary>
        Public Shared ReadOnly Property Res_Start() As String
            Get
                Return ResourceManager.GetString("Res_Start", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 停止.
        '''</summary>
        Public Shared ReadOnly Property Res_Stop() As String
            Get
                Return ResourceManager.GetString("Res_Stop", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to CPU更新.
        '''</summary>
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 更新.
        '''</summary>
        Public Shared ReadOnly Property Res_VerUp() As String
            Get
                Return ResourceManager.GetString("Res_VerUp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to CPU更新時、OSバージョンとプロジェクト構成を整合させる場合はHL2電源オフ後に実行してください。.
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpCaution1() As String
            Get
                Return ResourceManager.GetString("Res_VerUpCaution1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ただし、CPUのみの更新は電源オフは必要ありません。.
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpCaution2() As String
            Get
                Return ResourceManager.GetString("Res_VerUpCaution2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 計測通信モジュールUI 更新には電源オフなしでは失敗します。と表示されたらOSバージョンとプロジェクト構成が一致していないため必ず電源をオフして下さい。.
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpCaution3() As String
            Get
                Return ResourceManager.GetString("Res_VerUpCaution3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to お知らせ.
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpCaution4() As String
            Get
                Return ResourceManager.GetString("Res_VerUpCaution4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 通信モジュールのFW更新は1つずつ電源を落とさずに実行してください.
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpCaution5() As String
            Get
                Return ResourceManager.GetString("Res_VerUpCaution5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 全 {0} モジュール中で失敗したモジュール数.
        '''</summary>
        Public Shared ReadOnly Property Res_VerupFailNum() As String
            Get
                Return ResourceManager.GetString("Res_VerupFailNum", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 更新するモジュール.
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpModuleNum() As String
            Get
                Return ResourceManager.GetString("Res_VerUpModuleNum", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 更新を中断しました.
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpStop() As String
            Get
                Return ResourceManager.GetString("Res_VerUpStop", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Form2354CfExplorer_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Form2354CfExplorer_Res", GetType(Form2354CfExplorer_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 閉じる.
        '''</summary>
        Public Shared ReadOnly Property Res_ButtClose() As String
            Get
                Return ResourceManager.GetString("Res_ButtClose", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to CFの情報を取得.
        '''</summary>
        Public Shared ReadOnly Property Res_ButtGetInfo() As String
            Get
                Return ResourceManager.GetString("Res_ButtGetInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to CFエクスプローラー.
        '''</summary>
        Public Shared ReadOnly Property Res_CfExplorer() As String
            Get
                Return ResourceManager.GetString("Res_CfExplorer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 選択しているHRPファイル.
        '''</summary>
        Public Shared ReadOnly Property Res_DelMsg1() As String
            Get
                Return ResourceManager.GetString("Res_DelMsg1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to を本当に削除しますか?.
        '''</summary>
        Public Shared ReadOnly Property Res_DelMsg2() As String
            Get
                Return ResourceManager.GetString("Res_DelMsg2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ファイルの削除.
        '''</summary>
        Public Shared ReadOnly Property Res_DelMsg3() As String
            Get
                Return ResourceManager.GetString("Res_DelMsg3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to フォルダーかHRPファイルを選択してください.
        '''</summary>
        Public Shared ReadOnly Property Res_ErrMsg1() As String
            Get
                Return ResourceManager.GetString("Res_ErrMsg1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to HRPファイル以外が選択されています.
        '''</summary>
        Public Shared ReadOnly Property Res_ErrMsg2() As String
            Get
                Return ResourceManager.GetString("Res_ErrMsg2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to フォルダーが選択されています.
        '''</summary>
        Public Shared ReadOnly Property Res_ErrMsg3() As String
            Get
                Return ResourceManager.GetString("Res_ErrMsg3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to HRPファイルを選択してください.
        '''</summary>
        Public Shared ReadOnly Property Res_Info1() As String
            Get
                Return ResourceManager.GetString("Res_Info1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to プロジェクト構成のSDカードかCFの中身を見ることができます.
        '''</summary>
        Public Shared ReadOnly Property Res_Info2() As String
            Get
                Return ResourceManager.GetString("Res_Info2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to CFの中のHRPファイルを選択してください.
        '''</summary>
        Public Shared ReadOnly Property Res_InfoMsg1() As String
            Get
                Return ResourceManager.GetString("Res_InfoMsg1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to HRPファイルをHEXファイルに変換する場合、[上書き保存]にチェックを入れてください.
        '''</summary>
        Public Shared ReadOnly Property Res_InfoMsg2() As String
            Get
                Return ResourceManager.GetString("Res_InfoMsg2", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Form2354ReadCF_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Form2354ReadCF_Res", GetType(Form2354ReadCF_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 変換の際、[上書き保存]にチェックを入れてください.
        '''</summary>
        Public Shared ReadOnly Property Res_2343Info1() As String
            Get
                Return ResourceManager.GetString("Res_2343Info1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to cfファイル形式ですのでファイルビュワーは開けません.
        '''</summary>
        Public Shared ReadOnly Property Res_2343Info2() As String
            Get
                Return ResourceManager.GetString("Res_2343Info2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to BinファイルとHEXファイルはコンバートしなくても開けます.
        '''</summary>
        Public Shared ReadOnly Property Res_2343Info3() As String
            Get
                Return ResourceManager.GetString("Res_2343Info3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ビュワー開く.
        '''</summary>
        Public Shared ReadOnly Property Res_2343Info4() As String
            Get
                Return ResourceManager.GetString("Res_2343Info4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Binファイル開く.
        '''</summary>
        Public Shared ReadOnly Property Res_AutoView() As String
            Get
                Return ResourceManager.GetString("Res_AutoView", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to コンバート:.
        '''</summary>
        Public Shared ReadOnly Property Res_Conv() As String
            Get
                Return ResourceManager.GetString("Res_Conv", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to まで.
        '''</summary>
        Public Shared ReadOnly Property Res_End() As String
            Get
                Return ResourceManager.GetString("Res_End", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to すでに存在します.上書き保存しますか.
        '''</summary>
        Public Shared ReadOnly Property Res_FileExist1() As String
            Get
                Return ResourceManager.GetString("Res_FileExist1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 上書き保存をチェックしてください.
        '''</summary>
        Public Shared ReadOnly Property Res_FileExistError() As String
            Get
                Return ResourceManager.GetString("Res_FileExistError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to HRPファイル(*.hrp)|*.Hrp|BINファイル(*.bin)|*.bin.
        '''</summary>
        Public Shared ReadOnly Property Res_Filter() As String
            Get
                Return ResourceManager.GetString("Res_Filter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to フォルダー.
        '''</summary>
        Public Shared ReadOnly Property Res_Folder() As String
            Get
                Return ResourceManager.GetString("Res_Folder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to CfReader.
        '''</summary>
        Public Shared ReadOnly Property Res_Head1() As String
            Get
                Return ResourceManager.GetString("Res_Head1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to SDカードかCFの中身を見ることができます.
        '''</summary>
        Public Shared ReadOnly Property Res_Info1() As String
            Get
                Return ResourceManager.GetString("Res_Info1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 終了しました.
        '''</summary>
        Public Shared ReadOnly Property Res_JobCompleted() As String
            Get
                Return ResourceManager.GetString("Res_JobCompleted", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to で変換完了数 .
        '''</summary>
        Public Shared ReadOnly Property Res_JobCompletedError() As String
            Get
                Return ResourceManager.GetString("Res_JobCompletedError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to HL1から読み込みに失敗しました.
        '''</summary>
        Public Shared ReadOnly Property Res_ModuleList1() As String
            Get
                Return ResourceManager.GetString("Res_ModuleList1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to からのHRPファイルがブートフォルダー内に2つ以上あります.
        '''</summary>
        Public Shared ReadOnly Property Res_ModuleList2() As String
            Get
                Return ResourceManager.GetString("Res_ModuleList2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ブートフォルダーの中身を確認してください.
        '''</summary>
        Public Shared ReadOnly Property Res_ModuleList3() As String
            Get
                Return ResourceManager.GetString("Res_ModuleList3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to に読み込むHRPファイルの指定が不正です.
        '''</summary>
        Public Shared ReadOnly Property Res_OpenHrpFileError1() As String
            Get
                Return ResourceManager.GetString("Res_OpenHrpFileError1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to フォルダー内に存在するか確認してください.
        '''</summary>
        Public Shared ReadOnly Property Res_OpenHrpFileError2() As String
            Get
                Return ResourceManager.GetString("Res_OpenHrpFileError2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to オプション.
        '''</summary>
        Public Shared ReadOnly Property Res_Option() As String
            Get
                Return ResourceManager.GetString("Res_Option", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ）.
        '''</summary>
        Public Shared ReadOnly Property Res_Parenthesis2() As String
            Get
                Return ResourceManager.GetString("Res_Parenthesis2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 範囲:.
        '''</summary>
        Public Shared ReadOnly Property Res_Range() As String
            Get
                Return ResourceManager.GetString("Res_Range", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 読込.
        '''</summary>
        Public Shared ReadOnly Property Res_Read() As String
            Get
                Return ResourceManager.GetString("Res_Read", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 読込範囲(.
        '''</summary>
        Public Shared ReadOnly Property Res_Read1() As String
            Get
                Return ResourceManager.GetString("Res_Read1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 読込中.
        '''</summary>
        Public Shared ReadOnly Property Res_Read2() As String
            Get
                Return ResourceManager.GetString("Res_Read2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 読込設定(.
        '''</summary>
        Public Shared ReadOnly Property Res_Read3() As String
            Get
                Return ResourceManager.GetString("Res_Read3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 読込範囲.
        '''</summary>
        Public Shared ReadOnly Property Res_ReadDataRange() As String
            Get
                Return ResourceManager.GetString("Res_ReadDataRange", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to の読込設定が無効です.
        '''</summary>
        Public Shared ReadOnly Property Res_ReadDataRangeError1() As String
            Get
                Return ResourceManager.GetString("Res_ReadDataRangeError1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 読込範囲、読込後の保存先を設定してください.
        '''</summary>
        Public Shared ReadOnly Property Res_ReadDataRangeError2() As String
            Get
                Return ResourceManager.GetString("Res_ReadDataRangeError2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 上記で設定中の読込範囲とは異なる設定で読込範囲が登録されます.
        '''</summary>
        Public Shared ReadOnly Property Res_ReadFolderNotice1() As String
            Get
                Return ResourceManager.GetString("Res_ReadFolderNotice1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to CFからのビュワー表示後に読込範囲の設定は反映されません.
        '''</summary>
        Public Shared ReadOnly Property Res_ReadFolderNotice2() As String
            Get
                Return ResourceManager.GetString("Res_ReadFolderNotice2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 読込範囲.
        '''</summary>
        Public Shared ReadOnly Property Res_ReadRange() As String
            Get
                Return ResourceManager.GetString("Res_ReadRange", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 読込設定.
        '''</summary>
        Public Shared ReadOnly Property Res_ReadSet() As String
            Get
                Return ResourceManager.GetString("Res_ReadSet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 参照.
        '''</summary>
        Public Shared ReadOnly Property Res_RefRead() As String
            Get
                Return ResourceManager.GetString("Res_RefRead", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 保存先が見つかりません. 保存先を設定するフォルダーを設定してください.
        '''</summary>
        Public Shared ReadOnly Property Res_RefSaveError() As String
            Get
                Return ResourceManager.GetString("Res_RefSaveError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 保存先フォルダー参照.
        '''</summary>
        Public Shared ReadOnly Property Res_RefSaveTitle() As String
            Get
                Return ResourceManager.GetString("Res_RefSaveTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 保存.
        '''</summary>
        Public Shared ReadOnly Property Res_Save() As String
            Get
                Return ResourceManager.GetString("Res_Save", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 保存設定.
        '''</summary>
        Public Shared ReadOnly Property Res_SaveSet() As String
            Get
                Return ResourceManager.GetString("Res_SaveSet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 開始.
        '''</summary>
        Public Shared ReadOnly Property Res_Start() As String
            Get
                Return ResourceManager.GetString("Res_Start", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 電源を入れる前にHDからビュワー、デバッガーを起動している場合、ビュワー、デバッガーは1度閉じて下さい.
        '''</summary>
        Public Shared ReadOnly Property Res_StartError1() As String
            Get
                Return ResourceManager.GetString("Res_StartError1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 通信後、またはもう一度接続し直すとデバッガーから通信可能になります.
        '''</summary>
        Public Shared ReadOnly Property Res_StartError2() As String
            Get
                Return ResourceManager.GetString("Res_StartError2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to CfReaderではデバッガーの通信という認識であり、読込後の通信モジュールの一括書込みでセキュリティーキー解除などの問題が起きています.
        '''</summary>
        Public Shared ReadOnly Property Res_StartError3() As String
            Get
                Return ResourceManager.GetString("Res_StartError3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to から.
        '''</summary>
        Public Shared ReadOnly Property Res_Tilde() As String
            Get
                Return ResourceManager.GetString("Res_Tilde", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to V.
        '''</summary>
        Public Shared ReadOnly Property Res_Viewer() As String
            Get
                Return ResourceManager.GetString("Res_Viewer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 読み込み中です.
        '''</summary>
        Public Shared ReadOnly Property Res_WaitMsg() As String
            Get
                Return ResourceManager.GetString("Res_WaitMsg", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Form2354WriteConfigToCF_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Form2354WriteConfigToCF_Res", GetType(Form2354WriteConfigToCF_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to HL2に既に存在する同名の2354の設定ファイルは上書きされません.
        '''</summary>
        Public Shared ReadOnly Property Res_2354ConfigExistError() As String
            Get
                Return ResourceManager.GetString("Res_2354ConfigExistError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ボリューム名は必ず同じに統一してください.
        '''</summary>
        Public Shared ReadOnly Property Res_2354ConfigExistWarning1() As String
            Get
                Return ResourceManager.GetString("Res_2354ConfigExistWarning1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to HL2側にすでに存在する場合、そちらの2354設定ファイルは併用されます.
        '''</summary>
        Public Shared ReadOnly Property Res_2354ConfigExistWarning2() As String
            Get
                Return ResourceManager.GetString("Res_2354ConfigExistWarning2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to キャンセル.
        '''</summary>
        Public Shared ReadOnly Property Res_Cancel() As String
            Get
                Return ResourceManager.GetString("Res_Cancel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to HL2のフォルダー/ファイルを削除するには空き領域が足りません.
        '''</summary>
        Public Shared ReadOnly Property Res_CFCapacityError() As String
            Get
                Return ResourceManager.GetString("Res_CFCapacityError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to フル(1024MB)の場合のみSDカードとして2354をHL2に使用できます.
        '''</summary>
        Public Shared ReadOnly Property Res_CFCapacityWarning1() As String
            Get
                Return ResourceManager.GetString("Res_CFCapacityWarning1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 1GB以上の場合HLにCFとしての使用が可能です.
        '''</summary>
        Public Shared ReadOnly Property Res_CFCapacityWarning2() As String
            Get
                Return ResourceManager.GetString("Res_CFCapacityWarning2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Day.
        '''</summary>
        Public Shared ReadOnly Property Res_Day() As String
            Get
                Return ResourceManager.GetString("Res_Day", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to CfWriter.
        '''</summary>
        Public Shared ReadOnly Property Res_Head1() As String
            Get
                Return ResourceManager.GetString("Res_Head1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to SDカードかCFにHL2プロジェクトの構成を書き込むことができます.
        '''</summary>
        Public Shared ReadOnly Property Res_Info1() As String
            Get
                Return ResourceManager.GetString("Res_Info1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to メモリカードを先にパソコンへ接続してください.
        '''</summary>
        Public Shared ReadOnly Property Res_Info2() As String
            Get
                Return ResourceManager.GetString("Res_Info2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to カードリーダーなしで問題なく使用できます.
        '''</summary>
        Public Shared ReadOnly Property Res_Info3() As String
            Get
                Return ResourceManager.GetString("Res_Info3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ドライブリスト登録時にエラー.
        '''</summary>
        Public Shared ReadOnly Property Res_MakeDriveListError() As String
            Get
                Return ResourceManager.GetString("Res_MakeDriveListError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to フルに設定し直してください.
        '''</summary>
        Public Shared ReadOnly Property Res_Msg1() As String
            Get
                Return ResourceManager.GetString("Res_Msg1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 最新.
        '''</summary>
        Public Shared ReadOnly Property Res_Reflesh() As String
            Get
                Return ResourceManager.GetString("Res_Reflesh", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to HL2に以下のファイルを書き込みますか.
        '''</summary>
        Public Shared ReadOnly Property Res_Save() As String
            Get
                Return ResourceManager.GetString("Res_Save", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to HL2に書き込み.
        '''</summary>
        Public Shared ReadOnly Property Res_Save2354() As String
            Get
                Return ResourceManager.GetString("Res_Save2354", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 書き込み先.
        '''</summary>
        Public Shared ReadOnly Property Res_SaveDrive() As String
            Get
                Return ResourceManager.GetString("Res_SaveDrive", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to HL2クロスコンパイルができない場合、CFに書き込まれています.
        '''</summary>
        Public Shared ReadOnly Property Res_SaveError1() As String
            Get
                Return ResourceManager.GetString("Res_SaveError1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to フォルダー内部の構成が異なる可能性があるため、CfWriter実行前に最新化してください.
        '''</summary>
        Public Shared ReadOnly Property Res_SaveError2() As String
            Get
                Return ResourceManager.GetString("Res_SaveError2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 書込.
        '''</summary>
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 他アプリ異常終了によりHL2に書き込めません.
        '''</summary>
        Public Shared ReadOnly Property Res_Write2354ConfigToCFError() As String
            Get
                Return ResourceManager.GetString("Res_Write2354ConfigToCFError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to HL2に書き込みが完了しました.
        '''</summary>
        Public Shared ReadOnly Property Res_WriteSuccess() As String
            Get
                Return ResourceManager.GetString("Res_WriteSuccess", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
