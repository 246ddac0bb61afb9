Imports System

Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class ControlDateTime_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.ControlDateTime_Res", GetType(ControlDateTime_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  オーバーライドされた現在のスレッドの CurrentUICulture プロパティを、すべて
        '''  の解決に使用されるこのリソース クラスを使用してバインディングします。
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
        
        Public Shared ReadOnly Property Res_Day() As String
            Get
                Return ResourceManager.GetString("Res_Day", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Hour() As String
            Get
                Return ResourceManager.GetString("Res_Hour", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Minute() As String
            Get
                Return ResourceManager.GetString("Res_Minute", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Month() As String
            Get
                Return ResourceManager.GetString("Res_Month", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Year() As String
            Get
                Return ResourceManager.GetString("Res_Year", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
