Namespace Global.Brilavel.SmartSite.MainObject.My.Resources
    
    '''<summary>
    '''  クラスはリソースなどを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
 <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Class Res_Common
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_Common", GetType(Res_Common).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Public Shared ReadOnly Property Res_add() As String
            Get
                Return ResourceManager.GetString("Res_add", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Alarm() As String
            Get
                Return ResourceManager.GetString("Res_Alarm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BackUpAll() As String
            Get
                Return ResourceManager.GetString("Res_BackUpAll", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BackUpComplete() As String
            Get
                Return ResourceManager.GetString("Res_BackUpComplete", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BackUpDestination() As String
            Get
                Return ResourceManager.GetString("Res_BackUpDestination", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BackUpFunc() As String
            Get
                Return ResourceManager.GetString("Res_BackUpFunc", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BackUpIncomplete() As String
            Get
                Return ResourceManager.GetString("Res_BackUpIncomplete", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BackUpLabel() As String
            Get
                Return ResourceManager.GetString("Res_BackUpLabel", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BackUpMethod() As String
            Get
                Return ResourceManager.GetString("Res_BackUpMethod", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BackUpNotFound() As String
            Get
                Return ResourceManager.GetString("Res_BackUpNotFound", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BackUpOne() As String
            Get
                Return ResourceManager.GetString("Res_BackUpOne", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ButCancel() As String
            Get
                Return ResourceManager.GetString("Res_ButCancel", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ButOK() As String
            Get
                Return ResourceManager.GetString("Res_ButOK", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ButRef() As String
            Get
                Return ResourceManager.GetString("Res_ButRef", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Cancel() As String
            Get
                Return ResourceManager.GetString("Res_Cancel", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CH() As String
            Get
                Return ResourceManager.GetString("Res_CH", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ChkOff() As String
            Get
                Return ResourceManager.GetString("Res_ChkOff", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ChkOn() As String
            Get
                Return ResourceManager.GetString("Res_ChkOn", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Dash() As String
            Get
                Return ResourceManager.GetString("Res_Dash", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_delete() As String
            Get
                Return ResourceManager.GetString("Res_delete", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Detail() As String
            Get
                Return ResourceManager.GetString("Res_Detail", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Edit() As String
            Get
                Return ResourceManager.GetString("Res_Edit", resourceCulture)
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
        
        Public Shared ReadOnly Property Res_FREQ() As String
            Get
                Return ResourceManager.GetString("Res_FREQ", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_I() As String
            Get
                Return ResourceManager.GetString("Res_I", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_I1() As String
            Get
                Return ResourceManager.GetString("Res_I1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_I2() As String
            Get
                Return ResourceManager.GetString("Res_I2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_I3() As String
            Get
                Return ResourceManager.GetString("Res_I3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_I4() As String
            Get
                Return ResourceManager.GetString("Res_I4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_I5() As String
            Get
                Return ResourceManager.GetString("Res_I5", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_I6() As String
            Get
                Return ResourceManager.GetString("Res_I6", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ID() As String
            Get
                Return ResourceManager.GetString("Res_ID", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Integ() As String
            Get
                Return ResourceManager.GetString("Res_Integ", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IsRecording() As String
            Get
                Return ResourceManager.GetString("Res_IsRecording", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Logic() As String
            Get
                Return ResourceManager.GetString("Res_Logic", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MAPEditor() As String
            Get
                Return ResourceManager.GetString("Res_MAPEditor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Max() As String
            Get
                Return ResourceManager.GetString("Res_Max", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MComment() As String
            Get
                Return ResourceManager.GetString("Res_MComment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Mean() As String
            Get
                Return ResourceManager.GetString("Res_Mean", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MEAS_A() As String
            Get
                Return ResourceManager.GetString("Res_MEAS_A", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MEAS_PT() As String
            Get
                Return ResourceManager.GetString("Res_MEAS_PT", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MEAS_TC() As String
            Get
                Return ResourceManager.GetString("Res_MEAS_TC", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MEAS_V() As String
            Get
                Return ResourceManager.GetString("Res_MEAS_V", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MeasItem() As String
            Get
                Return ResourceManager.GetString("Res_MeasItem", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MeasItem2306() As String
            Get
                Return ResourceManager.GetString("Res_MeasItem2306", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuONOFF() As String
            Get
                Return ResourceManager.GetString("Res_MenuONOFF", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Min() As String
            Get
                Return ResourceManager.GetString("Res_Min", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module2301() As String
            Get
                Return ResourceManager.GetString("Res_Module2301", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module2302() As String
            Get
                Return ResourceManager.GetString("Res_Module2302", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module2303() As String
            Get
                Return ResourceManager.GetString("Res_Module2303", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module2304() As String
            Get
                Return ResourceManager.GetString("Res_Module2304", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module2305() As String
            Get
                Return ResourceManager.GetString("Res_Module2305", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module2306() As String
            Get
                Return ResourceManager.GetString("Res_Module2306", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module2321() As String
            Get
                Return ResourceManager.GetString("Res_Module2321", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module2331() As String
            Get
                Return ResourceManager.GetString("Res_Module2331", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module2332() As String
            Get
                Return ResourceManager.GetString("Res_Module2332", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module2341() As String
            Get
                Return ResourceManager.GetString("Res_Module2341", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module2342() As String
            Get
                Return ResourceManager.GetString("Res_Module2342", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module2343() As String
            Get
                Return ResourceManager.GetString("Res_Module2343", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module2351() As String
            Get
                Return ResourceManager.GetString("Res_Module2351", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module2351LAN() As String
            Get
                Return ResourceManager.GetString("Res_Module2351LAN", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module2352() As String
            Get
                Return ResourceManager.GetString("Res_Module2352", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module2352EZL() As String
            Get
                Return ResourceManager.GetString("Res_Module2352EZL", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module2353() As String
            Get
                Return ResourceManager.GetString("Res_Module2353", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module2354() As String
            Get
                Return ResourceManager.GetString("Res_Module2354", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module3390() As String
            Get
                Return ResourceManager.GetString("Res_Module3390", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module33901() As String
            Get
                Return ResourceManager.GetString("Res_Module33901", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleCALC() As String
            Get
                Return ResourceManager.GetString("Res_ModuleCALC", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleFAS() As String
            Get
                Return ResourceManager.GetString("Res_ModuleFAS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleHUB() As String
            Get
                Return ResourceManager.GetString("Res_ModuleHUB", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleHUB1() As String
            Get
                Return ResourceManager.GetString("Res_ModuleHUB1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleLR8400() As String
            Get
                Return ResourceManager.GetString("Res_ModuleLR8400", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleLR84001() As String
            Get
                Return ResourceManager.GetString("Res_ModuleLR84001", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleLR8401() As String
            Get
                Return ResourceManager.GetString("Res_ModuleLR8401", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleLR8402() As String
            Get
                Return ResourceManager.GetString("Res_ModuleLR8402", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleLR8410() As String
            Get
                Return ResourceManager.GetString("Res_ModuleLR8410", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleLR84101() As String
            Get
                Return ResourceManager.GetString("Res_ModuleLR84101", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleLR8416() As String
            Get
                Return ResourceManager.GetString("Res_ModuleLR8416", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleLR8450() As String
            Get
                Return ResourceManager.GetString("Res_ModuleLR8450", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleMR6000() As String
            Get
                Return ResourceManager.GetString("Res_ModuleMR6000", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleMR60001() As String
            Get
                Return ResourceManager.GetString("Res_ModuleMR60001", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleMR8875() As String
            Get
                Return ResourceManager.GetString("Res_ModuleMR8875", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleMR88751() As String
            Get
                Return ResourceManager.GetString("Res_ModuleMR88751", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModulePQ3100() As String
            Get
                Return ResourceManager.GetString("Res_ModulePQ3100", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModulePQ31001() As String
            Get
                Return ResourceManager.GetString("Res_ModulePQ31001", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModulePQ3198() As String
            Get
                Return ResourceManager.GetString("Res_ModulePQ3198", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModulePW3198() As String
            Get
                Return ResourceManager.GetString("Res_ModulePW3198", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModulePW3360() As String
            Get
                Return ResourceManager.GetString("Res_ModulePW3360", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModulePW33601() As String
            Get
                Return ResourceManager.GetString("Res_ModulePW33601", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModulePW3365() As String
            Get
                Return ResourceManager.GetString("Res_ModulePW3365", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModulePW33651() As String
            Get
                Return ResourceManager.GetString("Res_ModulePW33651", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModulePW3390() As String
            Get
                Return ResourceManager.GetString("Res_ModulePW3390", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModulePW33901() As String
            Get
                Return ResourceManager.GetString("Res_ModulePW33901", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModulePW6001() As String
            Get
                Return ResourceManager.GetString("Res_ModulePW6001", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModulePW60011() As String
            Get
                Return ResourceManager.GetString("Res_ModulePW60011", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleVCOM() As String
            Get
                Return ResourceManager.GetString("Res_ModuleVCOM", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OnOffTitle() As String
            Get
                Return ResourceManager.GetString("Res_OnOffTitle", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OnOffTop() As String
            Get
                Return ResourceManager.GetString("Res_OnOffTop", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Option() As String
            Get
                Return ResourceManager.GetString("Res_Option", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Overwrite() As String
            Get
                Return ResourceManager.GetString("Res_Overwrite", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_P() As String
            Get
                Return ResourceManager.GetString("Res_P", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_P1() As String
            Get
                Return ResourceManager.GetString("Res_P1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_P2() As String
            Get
                Return ResourceManager.GetString("Res_P2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_P3() As String
            Get
                Return ResourceManager.GetString("Res_P3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_P4() As String
            Get
                Return ResourceManager.GetString("Res_P4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_P5() As String
            Get
                Return ResourceManager.GetString("Res_P5", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_P6() As String
            Get
                Return ResourceManager.GetString("Res_P6", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PC() As String
            Get
                Return ResourceManager.GetString("Res_PC", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PF() As String
            Get
                Return ResourceManager.GetString("Res_PF", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PF1() As String
            Get
                Return ResourceManager.GetString("Res_PF1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PF2() As String
            Get
                Return ResourceManager.GetString("Res_PF2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PF3() As String
            Get
                Return ResourceManager.GetString("Res_PF3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PF4() As String
            Get
                Return ResourceManager.GetString("Res_PF4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PF5() As String
            Get
                Return ResourceManager.GetString("Res_PF5", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PF6() As String
            Get
                Return ResourceManager.GetString("Res_PF6", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Q() As String
            Get
                Return ResourceManager.GetString("Res_Q", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Q1() As String
            Get
                Return ResourceManager.GetString("Res_Q1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Q2() As String
            Get
                Return ResourceManager.GetString("Res_Q2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Q3() As String
            Get
                Return ResourceManager.GetString("Res_Q3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Q4() As String
            Get
                Return ResourceManager.GetString("Res_Q4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Q5() As String
            Get
                Return ResourceManager.GetString("Res_Q5", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Q6() As String
            Get
                Return ResourceManager.GetString("Res_Q6", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Range() As String
            Get
                Return ResourceManager.GetString("Res_Range", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RANGE_E() As String
            Get
                Return ResourceManager.GetString("Res_RANGE_E", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RANGE_J() As String
            Get
                Return ResourceManager.GetString("Res_RANGE_J", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RANGE_JPt100() As String
            Get
                Return ResourceManager.GetString("Res_RANGE_JPt100", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RANGE_K() As String
            Get
                Return ResourceManager.GetString("Res_RANGE_K", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RANGE_Pt100() As String
            Get
                Return ResourceManager.GetString("Res_RANGE_Pt100", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RANGE_R() As String
            Get
                Return ResourceManager.GetString("Res_RANGE_R", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RANGE_T() As String
            Get
                Return ResourceManager.GetString("Res_RANGE_T", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RestoreAll() As String
            Get
                Return ResourceManager.GetString("Res_RestoreAll", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RestoreComplete() As String
            Get
                Return ResourceManager.GetString("Res_RestoreComplete", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RestoreDestination() As String
            Get
                Return ResourceManager.GetString("Res_RestoreDestination", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RestoreFunc() As String
            Get
                Return ResourceManager.GetString("Res_RestoreFunc", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RestoreIncomplete() As String
            Get
                Return ResourceManager.GetString("Res_RestoreIncomplete", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RestoreMethod() As String
            Get
                Return ResourceManager.GetString("Res_RestoreMethod", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RestoreOne() As String
            Get
                Return ResourceManager.GetString("Res_RestoreOne", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RestoreSelectFolder() As String
            Get
                Return ResourceManager.GetString("Res_RestoreSelectFolder", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Send() As String
            Get
                Return ResourceManager.GetString("Res_Send", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SmartSiteUtility() As String
            Get
                Return ResourceManager.GetString("Res_SmartSiteUtility", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Standard() As String
            Get
                Return ResourceManager.GetString("Res_Standard", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Timeajust() As String
            Get
                Return ResourceManager.GetString("Res_Timeajust", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeHour() As String
            Get
                Return ResourceManager.GetString("Res_TimeHour", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeMin() As String
            Get
                Return ResourceManager.GetString("Res_TimeMin", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeSec() As String
            Get
                Return ResourceManager.GetString("Res_TimeSec", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TwoTextInfo() As String
            Get
                Return ResourceManager.GetString("Res_TwoTextInfo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_U() As String
            Get
                Return ResourceManager.GetString("Res_U", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_U1() As String
            Get
                Return ResourceManager.GetString("Res_U1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_U2() As String
            Get
                Return ResourceManager.GetString("Res_U2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_U3() As String
            Get
                Return ResourceManager.GetString("Res_U3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Unit() As String
            Get
                Return ResourceManager.GetString("Res_Unit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Use() As String
            Get
                Return ResourceManager.GetString("Res_Use", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Wh() As String
            Get
                Return ResourceManager.GetString("Res_Wh", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Wh1() As String
            Get
                Return ResourceManager.GetString("Res_Wh1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Wh2() As String
            Get
                Return ResourceManager.GetString("Res_Wh2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Wh3() As String
            Get
                Return ResourceManager.GetString("Res_Wh3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Wh4() As String
            Get
                Return ResourceManager.GetString("Res_Wh4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Wh5() As String
            Get
                Return ResourceManager.GetString("Res_Wh5", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Wh6() As String
            Get
                Return ResourceManager.GetString("Res_Wh6", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Wiring1P2W() As String
            Get
                Return ResourceManager.GetString("Res_Wiring1P2W", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Wiring1P3W() As String
            Get
                Return ResourceManager.GetString("Res_Wiring1P3W", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Wiring3P3W() As String
            Get
                Return ResourceManager.GetString("Res_Wiring3P3W", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Wiring3P4W() As String
            Get
                Return ResourceManager.GetString("Res_Wiring3P4W", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ResCommon_ComID() As String
            Get
                Return ResourceManager.GetString("ResCommon_ComID", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ResCommon_ModuleID() As String
            Get
                Return ResourceManager.GetString("ResCommon_ModuleID", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  クラスはリソースなどを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
 <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Class Res_CommDriver
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_CommDriver", GetType(Res_CommDriver).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Public Shared ReadOnly Property Res_ConvIntAddressError() As String
            Get
                Return ResourceManager.GetString("Res_ConvIntAddressError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DISABLE() As String
            Get
                Return ResourceManager.GetString("Res_DISABLE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DLLEntry() As String
            Get
                Return ResourceManager.GetString("Res_DLLEntry", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Else() As String
            Get
                Return ResourceManager.GetString("Res_Else", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ERROR() As String
            Get
                Return ResourceManager.GetString("Res_ERROR", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NONEXISTENT() As String
            Get
                Return ResourceManager.GetString("Res_NONEXISTENT", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NOT_OPEN() As String
            Get
                Return ResourceManager.GetString("Res_NOT_OPEN", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OK() As String
            Get
                Return ResourceManager.GetString("Res_OK", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_s_CfNothing() As String
            Get
                Return ResourceManager.GetString("Res_s_CfNothing", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_s_Difference() As String
            Get
                Return ResourceManager.GetString("Res_s_Difference", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_s_DISABLE() As String
            Get
                Return ResourceManager.GetString("Res_s_DISABLE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_s_Error() As String
            Get
                Return ResourceManager.GetString("Res_s_Error", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_s_NONEXISTENT() As String
            Get
                Return ResourceManager.GetString("Res_s_NONEXISTENT", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_s_NOT_OPEN() As String
            Get
                Return ResourceManager.GetString("Res_s_NOT_OPEN", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_s_OK() As String
            Get
                Return ResourceManager.GetString("Res_s_OK", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_s_TIMEOUT() As String
            Get
                Return ResourceManager.GetString("Res_s_TIMEOUT", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ThreadObjName() As String
            Get
                Return ResourceManager.GetString("Res_ThreadObjName", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TIMEOUT() As String
            Get
                Return ResourceManager.GetString("Res_TIMEOUT", resourceCulture)
            End Get
        End Property
    End Class
End Namespace

Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  クラスはリソースなどを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
 <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Class Res_ClassVersionUp
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_ClassVersionUp", GetType(Res_ClassVersionUp).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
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
        
        Public Shared ReadOnly Property Res_ComModuleSendError() As String
            Get
                Return ResourceManager.GetString("Res_ComModuleSendError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComStarting() As String
            Get
                Return ResourceManager.GetString("Res_ComStarting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DownMsg() As String
            Get
                Return ResourceManager.GetString("Res_DownMsg", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileDownloading() As String
            Get
                Return ResourceManager.GetString("Res_FileDownloading", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileNotExist() As String
            Get
                Return ResourceManager.GetString("Res_FileNotExist", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GetBinFileError() As String
            Get
                Return ResourceManager.GetString("Res_GetBinFileError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_InfoIsNothing() As String
            Get
                Return ResourceManager.GetString("Res_InfoIsNothing", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LatestVersion() As String
            Get
                Return ResourceManager.GetString("Res_LatestVersion", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleIdentityError() As String
            Get
                Return ResourceManager.GetString("Res_ModuleIdentityError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Send2321EraseError() As String
            Get
                Return ResourceManager.GetString("Res_Send2321EraseError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendReBootError() As String
            Get
                Return ResourceManager.GetString("Res_SendReBootError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendRecStopError() As String
            Get
                Return ResourceManager.GetString("Res_SendRecStopError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendStartError() As String
            Get
                Return ResourceManager.GetString("Res_SendStartError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_VerupTime() As String
            Get
                Return ResourceManager.GetString("Res_VerupTime", resourceCulture)
            End Get
        End Property
    End Class
End Namespace

Namespace Global.Brilavel.SmartSite.MainObject.My.Resources
    
    '''<summary>
    '''  クラスはリソースなどを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
 <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Class Res_ClassVirtualCalcModule
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_ClassVirtualCalcModule", GetType(Res_ClassVirtualCalcModule).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Public Shared ReadOnly Property Res_CALCModuleNothing() As String
            Get
                Return ResourceManager.GetString("Res_CALCModuleNothing", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LoadFileError() As String
            Get
                Return ResourceManager.GetString("Res_LoadFileError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MeasMemberNothing() As String
            Get
                Return ResourceManager.GetString("Res_MeasMemberNothing", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
