Option Strict On
Option Explicit On

Imports System

Namespace Global.Brilavel.SmartSite.LibForm.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class FormMeas230x_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormMeas230x_Res", GetType(FormMeas230x_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_10sec() As String
            Get
                Return ResourceManager.GetString("Res_10sec", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_1sec() As String
            Get
                Return ResourceManager.GetString("Res_1sec", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2sec() As String
            Get
                Return ResourceManager.GetString("Res_2sec", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_30sec() As String
            Get
                Return ResourceManager.GetString("Res_30sec", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_5sec() As String
            Get
                Return ResourceManager.GetString("Res_5sec", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_60sec() As String
            Get
                Return ResourceManager.GetString("Res_60sec", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmEnabledError1() As String
            Get
                Return ResourceManager.GetString("Res_AlarmEnabledError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmEnabledError2() As String
            Get
                Return ResourceManager.GetString("Res_AlarmEnabledError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmEnabledError3() As String
            Get
                Return ResourceManager.GetString("Res_AlarmEnabledError3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_heattime() As String
            Get
                Return ResourceManager.GetString("Res_heattime", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message1() As String
            Get
                Return ResourceManager.GetString("Res_Message1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Monitor() As String
            Get
                Return ResourceManager.GetString("Res_Monitor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Note1() As String
            Get
                Return ResourceManager.GetString("Res_Note1", resourceCulture)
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
        
        Public Shared ReadOnly Property Res_preheat() As String
            Get
                Return ResourceManager.GetString("Res_preheat", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_preheatError1() As String
            Get
                Return ResourceManager.GetString("Res_preheatError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_preheatError2() As String
            Get
                Return ResourceManager.GetString("Res_preheatError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_preheatError3() As String
            Get
                Return ResourceManager.GetString("Res_preheatError3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_preheatError4() As String
            Get
                Return ResourceManager.GetString("Res_preheatError4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_preheatError5() As String
            Get
                Return ResourceManager.GetString("Res_preheatError5", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_preheatError6() As String
            Get
                Return ResourceManager.GetString("Res_preheatError6", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_preheatNote1() As String
            Get
                Return ResourceManager.GetString("Res_preheatNote1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_preheatNote2() As String
            Get
                Return ResourceManager.GetString("Res_preheatNote2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_sec() As String
            Get
                Return ResourceManager.GetString("Res_sec", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
