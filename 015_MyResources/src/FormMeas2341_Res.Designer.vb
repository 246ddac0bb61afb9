Option Strict On
Option Explicit On


Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  向けに厳密に型指定されたリソース クラスです。 
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormMeas2341_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormMeas2341_Res", GetType(FormMeas2341_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  このリソース クラスを使用して、すべての検索リソースに対して、
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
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
        
        Public Shared ReadOnly Property Res_Advanced() As String
            Get
                Return ResourceManager.GetString("Res_Advanced", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LogicLogger() As String
            Get
                Return ResourceManager.GetString("Res_LogicLogger", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MsgSetUnit() As String
            Get
                Return ResourceManager.GetString("Res_MsgSetUnit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OpeTime() As String
            Get
                Return ResourceManager.GetString("Res_OpeTime", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OpeTimeOff() As String
            Get
                Return ResourceManager.GetString("Res_OpeTimeOff", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OpeTimeOn() As String
            Get
                Return ResourceManager.GetString("Res_OpeTimeOn", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OpeTimeUnit() As String
            Get
                Return ResourceManager.GetString("Res_OpeTimeUnit", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
