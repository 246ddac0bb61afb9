Option Strict On
Option Explicit On

Imports System

Namespace Global.Brilavel.SmartSite.LibForm.My.Resources
    
    '''<summary>
    '''  用於查詢當地語系化之類的強型別資源類別
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class Control2331MeasTab_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  傳回這個類別使用的快取的 ResourceManager 執行個體。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Control2331MeasTab_Res", GetType(Control2331MeasTab_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  覆寫目前執行緒的 CurrentUICulture 屬性，對象是所有
        '''  使用這個強型別資源類別的資源查閱。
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
        
        Public Shared ReadOnly Property Res_2331_0() As String
            Get
                Return ResourceManager.GetString("Res_2331_0", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2331_1() As String
            Get
                Return ResourceManager.GetString("Res_2331_1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2331CT() As String
            Get
                Return ResourceManager.GetString("Res_2331CT", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2331P1P2P3() As String
            Get
                Return ResourceManager.GetString("Res_2331P1P2P3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2331Para_0() As String
            Get
                Return ResourceManager.GetString("Res_2331Para_0", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2331Para_1() As String
            Get
                Return ResourceManager.GetString("Res_2331Para_1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2331Scaling() As String
            Get
                Return ResourceManager.GetString("Res_2331Scaling", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2331Suppress() As String
            Get
                Return ResourceManager.GetString("Res_2331Suppress", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2331VT() As String
            Get
                Return ResourceManager.GetString("Res_2331VT", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ButtonMonitor() As String
            Get
                Return ResourceManager.GetString("Res_ButtonMonitor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckCurrOnly() As String
            Get
                Return ResourceManager.GetString("Res_CheckCurrOnly", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CurrOnly_PF() As String
            Get
                Return ResourceManager.GetString("Res_CurrOnly_PF", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CurrOnly_V() As String
            Get
                Return ResourceManager.GetString("Res_CurrOnly_V", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupCurrOnly() As String
            Get
                Return ResourceManager.GetString("Res_GroupCurrOnly", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Grp2331P1P2P3() As String
            Get
                Return ResourceManager.GetString("Res_Grp2331P1P2P3", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
