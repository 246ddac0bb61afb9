Option Strict Off
Option Explicit On

Namespace Global.Brilavel.SmartSite.MainObject.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_Class2342
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_Class2342", GetType(Res_Class2342).Assembly)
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
        
        Public Shared ReadOnly Property Res_AlarmModuleRemove() As String
            Get
                Return ResourceManager.GetString("Res_AlarmModuleRemove", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ClassIDChange() As String
            Get
                Return ResourceManager.GetString("Res_ClassIDChange", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetAlarmModuleError1() As String
            Get
                Return ResourceManager.GetString("Res_SetAlarmModuleError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetAlarmModuleError2() As String
            Get
                Return ResourceManager.GetString("Res_SetAlarmModuleError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetAlarmModuleError3() As String
            Get
                Return ResourceManager.GetString("Res_SetAlarmModuleError3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingAgain() As String
            Get
                Return ResourceManager.GetString("Res_SettingAgain", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingFileError() As String
            Get
                Return ResourceManager.GetString("Res_SettingFileError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WatchSetting() As String
            Get
                Return ResourceManager.GetString("Res_WatchSetting", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
