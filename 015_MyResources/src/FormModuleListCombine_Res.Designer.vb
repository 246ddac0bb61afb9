Option Strict On
Option Explicit On


Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  向けに厳密に型指定されたリソース クラスです。 
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormModuleListCombine_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormModuleListCombine_Res", GetType(FormModuleListCombine_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_AllChecked() As String
            Get
                Return ResourceManager.GetString("Res_AllChecked", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AllClear() As String
            Get
                Return ResourceManager.GetString("Res_AllClear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Caution() As String
            Get
                Return ResourceManager.GetString("Res_Caution", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CombineList() As String
            Get
                Return ResourceManager.GetString("Res_CombineList", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Do() As String
            Get
                Return ResourceManager.GetString("Res_Do", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DoNot() As String
            Get
                Return ResourceManager.GetString("Res_DoNot", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_End() As String
            Get
                Return ResourceManager.GetString("Res_End", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LabelInfo() As String
            Get
                Return ResourceManager.GetString("Res_LabelInfo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleList() As String
            Get
                Return ResourceManager.GetString("Res_ModuleList", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleListCombine() As String
            Get
                Return ResourceManager.GetString("Res_ModuleListCombine", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NewName() As String
            Get
                Return ResourceManager.GetString("Res_NewName", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SelectCount() As String
            Get
                Return ResourceManager.GetString("Res_SelectCount", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Start() As String
            Get
                Return ResourceManager.GetString("Res_Start", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_VB6Set() As String
            Get
                Return ResourceManager.GetString("Res_VB6Set", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
