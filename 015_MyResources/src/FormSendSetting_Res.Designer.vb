Option Strict On
Option Explicit On

Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class FormSendSetting_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormSendSetting_Res", GetType(FormSendSetting_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_Check() As String
            Get
                Return ResourceManager.GetString("Res_Check", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Com() As String
            Get
                Return ResourceManager.GetString("Res_Com", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComPort() As String
            Get
                Return ResourceManager.GetString("Res_ComPort", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RS232CPort() As String
            Get
                Return ResourceManager.GetString("Res_RS232CPort", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendSettingMsg1() As String
            Get
                Return ResourceManager.GetString("Res_SendSettingMsg1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendSettingMsg2() As String
            Get
                Return ResourceManager.GetString("Res_SendSettingMsg2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetHelp2353_1() As String
            Get
                Return ResourceManager.GetString("Res_SetHelp2353_1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetHelp2353_2() As String
            Get
                Return ResourceManager.GetString("Res_SetHelp2353_2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetHelp2353_3() As String
            Get
                Return ResourceManager.GetString("Res_SetHelp2353_3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetHelp2353_4() As String
            Get
                Return ResourceManager.GetString("Res_SetHelp2353_4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetHelpRS1() As String
            Get
                Return ResourceManager.GetString("Res_SetHelpRS1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetHelpRS2() As String
            Get
                Return ResourceManager.GetString("Res_SetHelpRS2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_To() As String
            Get
                Return ResourceManager.GetString("Res_To", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_To2() As String
            Get
                Return ResourceManager.GetString("Res_To2", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
