Namespace Global.Brilavel.SmartSite.Data.My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、
    '''  厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_FormBaseList
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Brilavel.SmartSite.CommonResource.Res_FormBaseList", GetType(Res_FormBaseList).Assembly)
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
        
        Public Shared ReadOnly Property Res_AveValue() As String
            Get
                Return ResourceManager.GetString("Res_AveValue", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ButtonCancel() As String
            Get
                Return ResourceManager.GetString("Res_ButtonCancel", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ButtonOK() As String
            Get
                Return ResourceManager.GetString("Res_ButtonOK", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CandidateNum() As String
            Get
                Return ResourceManager.GetString("Res_CandidateNum", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DispAll() As String
            Get
                Return ResourceManager.GetString("Res_DispAll", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupAttribute() As String
            Get
                Return ResourceManager.GetString("Res_GroupAttribute", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupCondition() As String
            Get
                Return ResourceManager.GetString("Res_GroupCondition", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupItem() As String
            Get
                Return ResourceManager.GetString("Res_GroupItem", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupMemberID() As String
            Get
                Return ResourceManager.GetString("Res_GroupMemberID", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupModel() As String
            Get
                Return ResourceManager.GetString("Res_GroupModel", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupSerial() As String
            Get
                Return ResourceManager.GetString("Res_GroupSerial", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupType() As String
            Get
                Return ResourceManager.GetString("Res_GroupType", resourceCulture)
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
        
        Public Shared ReadOnly Property Res_kara() As String
            Get
                Return ResourceManager.GetString("Res_kara", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LabelNote() As String
            Get
                Return ResourceManager.GetString("Res_LabelNote", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LabelSelectItemNote() As String
            Get
                Return ResourceManager.GetString("Res_LabelSelectItemNote", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LogicValue() As String
            Get
                Return ResourceManager.GetString("Res_LogicValue", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MaxValue() As String
            Get
                Return ResourceManager.GetString("Res_MaxValue", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MemberID() As String
            Get
                Return ResourceManager.GetString("Res_MemberID", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemAlign() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemAlign", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemAlignAttribute() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemAlignAttribute", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemAlignComment() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemAlignComment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemAlignDown() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemAlignDown", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemAlignItem() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemAlignItem", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemAlignMemberID() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemAlignMemberID", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemAlignType() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemAlignType", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemAlignUp() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemAlignUp", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemSelect() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemSelect", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemSelectAdd() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemSelectAdd", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemSelectAllClear() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemSelectAllClear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemSelectAllSelect() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemSelectAllSelect", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemSelectAve() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemSelectAve", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemSelectClear() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemSelectClear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemSelectInst() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemSelectInst", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemSelectInteg() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemSelectInteg", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemSelectLogic() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemSelectLogic", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemSelectMax() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemSelectMax", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuItemSelectMin() As String
            Get
                Return ResourceManager.GetString("Res_MenuItemSelectMin", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MiddleID() As String
            Get
                Return ResourceManager.GetString("Res_MiddleID", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MinValue() As String
            Get
                Return ResourceManager.GetString("Res_MinValue", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Model() As String
            Get
                Return ResourceManager.GetString("Res_Model", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SelectCount() As String
            Get
                Return ResourceManager.GetString("Res_SelectCount", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SortInit() As String
            Get
                Return ResourceManager.GetString("Res_SortInit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SortModel() As String
            Get
                Return ResourceManager.GetString("Res_SortModel", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SortSerial() As String
            Get
                Return ResourceManager.GetString("Res_SortSerial", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StartDate() As String
            Get
                Return ResourceManager.GetString("Res_StartDate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Type() As String
            Get
                Return ResourceManager.GetString("Res_Type", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_UpperID() As String
            Get
                Return ResourceManager.GetString("Res_UpperID", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
