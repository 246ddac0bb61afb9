Option Strict On
Option Explicit On


Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class FormTest_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormTest_Res", GetType(FormTest_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_2351() As String
            Get
                Return ResourceManager.GetString("Res_2351", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2354RecordNotStop1() As String
            Get
                Return ResourceManager.GetString("Res_2354RecordNotStop1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2354RecordNotStop2() As String
            Get
                Return ResourceManager.GetString("Res_2354RecordNotStop2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmDataCollectConfirm() As String
            Get
                Return ResourceManager.GetString("Res_AlarmDataCollectConfirm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmDataCollectEnd() As String
            Get
                Return ResourceManager.GetString("Res_AlarmDataCollectEnd", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmFunction() As String
            Get
                Return ResourceManager.GetString("Res_AlarmFunction", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmInt2Pc() As String
            Get
                Return ResourceManager.GetString("Res_AlarmInt2Pc", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmSetMove() As String
            Get
                Return ResourceManager.GetString("Res_AlarmSetMove", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmSetMove1() As String
            Get
                Return ResourceManager.GetString("Res_AlarmSetMove1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmSetMove2() As String
            Get
                Return ResourceManager.GetString("Res_AlarmSetMove2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmSetMoveEnd() As String
            Get
                Return ResourceManager.GetString("Res_AlarmSetMoveEnd", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmSettingNote() As String
            Get
                Return ResourceManager.GetString("Res_AlarmSettingNote", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmSettingNote2() As String
            Get
                Return ResourceManager.GetString("Res_AlarmSettingNote2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ButtonFilter() As String
            Get
                Return ResourceManager.GetString("Res_ButtonFilter", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Check2304EdgeSelect() As String
            Get
                Return ResourceManager.GetString("Res_Check2304EdgeSelect", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Check2305PreHeat() As String
            Get
                Return ResourceManager.GetString("Res_Check2305PreHeat", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Check2341OperatingTime() As String
            Get
                Return ResourceManager.GetString("Res_Check2341OperatingTime", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ChkAlarmAtRecInteval() As String
            Get
                Return ResourceManager.GetString("Res_ChkAlarmAtRecInteval", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ChkLoginMode() As String
            Get
                Return ResourceManager.GetString("Res_ChkLoginMode", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Close() As String
            Get
                Return ResourceManager.GetString("Res_Close", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Collect1s() As String
            Get
                Return ResourceManager.GetString("Res_Collect1s", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Com() As String
            Get
                Return ResourceManager.GetString("Res_Com", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComModule() As String
            Get
                Return ResourceManager.GetString("Res_ComModule", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComSet() As String
            Get
                Return ResourceManager.GetString("Res_ComSet", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DispExtApp() As String
            Get
                Return ResourceManager.GetString("Res_DispExtApp", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DispMemoryFullStop() As String
            Get
                Return ResourceManager.GetString("Res_DispMemoryFullStop", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DispVirtualModule() As String
            Get
                Return ResourceManager.GetString("Res_DispVirtualModule", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DivideRecFolder() As String
            Get
                Return ResourceManager.GetString("Res_DivideRecFolder", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DummyFile() As String
            Get
                Return ResourceManager.GetString("Res_DummyFile", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_from() As String
            Get
                Return ResourceManager.GetString("Res_from", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Gather1() As String
            Get
                Return ResourceManager.GetString("Res_Gather1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Gather1Confirm1() As String
            Get
                Return ResourceManager.GetString("Res_Gather1Confirm1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Gather1Confirm2() As String
            Get
                Return ResourceManager.GetString("Res_Gather1Confirm2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Gather1Confirm3() As String
            Get
                Return ResourceManager.GetString("Res_Gather1Confirm3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Gather2() As String
            Get
                Return ResourceManager.GetString("Res_Gather2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupFilter() As String
            Get
                Return ResourceManager.GetString("Res_GroupFilter", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupManageMode() As String
            Get
                Return ResourceManager.GetString("Res_GroupManageMode", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IntAlarm() As String
            Get
                Return ResourceManager.GetString("Res_IntAlarm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Integ() As String
            Get
                Return ResourceManager.GetString("Res_Integ", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LabelFilter() As String
            Get
                Return ResourceManager.GetString("Res_LabelFilter", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LabelSec() As String
            Get
                Return ResourceManager.GetString("Res_LabelSec", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LanEveryDisconnect1() As String
            Get
                Return ResourceManager.GetString("Res_LanEveryDisconnect1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LanEveryDisconnect2() As String
            Get
                Return ResourceManager.GetString("Res_LanEveryDisconnect2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LanRetryOnConnectError1() As String
            Get
                Return ResourceManager.GetString("Res_LanRetryOnConnectError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LanRetryOnConnectError2() As String
            Get
                Return ResourceManager.GetString("Res_LanRetryOnConnectError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LogChanged() As String
            Get
                Return ResourceManager.GetString("Res_LogChanged", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Maintenance() As String
            Get
                Return ResourceManager.GetString("Res_Maintenance", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Make() As String
            Get
                Return ResourceManager.GetString("Res_Make", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MapEditor() As String
            Get
                Return ResourceManager.GetString("Res_MapEditor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MemoryFullStop() As String
            Get
                Return ResourceManager.GetString("Res_MemoryFullStop", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Minute() As String
            Get
                Return ResourceManager.GetString("Res_Minute", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleSetting() As String
            Get
                Return ResourceManager.GetString("Res_ModuleSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleVerup() As String
            Get
                Return ResourceManager.GetString("Res_ModuleVerup", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleVirsion() As String
            Get
                Return ResourceManager.GetString("Res_ModuleVirsion", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MsgAlarmInt2Pc() As String
            Get
                Return ResourceManager.GetString("Res_MsgAlarmInt2Pc", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Note() As String
            Get
                Return ResourceManager.GetString("Res_Note", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Note2() As String
            Get
                Return ResourceManager.GetString("Res_Note2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Note3() As String
            Get
                Return ResourceManager.GetString("Res_Note3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Other() As String
            Get
                Return ResourceManager.GetString("Res_Other", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RadioLog() As String
            Get
                Return ResourceManager.GetString("Res_RadioLog", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Really() As String
            Get
                Return ResourceManager.GetString("Res_Really", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Rec() As String
            Get
                Return ResourceManager.GetString("Res_Rec", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecDataGather1() As String
            Get
                Return ResourceManager.GetString("Res_RecDataGather1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecDataGather2() As String
            Get
                Return ResourceManager.GetString("Res_RecDataGather2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecDataGather3() As String
            Get
                Return ResourceManager.GetString("Res_RecDataGather3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Record() As String
            Get
                Return ResourceManager.GetString("Res_Record", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecordNote() As String
            Get
                Return ResourceManager.GetString("Res_RecordNote", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecordNote2() As String
            Get
                Return ResourceManager.GetString("Res_RecordNote2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecordNotStop1() As String
            Get
                Return ResourceManager.GetString("Res_RecordNotStop1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecordNotStop2() As String
            Get
                Return ResourceManager.GetString("Res_RecordNotStop2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecordNotStop3() As String
            Get
                Return ResourceManager.GetString("Res_RecordNotStop3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ReportNote() As String
            Get
                Return ResourceManager.GetString("Res_ReportNote", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Rewriting() As String
            Get
                Return ResourceManager.GetString("Res_Rewriting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Simulation() As String
            Get
                Return ResourceManager.GetString("Res_Simulation", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Superscription() As String
            Get
                Return ResourceManager.GetString("Res_Superscription", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeOperation() As String
            Get
                Return ResourceManager.GetString("Res_TimeOperation", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_to() As String
            Get
                Return ResourceManager.GetString("Res_to", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ToolBar() As String
            Get
                Return ResourceManager.GetString("Res_ToolBar", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Version() As String
            Get
                Return ResourceManager.GetString("Res_Version", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Version2() As String
            Get
                Return ResourceManager.GetString("Res_Version2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WaveCollect() As String
            Get
                Return ResourceManager.GetString("Res_WaveCollect", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ZeroSuppress() As String
            Get
                Return ResourceManager.GetString("Res_ZeroSuppress", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
