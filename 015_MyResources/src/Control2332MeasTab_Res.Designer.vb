Option Strict On
Option Explicit On

Imports System

Namespace Global.Brilavel.SmartSite.LibForm.My.Resources
    
    '''<summary>
    '''  一个强类型的资源类，用于查找本地化的字符串等。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Control2332MeasTab_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Control2332MeasTab_Res", GetType(Control2332MeasTab_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_Circuit() As String
            Get
                Return ResourceManager.GetString("Res_Circuit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Clamp() As String
            Get
                Return ResourceManager.GetString("Res_Clamp", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CmbModelItem1() As String
            Get
                Return ResourceManager.GetString("Res_CmbModelItem1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CmbModelItem2() As String
            Get
                Return ResourceManager.GetString("Res_CmbModelItem2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CT() As String
            Get
                Return ResourceManager.GetString("Res_CT", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CTDecimal() As String
            Get
                Return ResourceManager.GetString("Res_CTDecimal", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LED() As String
            Get
                Return ResourceManager.GetString("Res_LED", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Model() As String
            Get
                Return ResourceManager.GetString("Res_Model", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Monitor() As String
            Get
                Return ResourceManager.GetString("Res_Monitor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Scaling() As String
            Get
                Return ResourceManager.GetString("Res_Scaling", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetClampIndexError() As String
            Get
                Return ResourceManager.GetString("Res_SetClampIndexError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Span() As String
            Get
                Return ResourceManager.GetString("Res_Span", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Suppress() As String
            Get
                Return ResourceManager.GetString("Res_Suppress", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_VT() As String
            Get
                Return ResourceManager.GetString("Res_VT", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WatchA() As String
            Get
                Return ResourceManager.GetString("Res_WatchA", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WatchVAP() As String
            Get
                Return ResourceManager.GetString("Res_WatchVAP", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Wiring() As String
            Get
                Return ResourceManager.GetString("Res_Wiring", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
