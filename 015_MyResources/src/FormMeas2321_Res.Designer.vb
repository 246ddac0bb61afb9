Option Strict On
Option Explicit On

Imports System

Namespace Global.Brilavel.SmartSite.LibForm.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class FormMeas2321_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormMeas2321_Res", GetType(FormMeas2321_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_CheckCompValueTab() As String
            Get
                Return ResourceManager.GetString("Res_CheckCompValueTab", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckTriggerTab() As String
            Get
                Return ResourceManager.GetString("Res_CheckTriggerTab", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CompAreaTab() As String
            Get
                Return ResourceManager.GetString("Res_CompAreaTab", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CompValueTab() As String
            Get
                Return ResourceManager.GetString("Res_CompValueTab", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendTrigger() As String
            Get
                Return ResourceManager.GetString("Res_SendTrigger", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingChange() As String
            Get
                Return ResourceManager.GetString("Res_SettingChange", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Trigger() As String
            Get
                Return ResourceManager.GetString("Res_Trigger", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TriggerTab() As String
            Get
                Return ResourceManager.GetString("Res_TriggerTab", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WaveRecording() As String
            Get
                Return ResourceManager.GetString("Res_WaveRecording", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
