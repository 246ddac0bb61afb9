Option Strict On
Option Explicit On


Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class ControlSound_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.ControlSound_Res", GetType(ControlSound_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  すべてについて、現在のスレッドの CurrentUICulture プロパティをオーバーライドします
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
        
        Public Shared ReadOnly Property Res_AlarmSound() As String
            Get
                Return ResourceManager.GetString("Res_AlarmSound", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileDialog1() As String
            Get
                Return ResourceManager.GetString("Res_FileDialog1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileDialog2() As String
            Get
                Return ResourceManager.GetString("Res_FileDialog2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Ref() As String
            Get
                Return ResourceManager.GetString("Res_Ref", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SoundFile() As String
            Get
                Return ResourceManager.GetString("Res_SoundFile", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Test() As String
            Get
                Return ResourceManager.GetString("Res_Test", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ToolTip1() As String
            Get
                Return ResourceManager.GetString("Res_ToolTip1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ToolTip2() As String
            Get
                Return ResourceManager.GetString("Res_ToolTip2", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
