Namespace Global.Brilavel.SmartSite.MainObject.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_ClassFuncAlarm
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_ClassFuncAlarm", GetType(Res_ClassFuncAlarm).Assembly)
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
        
        Public Shared ReadOnly Property Res_AbnormalOccur() As String
            Get
                Return ResourceManager.GetString("Res_AbnormalOccur", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AbnormalRecovery() As String
            Get
                Return ResourceManager.GetString("Res_AbnormalRecovery", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmDataNotExist() As String
            Get
                Return ResourceManager.GetString("Res_AlarmDataNotExist", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmFileHeader() As String
            Get
                Return ResourceManager.GetString("Res_AlarmFileHeader", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmFileReadError() As String
            Get
                Return ResourceManager.GetString("Res_AlarmFileReadError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmFileWriteError() As String
            Get
                Return ResourceManager.GetString("Res_AlarmFileWriteError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmNear() As String
            Get
                Return ResourceManager.GetString("Res_AlarmNear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_COMERROR() As String
            Get
                Return ResourceManager.GetString("Res_COMERROR", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_COMMENT() As String
            Get
                Return ResourceManager.GetString("Res_COMMENT", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Demand1() As String
            Get
                Return ResourceManager.GetString("Res_Demand1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Demand2() As String
            Get
                Return ResourceManager.GetString("Res_Demand2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DemandProspect1() As String
            Get
                Return ResourceManager.GetString("Res_DemandProspect1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DemandProspect2() As String
            Get
                Return ResourceManager.GetString("Res_DemandProspect2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Detail() As String
            Get
                Return ResourceManager.GetString("Res_Detail", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Error() As String
            Get
                Return ResourceManager.GetString("Res_Error", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Event() As String
            Get
                Return ResourceManager.GetString("Res_Event", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_HiValue() As String
            Get
                Return ResourceManager.GetString("Res_HiValue", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LoValue() As String
            Get
                Return ResourceManager.GetString("Res_LoValue", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MEAS() As String
            Get
                Return ResourceManager.GetString("Res_MEAS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleNotFound() As String
            Get
                Return ResourceManager.GetString("Res_ModuleNotFound", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NearHiValue() As String
            Get
                Return ResourceManager.GetString("Res_NearHiValue", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NearLoValue() As String
            Get
                Return ResourceManager.GetString("Res_NearLoValue", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NotExist() As String
            Get
                Return ResourceManager.GetString("Res_NotExist", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Other() As String
            Get
                Return ResourceManager.GetString("Res_Other", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_POWERDOWN() As String
            Get
                Return ResourceManager.GetString("Res_POWERDOWN", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TRIGGER() As String
            Get
                Return ResourceManager.GetString("Res_TRIGGER", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WaveFileNotFound() As String
            Get
                Return ResourceManager.GetString("Res_WaveFileNotFound", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WaveFileOpenError() As String
            Get
                Return ResourceManager.GetString("Res_WaveFileOpenError", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_ClassFuncRecord
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_ClassFuncRecord", GetType(Res_ClassFuncRecord).Assembly)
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
        
        Public Shared ReadOnly Property Res_AlreadyExist() As String
            Get
                Return ResourceManager.GetString("Res_AlreadyExist", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_attribute() As String
            Get
                Return ResourceManager.GetString("Res_attribute", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AutoCollectStart() As String
            Get
                Return ResourceManager.GetString("Res_AutoCollectStart", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CancelCollect() As String
            Get
                Return ResourceManager.GetString("Res_CancelCollect", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CollectEnd() As String
            Get
                Return ResourceManager.GetString("Res_CollectEnd", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Count0() As String
            Get
                Return ResourceManager.GetString("Res_Count0", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DifferentHrp() As String
            Get
                Return ResourceManager.GetString("Res_DifferentHrp", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DifferentHrpMsg() As String
            Get
                Return ResourceManager.GetString("Res_DifferentHrpMsg", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DifferentModule() As String
            Get
                Return ResourceManager.GetString("Res_DifferentModule", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_HrpFileReadError() As String
            Get
                Return ResourceManager.GetString("Res_HrpFileReadError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_HtpWriteError() As String
            Get
                Return ResourceManager.GetString("Res_HtpWriteError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IntervalSec() As String
            Get
                Return ResourceManager.GetString("Res_IntervalSec", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ManualCollectStart() As String
            Get
                Return ResourceManager.GetString("Res_ManualCollectStart", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message1() As String
            Get
                Return ResourceManager.GetString("Res_Message1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Mkind() As String
            Get
                Return ResourceManager.GetString("Res_Mkind", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleComment() As String
            Get
                Return ResourceManager.GetString("Res_ModuleComment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Note() As String
            Get
                Return ResourceManager.GetString("Res_Note", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecDate() As String
            Get
                Return ResourceManager.GetString("Res_RecDate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecordSettingStart() As String
            Get
                Return ResourceManager.GetString("Res_RecordSettingStart", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecordStopAllModule() As String
            Get
                Return ResourceManager.GetString("Res_RecordStopAllModule", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecordStopAllModule2() As String
            Get
                Return ResourceManager.GetString("Res_RecordStopAllModule2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecordStopUser() As String
            Get
                Return ResourceManager.GetString("Res_RecordStopUser", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Time() As String
            Get
                Return ResourceManager.GetString("Res_Time", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_unit() As String
            Get
                Return ResourceManager.GetString("Res_unit", resourceCulture)
            End Get
        End Property
    End Class
End Namespace

Namespace Global.Brilavel.SmartSite.LibLayout.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_ClassLayout
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_ClassLayout", GetType(Res_ClassLayout).Assembly)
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
        
        Public Shared ReadOnly Property Res_Align() As String
            Get
                Return ResourceManager.GetString("Res_Align", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlignCenter() As String
            Get
                Return ResourceManager.GetString("Res_AlignCenter", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlignLeft() As String
            Get
                Return ResourceManager.GetString("Res_AlignLeft", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlignRight() As String
            Get
                Return ResourceManager.GetString("Res_AlignRight", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AllMemberClear() As String
            Get
                Return ResourceManager.GetString("Res_AllMemberClear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ArgumentException() As String
            Get
                Return ResourceManager.GetString("Res_ArgumentException", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AutoSize() As String
            Get
                Return ResourceManager.GetString("Res_AutoSize", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BackColor() As String
            Get
                Return ResourceManager.GetString("Res_BackColor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ChangeCaption() As String
            Get
                Return ResourceManager.GetString("Res_ChangeCaption", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ChangeComment() As String
            Get
                Return ResourceManager.GetString("Res_ChangeComment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ChangeConfiguration() As String
            Get
                Return ResourceManager.GetString("Res_ChangeConfiguration", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ChangeDispMeasItem() As String
            Get
                Return ResourceManager.GetString("Res_ChangeDispMeasItem", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ChangeLink() As String
            Get
                Return ResourceManager.GetString("Res_ChangeLink", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ChangeMemoryStream1() As String
            Get
                Return ResourceManager.GetString("Res_ChangeMemoryStream1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ChangeMemoryStream2() As String
            Get
                Return ResourceManager.GetString("Res_ChangeMemoryStream2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ChangeMemoryStream3() As String
            Get
                Return ResourceManager.GetString("Res_ChangeMemoryStream3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ChangePicture() As String
            Get
                Return ResourceManager.GetString("Res_ChangePicture", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckOverwrite1() As String
            Get
                Return ResourceManager.GetString("Res_CheckOverwrite1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckOverwrite2() As String
            Get
                Return ResourceManager.GetString("Res_CheckOverwrite2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckOverwrite3() As String
            Get
                Return ResourceManager.GetString("Res_CheckOverwrite3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ColorAlarm() As String
            Get
                Return ResourceManager.GetString("Res_ColorAlarm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ColorNormal() As String
            Get
                Return ResourceManager.GetString("Res_ColorNormal", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComButton() As String
            Get
                Return ResourceManager.GetString("Res_ComButton", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Comment() As String
            Get
                Return ResourceManager.GetString("Res_Comment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComWin() As String
            Get
                Return ResourceManager.GetString("Res_ComWin", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Copy() As String
            Get
                Return ResourceManager.GetString("Res_Copy", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CopyImageError() As String
            Get
                Return ResourceManager.GetString("Res_CopyImageError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Data() As String
            Get
                Return ResourceManager.GetString("Res_Data", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Disable() As String
            Get
                Return ResourceManager.GetString("Res_Disable", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DispEdit() As String
            Get
                Return ResourceManager.GetString("Res_DispEdit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DispSetting() As String
            Get
                Return ResourceManager.GetString("Res_DispSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Enable() As String
            Get
                Return ResourceManager.GetString("Res_Enable", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileExistError() As String
            Get
                Return ResourceManager.GetString("Res_FileExistError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileLayout() As String
            Get
                Return ResourceManager.GetString("Res_FileLayout", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileLayoutE() As String
            Get
                Return ResourceManager.GetString("Res_FileLayoutE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileLayoutJ() As String
            Get
                Return ResourceManager.GetString("Res_FileLayoutJ", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileTopView() As String
            Get
                Return ResourceManager.GetString("Res_FileTopView", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileTopViewE() As String
            Get
                Return ResourceManager.GetString("Res_FileTopViewE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileTopViewJ() As String
            Get
                Return ResourceManager.GetString("Res_FileTopViewJ", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Filter() As String
            Get
                Return ResourceManager.GetString("Res_Filter", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Font() As String
            Get
                Return ResourceManager.GetString("Res_Font", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FontSizeName() As String
            Get
                Return ResourceManager.GetString("Res_FontSizeName", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ForeColor() As String
            Get
                Return ResourceManager.GetString("Res_ForeColor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GIFFileCopyError1() As String
            Get
                Return ResourceManager.GetString("Res_GIFFileCopyError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GIFFileCopyError2() As String
            Get
                Return ResourceManager.GetString("Res_GIFFileCopyError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GraphAlignment() As String
            Get
                Return ResourceManager.GetString("Res_GraphAlignment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GraphSetting() As String
            Get
                Return ResourceManager.GetString("Res_GraphSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ImageClear() As String
            Get
                Return ResourceManager.GetString("Res_ImageClear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_InputComment() As String
            Get
                Return ResourceManager.GetString("Res_InputComment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_itemCount0() As String
            Get
                Return ResourceManager.GetString("Res_itemCount0", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutClear() As String
            Get
                Return ResourceManager.GetString("Res_LayoutClear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayOutDeleteConfirm() As String
            Get
                Return ResourceManager.GetString("Res_LayOutDeleteConfirm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayOutNotDelete() As String
            Get
                Return ResourceManager.GetString("Res_LayOutNotDelete", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayOutTopView1() As String
            Get
                Return ResourceManager.GetString("Res_LayOutTopView1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayOutTopView2() As String
            Get
                Return ResourceManager.GetString("Res_LayOutTopView2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayOutTopView3() As String
            Get
                Return ResourceManager.GetString("Res_LayOutTopView3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayOutTopView4() As String
            Get
                Return ResourceManager.GetString("Res_LayOutTopView4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MeasColor() As String
            Get
                Return ResourceManager.GetString("Res_MeasColor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MemberNothing() As String
            Get
                Return ResourceManager.GetString("Res_MemberNothing", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MemberSetting() As String
            Get
                Return ResourceManager.GetString("Res_MemberSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MonitorClear() As String
            Get
                Return ResourceManager.GetString("Res_MonitorClear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MoveEnabled1() As String
            Get
                Return ResourceManager.GetString("Res_MoveEnabled1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MoveEnabled2() As String
            Get
                Return ResourceManager.GetString("Res_MoveEnabled2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Name() As String
            Get
                Return ResourceManager.GetString("Res_Name", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NoSetObj() As String
            Get
                Return ResourceManager.GetString("Res_NoSetObj", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Note1() As String
            Get
                Return ResourceManager.GetString("Res_Note1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NullReferenceException() As String
            Get
                Return ResourceManager.GetString("Res_NullReferenceException", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ON_OFF_Label() As String
            Get
                Return ResourceManager.GetString("Res_ON_OFF_Label", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PartsSetting() As String
            Get
                Return ResourceManager.GetString("Res_PartsSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Quit() As String
            Get
                Return ResourceManager.GetString("Res_Quit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ReadLayoutError() As String
            Get
                Return ResourceManager.GetString("Res_ReadLayoutError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RenameError() As String
            Get
                Return ResourceManager.GetString("Res_RenameError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendCommand() As String
            Get
                Return ResourceManager.GetString("Res_SendCommand", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Setting() As String
            Get
                Return ResourceManager.GetString("Res_Setting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title1() As String
            Get
                Return ResourceManager.GetString("Res_Title1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TrendDisplay() As String
            Get
                Return ResourceManager.GetString("Res_TrendDisplay", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Unit1() As String
            Get
                Return ResourceManager.GetString("Res_Unit1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_UpdatePicture() As String
            Get
                Return ResourceManager.GetString("Res_UpdatePicture", resourceCulture)
            End Get
        End Property
    End Class
End Namespace

Namespace Global.Brilavel.SmartSite.MainObject.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_ClassMeasModule
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_ClassMeasModule", GetType(Res_ClassMeasModule).Assembly)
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
        
        Public Shared ReadOnly Property Res_AVE() As String
            Get
                Return ResourceManager.GetString("Res_AVE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_INST() As String
            Get
                Return ResourceManager.GetString("Res_INST", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutDataNothing() As String
            Get
                Return ResourceManager.GetString("Res_LayoutDataNothing", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MAX() As String
            Get
                Return ResourceManager.GetString("Res_MAX", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MIN() As String
            Get
                Return ResourceManager.GetString("Res_MIN", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_ClassModbuserver
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_ClassModbuserver", GetType(Res_ClassModbuserver).Assembly)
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
        
        Public Shared ReadOnly Property Res_AssignAddressError() As String
            Get
                Return ResourceManager.GetString("Res_AssignAddressError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Detail() As String
            Get
                Return ResourceManager.GetString("Res_Detail", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FreeAddressNothing1() As String
            Get
                Return ResourceManager.GetString("Res_FreeAddressNothing1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FreeAddressNothing12() As String
            Get
                Return ResourceManager.GetString("Res_FreeAddressNothing12", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FreeAddressNothing13() As String
            Get
                Return ResourceManager.GetString("Res_FreeAddressNothing13", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FreeAddressNothing2() As String
            Get
                Return ResourceManager.GetString("Res_FreeAddressNothing2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FreeAddressNothing3() As String
            Get
                Return ResourceManager.GetString("Res_FreeAddressNothing3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModbusServerStartingError() As String
            Get
                Return ResourceManager.GetString("Res_ModbusServerStartingError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Remake() As String
            Get
                Return ResourceManager.GetString("Res_Remake", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Remake1() As String
            Get
                Return ResourceManager.GetString("Res_Remake1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Remake2() As String
            Get
                Return ResourceManager.GetString("Res_Remake2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RemakeError() As String
            Get
                Return ResourceManager.GetString("Res_RemakeError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StrHead() As String
            Get
                Return ResourceManager.GetString("Res_StrHead", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
