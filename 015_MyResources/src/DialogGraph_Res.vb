Namespace Global.Brilavel.SmartSite.LibLayout.My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class DialogGraph_Res
        
        ''' <summary>
        ''' Each dialog resource class keeps its own manager; they do not share one.
        ''' </summary>
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        ''' <summary>
        ''' This field is Shared, so setting Culture from one dialog changes the text every caller
        ''' of this class receives, on all threads.
        ''' </summary>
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
                    ' The string is "SmartSiteUtility." plus the class name and must stay in step
                    ' with the embedded resource name. A mismatch shows up as
                    ' MissingManifestResourceException on the first lookup, not at startup.
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.DialogGraph_Res", GetType(DialogGraph_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_MemberCheckError() As String
            Get
                ' Each read performs a fresh lookup and nothing is cached in this property, so
                ' changing Culture between reads can return different languages.
                Return ResourceManager.GetString("Res_MemberCheckError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SelectItem() As String
            Get
                Return ResourceManager.GetString("Res_SelectItem", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Setting() As String
            Get
                Return ResourceManager.GetString("Res_Setting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TrendSetting() As String
            Get
                Return ResourceManager.GetString("Res_TrendSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_UsableCHError() As String
            Get
                Return ResourceManager.GetString("Res_UsableCHError", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
