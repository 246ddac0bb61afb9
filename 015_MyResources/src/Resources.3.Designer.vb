Option Strict On
Option Explicit On

Imports System

Namespace Global.Brilavel.SmartSite.LibLayout.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormBaseMonitor_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormBaseMonitor_Res", GetType(FormBaseMonitor_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_Alarm() As String
            Get
                Return ResourceManager.GetString("Res_Alarm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Allow() As String
            Get
                Return ResourceManager.GetString("Res_Allow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BackColor() As String
            Get
                Return ResourceManager.GetString("Res_BackColor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Button() As String
            Get
                Return ResourceManager.GetString("Res_Button", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Close() As String
            Get
                Return ResourceManager.GetString("Res_Close", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Copy() As String
            Get
                Return ResourceManager.GetString("Res_Copy", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ExrMin() As String
            Get
                Return ResourceManager.GetString("Res_ExrMin", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ForeColor() As String
            Get
                Return ResourceManager.GetString("Res_ForeColor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Graph() As String
            Get
                Return ResourceManager.GetString("Res_Graph", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Item() As String
            Get
                Return ResourceManager.GetString("Res_Item", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Max() As String
            Get
                Return ResourceManager.GetString("Res_Max", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Mdl() As String
            Get
                Return ResourceManager.GetString("Res_Mdl", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Min() As String
            Get
                Return ResourceManager.GetString("Res_Min", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Move() As String
            Get
                Return ResourceManager.GetString("Res_Move", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Normal() As String
            Get
                Return ResourceManager.GetString("Res_Normal", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NotAllow() As String
            Get
                Return ResourceManager.GetString("Res_NotAllow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Set() As String
            Get
                Return ResourceManager.GetString("Res_Set", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Size() As String
            Get
                Return ResourceManager.GetString("Res_Size", resourceCulture)
            End Get
        End Property
    End Class
End Namespace

Namespace Global.Brilavel.SmartSite.MainObject.My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormCheckMsg_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormCheckMsg_Res", GetType(FormCheckMsg_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースに対し、
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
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
        
        Public Shared ReadOnly Property Res_Cancel1() As String
            Get
                Return ResourceManager.GetString("Res_Cancel1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Com() As String
            Get
                Return ResourceManager.GetString("Res_Com", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_List() As String
            Get
                Return ResourceManager.GetString("Res_List", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Log() As String
            Get
                Return ResourceManager.GetString("Res_Log", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Status() As String
            Get
                Return ResourceManager.GetString("Res_Status", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Wait() As String
            Get
                Return ResourceManager.GetString("Res_Wait", resourceCulture)
            End Get
        End Property
    End Class
End Namespace

Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormCollect_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormCollect_Res", GetType(FormCollect_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースに対し、
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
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
        
        Public Shared ReadOnly Property Res_CancelNote() As String
            Get
                Return ResourceManager.GetString("Res_CancelNote", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckError1() As String
            Get
                Return ResourceManager.GetString("Res_CheckError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckError2() As String
            Get
                Return ResourceManager.GetString("Res_CheckError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Collect() As String
            Get
                Return ResourceManager.GetString("Res_Collect", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CollectBlock() As String
            Get
                Return ResourceManager.GetString("Res_CollectBlock", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DataCollect() As String
            Get
                Return ResourceManager.GetString("Res_DataCollect", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ExtApp() As String
            Get
                Return ResourceManager.GetString("Res_ExtApp", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_hour() As String
            Get
                Return ResourceManager.GetString("Res_hour", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Interval() As String
            Get
                Return ResourceManager.GetString("Res_Interval", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_minute() As String
            Get
                Return ResourceManager.GetString("Res_minute", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleCheck() As String
            Get
                Return ResourceManager.GetString("Res_ModuleCheck", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleTypeAirMsg1() As String
            Get
                Return ResourceManager.GetString("Res_ModuleTypeAirMsg1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleTypeAirMsg2() As String
            Get
                Return ResourceManager.GetString("Res_ModuleTypeAirMsg2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NotDisp() As String
            Get
                Return ResourceManager.GetString("Res_NotDisp", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Nothing() As String
            Get
                Return ResourceManager.GetString("Res_Nothing", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Save() As String
            Get
                Return ResourceManager.GetString("Res_Save", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_second() As String
            Get
                Return ResourceManager.GetString("Res_second", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Time() As String
            Get
                Return ResourceManager.GetString("Res_Time", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormComCheck_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormComCheck_Res", GetType(FormComCheck_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースに対し、
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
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
        
        Public Shared ReadOnly Property Res_AddNote() As String
            Get
                Return ResourceManager.GetString("Res_AddNote", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AllCheck() As String
            Get
                Return ResourceManager.GetString("Res_AllCheck", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AllClear() As String
            Get
                Return ResourceManager.GetString("Res_AllClear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Check() As String
            Get
                Return ResourceManager.GetString("Res_Check", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CmdCheckError() As String
            Get
                Return ResourceManager.GetString("Res_CmdCheckError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Confirm() As String
            Get
                Return ResourceManager.GetString("Res_Confirm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ConfirmCheck() As String
            Get
                Return ResourceManager.GetString("Res_ConfirmCheck", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DefSetting() As String
            Get
                Return ResourceManager.GetString("Res_DefSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DeleteNote() As String
            Get
                Return ResourceManager.GetString("Res_DeleteNote", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DispDetail() As String
            Get
                Return ResourceManager.GetString("Res_DispDetail", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ExecModule() As String
            Get
                Return ResourceManager.GetString("Res_ExecModule", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_HideDetail() As String
            Get
                Return ResourceManager.GetString("Res_HideDetail", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleCheck() As String
            Get
                Return ResourceManager.GetString("Res_ModuleCheck", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleListCheck1() As String
            Get
                Return ResourceManager.GetString("Res_ModuleListCheck1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleListCheck2() As String
            Get
                Return ResourceManager.GetString("Res_ModuleListCheck2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleListCheck3() As String
            Get
                Return ResourceManager.GetString("Res_ModuleListCheck3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleListCheckError1() As String
            Get
                Return ResourceManager.GetString("Res_ModuleListCheckError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleListCheckError2() As String
            Get
                Return ResourceManager.GetString("Res_ModuleListCheckError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleListCheckError3() As String
            Get
                Return ResourceManager.GetString("Res_ModuleListCheckError3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleListCheckError4() As String
            Get
                Return ResourceManager.GetString("Res_ModuleListCheckError4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleSetting() As String
            Get
                Return ResourceManager.GetString("Res_ModuleSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NothingExecModule() As String
            Get
                Return ResourceManager.GetString("Res_NothingExecModule", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PcSetting() As String
            Get
                Return ResourceManager.GetString("Res_PcSetting", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormCommStat_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormCommStat_Res", GetType(FormCommStat_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースに対し、
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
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
        
        Public Shared ReadOnly Property Res_AvedBm() As String
            Get
                Return ResourceManager.GetString("Res_AvedBm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AveRecvArriveTime() As String
            Get
                Return ResourceManager.GetString("Res_AveRecvArriveTime", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AveRecvEndTime() As String
            Get
                Return ResourceManager.GetString("Res_AveRecvEndTime", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComState() As String
            Get
                Return ResourceManager.GetString("Res_ComState", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_dBm() As String
            Get
                Return ResourceManager.GetString("Res_dBm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_dBmMeas() As String
            Get
                Return ResourceManager.GetString("Res_dBmMeas", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_End() As String
            Get
                Return ResourceManager.GetString("Res_End", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Error() As String
            Get
                Return ResourceManager.GetString("Res_Error", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileOut() As String
            Get
                Return ResourceManager.GetString("Res_FileOut", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileOutMsg() As String
            Get
                Return ResourceManager.GetString("Res_FileOutMsg", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Judge() As String
            Get
                Return ResourceManager.GetString("Res_Judge", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Maintenance() As String
            Get
                Return ResourceManager.GetString("Res_Maintenance", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MaxdBm() As String
            Get
                Return ResourceManager.GetString("Res_MaxdBm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MaxRecvArriveTime() As String
            Get
                Return ResourceManager.GetString("Res_MaxRecvArriveTime", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MaxRecvEndTime() As String
            Get
                Return ResourceManager.GetString("Res_MaxRecvEndTime", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Meas() As String
            Get
                Return ResourceManager.GetString("Res_Meas", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MindBm() As String
            Get
                Return ResourceManager.GetString("Res_MindBm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MinRecvArriveTime() As String
            Get
                Return ResourceManager.GetString("Res_MinRecvArriveTime", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MinRecvEndTime() As String
            Get
                Return ResourceManager.GetString("Res_MinRecvEndTime", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NG() As String
            Get
                Return ResourceManager.GetString("Res_NG", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OK() As String
            Get
                Return ResourceManager.GetString("Res_OK", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecvRetry() As String
            Get
                Return ResourceManager.GetString("Res_RecvRetry", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Reset() As String
            Get
                Return ResourceManager.GetString("Res_Reset", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RoundMeas() As String
            Get
                Return ResourceManager.GetString("Res_RoundMeas", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Sankaku() As String
            Get
                Return ResourceManager.GetString("Res_Sankaku", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendRetry() As String
            Get
                Return ResourceManager.GetString("Res_SendRetry", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Statistics() As String
            Get
                Return ResourceManager.GetString("Res_Statistics", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Success() As String
            Get
                Return ResourceManager.GetString("Res_Success", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormDebugMsg_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormDebugMsg_Res", GetType(FormDebugMsg_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースに対し、
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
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
        
        Public Shared ReadOnly Property Res_AutoUpdate() As String
            Get
                Return ResourceManager.GetString("Res_AutoUpdate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComLog() As String
            Get
                Return ResourceManager.GetString("Res_ComLog", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComModule() As String
            Get
                Return ResourceManager.GetString("Res_ComModule", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_List() As String
            Get
                Return ResourceManager.GetString("Res_List", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Log() As String
            Get
                Return ResourceManager.GetString("Res_Log", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormDebug_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormDebug_Res", GetType(FormDebug_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースに対し、
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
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
        
        Public Shared ReadOnly Property Res_AutoUpdate() As String
            Get
                Return ResourceManager.GetString("Res_AutoUpdate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormExport_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormExport_Res", GetType(FormExport_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースに対し、
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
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
        
        Public Shared ReadOnly Property Res_AveOut() As String
            Get
                Return ResourceManager.GetString("Res_AveOut", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Close() As String
            Get
                Return ResourceManager.GetString("Res_Close", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CurSet() As String
            Get
                Return ResourceManager.GetString("Res_CurSet", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Filter() As String
            Get
                Return ResourceManager.GetString("Res_Filter", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FilterTitle() As String
            Get
                Return ResourceManager.GetString("Res_FilterTitle", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IDCommentMemberID() As String
            Get
                Return ResourceManager.GetString("Res_IDCommentMemberID", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_InstAveOut() As String
            Get
                Return ResourceManager.GetString("Res_InstAveOut", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_InstOut() As String
            Get
                Return ResourceManager.GetString("Res_InstOut", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModeSet() As String
            Get
                Return ResourceManager.GetString("Res_ModeSet", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModListCsvOut() As String
            Get
                Return ResourceManager.GetString("Res_ModListCsvOut", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Out() As String
            Get
                Return ResourceManager.GetString("Res_Out", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutFile() As String
            Get
                Return ResourceManager.GetString("Res_OutFile", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Ref() As String
            Get
                Return ResourceManager.GetString("Res_Ref", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormFileOut_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormFileOut_Res", GetType(FormFileOut_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースに対し、
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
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
        
        Public Shared ReadOnly Property Res_Cancel() As String
            Get
                Return ResourceManager.GetString("Res_Cancel", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DateRange() As String
            Get
                Return ResourceManager.GetString("Res_DateRange", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_File() As String
            Get
                Return ResourceManager.GetString("Res_File", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileExist() As String
            Get
                Return ResourceManager.GetString("Res_FileExist", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileExistError() As String
            Get
                Return ResourceManager.GetString("Res_FileExistError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileOpenAfterMake() As String
            Get
                Return ResourceManager.GetString("Res_FileOpenAfterMake", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileOut1() As String
            Get
                Return ResourceManager.GetString("Res_FileOut1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileOut2() As String
            Get
                Return ResourceManager.GetString("Res_FileOut2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileOverWrite() As String
            Get
                Return ResourceManager.GetString("Res_FileOverWrite", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Filter() As String
            Get
                Return ResourceManager.GetString("Res_Filter", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FilterTitle() As String
            Get
                Return ResourceManager.GetString("Res_FilterTitle", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MakeFileMsg() As String
            Get
                Return ResourceManager.GetString("Res_MakeFileMsg", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OpenFileError1() As String
            Get
                Return ResourceManager.GetString("Res_OpenFileError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OpenFileError2() As String
            Get
                Return ResourceManager.GetString("Res_OpenFileError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Ref() As String
            Get
                Return ResourceManager.GetString("Res_Ref", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Start() As String
            Get
                Return ResourceManager.GetString("Res_Start", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Tilda() As String
            Get
                Return ResourceManager.GetString("Res_Tilda", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TotalDaysConfirm1() As String
            Get
                Return ResourceManager.GetString("Res_TotalDaysConfirm1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TotalDaysConfirm2() As String
            Get
                Return ResourceManager.GetString("Res_TotalDaysConfirm2", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
