Option Strict Off
Option Explicit On

Namespace Global.Brilavel.SmartSite.MainObject.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_Class235x
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_Class235x", GetType(Res_Class235x).Assembly)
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
        
        Public Shared ReadOnly Property Res_2353IPSetting() As String
            Get
                Return ResourceManager.GetString("Res_2353IPSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2353Restart() As String
            Get
                Return ResourceManager.GetString("Res_2353Restart", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2354IPSetting() As String
            Get
                Return ResourceManager.GetString("Res_2354IPSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2354Restart() As String
            Get
                Return ResourceManager.GetString("Res_2354Restart", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Add() As String
            Get
                Return ResourceManager.GetString("Res_Add", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Add1() As String
            Get
                Return ResourceManager.GetString("Res_Add1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmDataCollecting() As String
            Get
                Return ResourceManager.GetString("Res_AlarmDataCollecting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmMaxNoError() As String
            Get
                Return ResourceManager.GetString("Res_AlarmMaxNoError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmMinNoError() As String
            Get
                Return ResourceManager.GetString("Res_AlarmMinNoError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AllModuleReStart() As String
            Get
                Return ResourceManager.GetString("Res_AllModuleReStart", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AllResult() As String
            Get
                Return ResourceManager.GetString("Res_AllResult", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckFrhError() As String
            Get
                Return ResourceManager.GetString("Res_CheckFrhError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CommError() As String
            Get
                Return ResourceManager.GetString("Res_CommError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Complete() As String
            Get
                Return ResourceManager.GetString("Res_Complete", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComPortError() As String
            Get
                Return ResourceManager.GetString("Res_ComPortError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ConModuleDefError1() As String
            Get
                Return ResourceManager.GetString("Res_ConModuleDefError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ConModuleDefError2() As String
            Get
                Return ResourceManager.GetString("Res_ConModuleDefError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ConModuleDefError3() As String
            Get
                Return ResourceManager.GetString("Res_ConModuleDefError3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ConModuleDefError4() As String
            Get
                Return ResourceManager.GetString("Res_ConModuleDefError4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Connecting() As String
            Get
                Return ResourceManager.GetString("Res_Connecting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DataCollecting() As String
            Get
                Return ResourceManager.GetString("Res_DataCollecting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Delete() As String
            Get
                Return ResourceManager.GetString("Res_Delete", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Delete1() As String
            Get
                Return ResourceManager.GetString("Res_Delete1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DriverError() As String
            Get
                Return ResourceManager.GetString("Res_DriverError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Exist() As String
            Get
                Return ResourceManager.GetString("Res_Exist", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileHeader() As String
            Get
                Return ResourceManager.GetString("Res_FileHeader", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IpAddressError() As String
            Get
                Return ResourceManager.GetString("Res_IpAddressError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MapEditor() As String
            Get
                Return ResourceManager.GetString("Res_MapEditor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleExistError() As String
            Get
                Return ResourceManager.GetString("Res_ModuleExistError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NotExist() As String
            Get
                Return ResourceManager.GetString("Res_NotExist", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NotExist2() As String
            Get
                Return ResourceManager.GetString("Res_NotExist2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NotFound() As String
            Get
                Return ResourceManager.GetString("Res_NotFound", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NotModuleType() As String
            Get
                Return ResourceManager.GetString("Res_NotModuleType", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NotSentFtpClient() As String
            Get
                Return ResourceManager.GetString("Res_NotSentFtpClient", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NotSentSntpClient() As String
            Get
                Return ResourceManager.GetString("Res_NotSentSntpClient", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PluralExist() As String
            Get
                Return ResourceManager.GetString("Res_PluralExist", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendSetting() As String
            Get
                Return ResourceManager.GetString("Res_SendSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendSetting2() As String
            Get
                Return ResourceManager.GetString("Res_SendSetting2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendSetting3() As String
            Get
                Return ResourceManager.GetString("Res_SendSetting3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendSettingOneModule() As String
            Get
                Return ResourceManager.GetString("Res_SendSettingOneModule", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Setting4() As String
            Get
                Return ResourceManager.GetString("Res_Setting4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingConfirm() As String
            Get
                Return ResourceManager.GetString("Res_SettingConfirm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingReSend() As String
            Get
                Return ResourceManager.GetString("Res_SettingReSend", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StrangeData() As String
            Get
                Return ResourceManager.GetString("Res_StrangeData", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SubNetError() As String
            Get
                Return ResourceManager.GetString("Res_SubNetError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_UpdatePCSettring() As String
            Get
                Return ResourceManager.GetString("Res_UpdatePCSettring", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_UpdateSetting() As String
            Get
                Return ResourceManager.GetString("Res_UpdateSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WanIpAddressError() As String
            Get
                Return ResourceManager.GetString("Res_WanIpAddressError", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
