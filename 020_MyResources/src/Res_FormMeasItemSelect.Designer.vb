Namespace Global.Brilavel.SmartSite.CommonResource.My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、
    '''  厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_FormMeasItemSelect
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Brilavel.SmartSite.CommonResource.Res_FormMeasItemSelect", GetType(Res_FormMeasItemSelect).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースに対し、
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
        
        Public Shared ReadOnly Property Res_DispAll() As String
            Get
                Return ResourceManager.GetString("Res_DispAll", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupMemberID() As String
            Get
                Return ResourceManager.GetString("Res_GroupMemberID", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_InstValue() As String
            Get
                Return ResourceManager.GetString("Res_InstValue", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IntegValue() As String
            Get
                Return ResourceManager.GetString("Res_IntegValue", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ItemSelect() As String
            Get
                Return ResourceManager.GetString("Res_ItemSelect", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LogicValue() As String
            Get
                Return ResourceManager.GetString("Res_LogicValue", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MemberID() As String
            Get
                Return ResourceManager.GetString("Res_MemberID", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemAlignMemberID() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemAlignMemberID", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Text1() As String
            Get
                Return ResourceManager.GetString("Res_Text1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Text2() As String
            Get
                Return ResourceManager.GetString("Res_Text2", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
