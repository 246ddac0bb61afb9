Namespace Global.Brilavel.SmartSite.LibLayout.My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class DialogLayoutButton_Res
        
        ''' <summary>
        ''' Built lazily on first use and kept for the life of the process.
        ''' </summary>
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        ''' <summary>
        ''' This override applies process-wide for this class. Nothing means each lookup follows
        ''' CurrentUICulture.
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
                ' Creation is lazy and unlocked. A race only costs an extra manager, and both
                ' return the same strings.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    ' The name must match the embedded resource exactly, or the first lookup
                    ' throws MissingManifestResourceException.
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.DialogLayoutButton_Res", GetType(DialogLayoutButton_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_DispMeasItem() As String
            Get
                Return ResourceManager.GetString("Res_DispMeasItem", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutLink() As String
            Get
                Return ResourceManager.GetString("Res_LayoutLink", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutLinkBtn() As String
            Get
                Return ResourceManager.GetString("Res_LayoutLinkBtn", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MeasItemSetting() As String
            Get
                Return ResourceManager.GetString("Res_MeasItemSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MemberClear() As String
            Get
                ' Returns Nothing if no culture's resources hold the key, including the neutral
                ' one.
                Return ResourceManager.GetString("Res_MemberClear", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
