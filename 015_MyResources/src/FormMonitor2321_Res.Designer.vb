Option Strict On
Option Explicit On

Namespace Global.Brilavel.SmartSite.LibLayout.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class FormMonitor2321_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormMonitor2321_Res", GetType(FormMonitor2321_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_CH1() As String
            Get
                Return ResourceManager.GetString("Res_CH1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CH2() As String
            Get
                Return ResourceManager.GetString("Res_CH2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CHWarning() As String
            Get
                Return ResourceManager.GetString("Res_CHWarning", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TrigOutReset() As String
            Get
                Return ResourceManager.GetString("Res_TrigOutReset", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WaveRMS() As String
            Get
                Return ResourceManager.GetString("Res_WaveRMS", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
