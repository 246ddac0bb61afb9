Option Strict On
Option Explicit On


Namespace Global.Brilavel.SmartSite.LibForm.My.Resources
    
    '''<summary>
    '''  一个强类型的资源类，用于查找本地化的字符串等。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Control2342CH_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  返回此类使用的缓存的 ResourceManager 实例。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Control2342CH_Res", GetType(Control2342CH_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  重写当前线程的 CurrentUICulture 属性，对使用此强类型资源类的所有资源查找执行重写。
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
        
        Public Shared ReadOnly Property Res_AlarmOut() As String
            Get
                Return ResourceManager.GetString("Res_AlarmOut", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmSetting() As String
            Get
                Return ResourceManager.GetString("Res_AlarmSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AND() As String
            Get
                Return ResourceManager.GetString("Res_AND", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckSettingError1() As String
            Get
                Return ResourceManager.GetString("Res_CheckSettingError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckSettingError2() As String
            Get
                Return ResourceManager.GetString("Res_CheckSettingError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckSettingError3() As String
            Get
                Return ResourceManager.GetString("Res_CheckSettingError3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Filter3() As String
            Get
                Return ResourceManager.GetString("Res_Filter3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Filter4() As String
            Get
                Return ResourceManager.GetString("Res_Filter4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Hi() As String
            Get
                Return ResourceManager.GetString("Res_Hi", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_HiUnit() As String
            Get
                Return ResourceManager.GetString("Res_HiUnit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_KeepAlStat() As String
            Get
                Return ResourceManager.GetString("Res_KeepAlStat", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Lo() As String
            Get
                Return ResourceManager.GetString("Res_Lo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LockResetSW() As String
            Get
                Return ResourceManager.GetString("Res_LockResetSW", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LogicCH() As String
            Get
                Return ResourceManager.GetString("Res_LogicCH", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LoUnit() As String
            Get
                Return ResourceManager.GetString("Res_LoUnit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Member() As String
            Get
                Return ResourceManager.GetString("Res_Member", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Mode() As String
            Get
                Return ResourceManager.GetString("Res_Mode", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module() As String
            Get
                Return ResourceManager.GetString("Res_Module", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NoUse() As String
            Get
                Return ResourceManager.GetString("Res_NoUse", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OneShotOutPut() As String
            Get
                Return ResourceManager.GetString("Res_OneShotOutPut", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OneShotPON() As String
            Get
                Return ResourceManager.GetString("Res_OneShotPON", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OR() As String
            Get
                Return ResourceManager.GetString("Res_OR", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Out() As String
            Get
                Return ResourceManager.GetString("Res_Out", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PC() As String
            Get
                Return ResourceManager.GetString("Res_PC", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PC1() As String
            Get
                Return ResourceManager.GetString("Res_PC1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PriorityCH() As String
            Get
                Return ResourceManager.GetString("Res_PriorityCH", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PulseDelay() As String
            Get
                Return ResourceManager.GetString("Res_PulseDelay", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PulseWidth() As String
            Get
                Return ResourceManager.GetString("Res_PulseWidth", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Reset() As String
            Get
                Return ResourceManager.GetString("Res_Reset", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetValueOutput() As String
            Get
                Return ResourceManager.GetString("Res_SetValueOutput", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeRange1() As String
            Get
                Return ResourceManager.GetString("Res_TimeRange1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeRange2() As String
            Get
                Return ResourceManager.GetString("Res_TimeRange2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_UpdSampling() As String
            Get
                Return ResourceManager.GetString("Res_UpdSampling", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Watch() As String
            Get
                Return ResourceManager.GetString("Res_Watch", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Watch2() As String
            Get
                Return ResourceManager.GetString("Res_Watch2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WatchMode() As String
            Get
                Return ResourceManager.GetString("Res_WatchMode", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
