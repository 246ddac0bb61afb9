Option Strict On
Option Explicit On


Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class FormStartStop_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormStartStop_Res", GetType(FormStartStop_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_2321() As String
            Get
                Return ResourceManager.GetString("Res_2321", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2321Notice() As String
            Get
                Return ResourceManager.GetString("Res_2321Notice", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2332ToolTip1() As String
            Get
                Return ResourceManager.GetString("Res_2332ToolTip1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2332ToolTip2() As String
            Get
                Return ResourceManager.GetString("Res_2332ToolTip2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2354() As String
            Get
                Return ResourceManager.GetString("Res_2354", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2354Record() As String
            Get
                Return ResourceManager.GetString("Res_2354Record", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2354Status() As String
            Get
                Return ResourceManager.GetString("Res_2354Status", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AcquisitionStop() As String
            Get
                Return ResourceManager.GetString("Res_AcquisitionStop", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Alarm() As String
            Get
                Return ResourceManager.GetString("Res_Alarm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmAreaConfirm() As String
            Get
                Return ResourceManager.GetString("Res_AlarmAreaConfirm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmNotice1() As String
            Get
                Return ResourceManager.GetString("Res_AlarmNotice1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmNotice2() As String
            Get
                Return ResourceManager.GetString("Res_AlarmNotice2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmNotice3() As String
            Get
                Return ResourceManager.GetString("Res_AlarmNotice3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmNotice4() As String
            Get
                Return ResourceManager.GetString("Res_AlarmNotice4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AllCollectData1() As String
            Get
                Return ResourceManager.GetString("Res_AllCollectData1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AllCollectData2() As String
            Get
                Return ResourceManager.GetString("Res_AllCollectData2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_App() As String
            Get
                Return ResourceManager.GetString("Res_App", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Available() As String
            Get
                Return ResourceManager.GetString("Res_Available", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AvailableError() As String
            Get
                Return ResourceManager.GetString("Res_AvailableError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Ave() As String
            Get
                Return ResourceManager.GetString("Res_Ave", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Basic() As String
            Get
                Return ResourceManager.GetString("Res_Basic", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CFAvailableError1() As String
            Get
                Return ResourceManager.GetString("Res_CFAvailableError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CFAvailableError2() As String
            Get
                Return ResourceManager.GetString("Res_CFAvailableError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CFAvailableError3() As String
            Get
                Return ResourceManager.GetString("Res_CFAvailableError3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CFAvailableError4() As String
            Get
                Return ResourceManager.GetString("Res_CFAvailableError4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CFAvailableError5() As String
            Get
                Return ResourceManager.GetString("Res_CFAvailableError5", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CFAvailableError6() As String
            Get
                Return ResourceManager.GetString("Res_CFAvailableError6", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CFMountError1() As String
            Get
                Return ResourceManager.GetString("Res_CFMountError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CFMountError2() As String
            Get
                Return ResourceManager.GetString("Res_CFMountError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CFTotalError1() As String
            Get
                Return ResourceManager.GetString("Res_CFTotalError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CFTotalError2() As String
            Get
                Return ResourceManager.GetString("Res_CFTotalError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Close() As String
            Get
                Return ResourceManager.GetString("Res_Close", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CommError() As String
            Get
                Return ResourceManager.GetString("Res_CommError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Common() As String
            Get
                Return ResourceManager.GetString("Res_Common", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Count() As String
            Get
                Return ResourceManager.GetString("Res_Count", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Day() As String
            Get
                Return ResourceManager.GetString("Res_Day", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Description() As String
            Get
                Return ResourceManager.GetString("Res_Description", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ErrorExist1() As String
            Get
                Return ResourceManager.GetString("Res_ErrorExist1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ErrorExist2() As String
            Get
                Return ResourceManager.GetString("Res_ErrorExist2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_File() As String
            Get
                Return ResourceManager.GetString("Res_File", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Folder() As String
            Get
                Return ResourceManager.GetString("Res_Folder", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FtpClientConfirm() As String
            Get
                Return ResourceManager.GetString("Res_FtpClientConfirm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupIsRecording() As String
            Get
                Return ResourceManager.GetString("Res_GroupIsRecording", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ID() As String
            Get
                Return ResourceManager.GetString("Res_ID", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Inst() As String
            Get
                Return ResourceManager.GetString("Res_Inst", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_InstAve() As String
            Get
                Return ResourceManager.GetString("Res_InstAve", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Interval() As String
            Get
                Return ResourceManager.GetString("Res_Interval", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Memory() As String
            Get
                Return ResourceManager.GetString("Res_Memory", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NonCollectDataExist1() As String
            Get
                Return ResourceManager.GetString("Res_NonCollectDataExist1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NonCollectDataExist2() As String
            Get
                Return ResourceManager.GetString("Res_NonCollectDataExist2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NotStop1() As String
            Get
                Return ResourceManager.GetString("Res_NotStop1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NotStop2() As String
            Get
                Return ResourceManager.GetString("Res_NotStop2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OldListCountExist1() As String
            Get
                Return ResourceManager.GetString("Res_OldListCountExist1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OldListCountExist2() As String
            Get
                Return ResourceManager.GetString("Res_OldListCountExist2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OldListCountExist3() As String
            Get
                Return ResourceManager.GetString("Res_OldListCountExist3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OldListCountExist4() As String
            Get
                Return ResourceManager.GetString("Res_OldListCountExist4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OneDay() As String
            Get
                Return ResourceManager.GetString("Res_OneDay", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OverWrite() As String
            Get
                Return ResourceManager.GetString("Res_OverWrite", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_QuestionStart() As String
            Get
                Return ResourceManager.GetString("Res_QuestionStart", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Rec() As String
            Get
                Return ResourceManager.GetString("Res_Rec", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Rec1() As String
            Get
                Return ResourceManager.GetString("Res_Rec1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecCFError1() As String
            Get
                Return ResourceManager.GetString("Res_RecCFError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecComStatError() As String
            Get
                Return ResourceManager.GetString("Res_RecComStatError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecMode() As String
            Get
                Return ResourceManager.GetString("Res_RecMode", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Reconfirm() As String
            Get
                Return ResourceManager.GetString("Res_Reconfirm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Reconfirm2() As String
            Get
                Return ResourceManager.GetString("Res_Reconfirm2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecordNotice1() As String
            Get
                Return ResourceManager.GetString("Res_RecordNotice1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecordNotice2() As String
            Get
                Return ResourceManager.GetString("Res_RecordNotice2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecordNotice3() As String
            Get
                Return ResourceManager.GetString("Res_RecordNotice3", resourceCulture)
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
        
        Public Shared ReadOnly Property Res_RecordStart() As String
            Get
                Return ResourceManager.GetString("Res_RecordStart", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecordStop() As String
            Get
                Return ResourceManager.GetString("Res_RecordStop", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecStart() As String
            Get
                Return ResourceManager.GetString("Res_RecStart", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecStateRecording() As String
            Get
                Return ResourceManager.GetString("Res_RecStateRecording", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecStateStopping() As String
            Get
                Return ResourceManager.GetString("Res_RecStateStopping", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecStop() As String
            Get
                Return ResourceManager.GetString("Res_RecStop", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Recv2354Status() As String
            Get
                Return ResourceManager.GetString("Res_Recv2354Status", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveAlarm() As String
            Get
                Return ResourceManager.GetString("Res_SaveAlarm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveAlarmToolTip1() As String
            Get
                Return ResourceManager.GetString("Res_SaveAlarmToolTip1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveAlarmToolTip2() As String
            Get
                Return ResourceManager.GetString("Res_SaveAlarmToolTip2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveAlarmToolTip3() As String
            Get
                Return ResourceManager.GetString("Res_SaveAlarmToolTip3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveFolder() As String
            Get
                Return ResourceManager.GetString("Res_SaveFolder", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveSettingError1() As String
            Get
                Return ResourceManager.GetString("Res_SaveSettingError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveSettingError2() As String
            Get
                Return ResourceManager.GetString("Res_SaveSettingError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveSettingError3() As String
            Get
                Return ResourceManager.GetString("Res_SaveSettingError3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Soon() As String
            Get
                Return ResourceManager.GetString("Res_Soon", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SoonTimeToolTip1() As String
            Get
                Return ResourceManager.GetString("Res_SoonTimeToolTip1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SoonTimeToolTip2() As String
            Get
                Return ResourceManager.GetString("Res_SoonTimeToolTip2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Start() As String
            Get
                Return ResourceManager.GetString("Res_Start", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StartMethod() As String
            Get
                Return ResourceManager.GetString("Res_StartMethod", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Stop() As String
            Get
                Return ResourceManager.GetString("Res_Stop", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCheckedConfirm1() As String
            Get
                Return ResourceManager.GetString("Res_StopCheckedConfirm1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCheckedConfirm2() As String
            Get
                Return ResourceManager.GetString("Res_StopCheckedConfirm2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCheckedConfirm3() As String
            Get
                Return ResourceManager.GetString("Res_StopCheckedConfirm3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCheckedConfirm4() As String
            Get
                Return ResourceManager.GetString("Res_StopCheckedConfirm4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCheckedConfirm5() As String
            Get
                Return ResourceManager.GetString("Res_StopCheckedConfirm5", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCheckedConfirm6() As String
            Get
                Return ResourceManager.GetString("Res_StopCheckedConfirm6", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopMethod() As String
            Get
                Return ResourceManager.GetString("Res_StopMethod", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopSpecify() As String
            Get
                Return ResourceManager.GetString("Res_StopSpecify", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopTime() As String
            Get
                Return ResourceManager.GetString("Res_StopTime", resourceCulture)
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
        
        Public Shared ReadOnly Property Res_WaveCSV() As String
            Get
                Return ResourceManager.GetString("Res_WaveCSV", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
