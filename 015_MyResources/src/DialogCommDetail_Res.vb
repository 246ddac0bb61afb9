Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class DialogCommDetail_Res
        
        ''' <summary>
        ''' Filled on the first read of ResourceManager and kept for the rest of the process; every
        ''' caller of this class shares it.
        ''' </summary>
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        ''' <summary>
        ''' When Nothing, each lookup follows the calling thread's CurrentUICulture. A value set
        ''' here applies on every thread for this class only, not for the other dialog resource
        ''' classes.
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
                ' There is no lock. Two threads arriving together may each build a manager; the
                ' last assignment is kept and both read the same resources.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    ' The base name must equal the embedded resource name in this assembly. If the
                    ' resx file or the root namespace changes without this string, the first
                    ' GetString throws MissingManifestResourceException.
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.DialogCommDetail_Res", GetType(DialogCommDetail_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_AskCalShow() As String
            Get
                ' The key text must match the resx entry exactly. A missing key returns Nothing
                ' rather than throwing.
                Return ResourceManager.GetString("Res_AskCalShow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CalDetail() As String
            Get
                Return ResourceManager.GetString("Res_CalDetail", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CurSetting() As String
            Get
                Return ResourceManager.GetString("Res_CurSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DetailNote() As String
            Get
                Return ResourceManager.GetString("Res_DetailNote", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LAN() As String
            Get
                Return ResourceManager.GetString("Res_LAN", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LanWan() As String
            Get
                Return ResourceManager.GetString("Res_LanWan", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LanWanChange() As String
            Get
                Return ResourceManager.GetString("Res_LanWanChange", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TabCom() As String
            Get
                Return ResourceManager.GetString("Res_TabCom", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TabModSetting() As String
            Get
                Return ResourceManager.GetString("Res_TabModSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WAN() As String
            Get
                Return ResourceManager.GetString("Res_WAN", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
