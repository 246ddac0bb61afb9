Option Strict On
Option Explicit On

Imports System

Namespace Global.Brilavel.SmartSite.LibForm.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class FormMeas2331_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormMeas2331_Res", GetType(FormMeas2331_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_AlarmEx() As String
            Get
                Return ResourceManager.GetString("Res_AlarmEx", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ItemCheckError() As String
            Get
                Return ResourceManager.GetString("Res_ItemCheckError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetIandV() As String
            Get
                Return ResourceManager.GetString("Res_SetIandV", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetOneItem() As String
            Get
                Return ResourceManager.GetString("Res_SetOneItem", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetOnlyIorV() As String
            Get
                Return ResourceManager.GetString("Res_SetOnlyIorV", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingError1() As String
            Get
                Return ResourceManager.GetString("Res_SettingError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingError2() As String
            Get
                Return ResourceManager.GetString("Res_SettingError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingError3() As String
            Get
                Return ResourceManager.GetString("Res_SettingError3", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
