Option Strict On
Option Explicit On


Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  向けに厳密に型指定されたリソース クラスです。 
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormModuleList_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormModuleList_Res", GetType(FormModuleList_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_2354CfBrowse() As String
            Get
                Return ResourceManager.GetString("Res_2354CfBrowse", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2354WriteConfigToCF() As String
            Get
                Return ResourceManager.GetString("Res_2354WriteConfigToCF", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AddCalc() As String
            Get
                Return ResourceManager.GetString("Res_AddCalc", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Comm() As String
            Get
                Return ResourceManager.GetString("Res_Comm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CommDisable() As String
            Get
                Return ResourceManager.GetString("Res_CommDisable", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CommEnable() As String
            Get
                Return ResourceManager.GetString("Res_CommEnable", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DispObject() As String
            Get
                Return ResourceManager.GetString("Res_DispObject", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Erase() As String
            Get
                Return ResourceManager.GetString("Res_Erase", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Explorer() As String
            Get
                Return ResourceManager.GetString("Res_Explorer", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileDialogFilter() As String
            Get
                Return ResourceManager.GetString("Res_FileDialogFilter", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileDialogTitle() As String
            Get
                Return ResourceManager.GetString("Res_FileDialogTitle", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutAllClear() As String
            Get
                Return ResourceManager.GetString("Res_LayoutAllClear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutAppQuit() As String
            Get
                Return ResourceManager.GetString("Res_LayoutAppQuit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutBackColor() As String
            Get
                Return ResourceManager.GetString("Res_LayoutBackColor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutButton() As String
            Get
                Return ResourceManager.GetString("Res_LayoutButton", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutClear() As String
            Get
                Return ResourceManager.GetString("Res_LayoutClear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutComButton() As String
            Get
                Return ResourceManager.GetString("Res_LayoutComButton", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutComGridView() As String
            Get
                Return ResourceManager.GetString("Res_LayoutComGridView", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutComment() As String
            Get
                Return ResourceManager.GetString("Res_LayoutComment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutComWindow() As String
            Get
                Return ResourceManager.GetString("Res_LayoutComWindow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutEdit() As String
            Get
                Return ResourceManager.GetString("Res_LayoutEdit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutEditDisable() As String
            Get
                Return ResourceManager.GetString("Res_LayoutEditDisable", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutEditEnable() As String
            Get
                Return ResourceManager.GetString("Res_LayoutEditEnable", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutGraphic() As String
            Get
                Return ResourceManager.GetString("Res_LayoutGraphic", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutImage() As String
            Get
                Return ResourceManager.GetString("Res_LayoutImage", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutImageClear() As String
            Get
                Return ResourceManager.GetString("Res_LayoutImageClear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutIoPicture() As String
            Get
                Return ResourceManager.GetString("Res_LayoutIoPicture", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayOutList() As String
            Get
                Return ResourceManager.GetString("Res_LayOutList", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayOutListToolTip() As String
            Get
                Return ResourceManager.GetString("Res_LayOutListToolTip", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutMeas() As String
            Get
                Return ResourceManager.GetString("Res_LayoutMeas", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutMonitorClear() As String
            Get
                Return ResourceManager.GetString("Res_LayoutMonitorClear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutMove() As String
            Get
                Return ResourceManager.GetString("Res_LayoutMove", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutOverwrite() As String
            Get
                Return ResourceManager.GetString("Res_LayoutOverwrite", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutParts() As String
            Get
                Return ResourceManager.GetString("Res_LayoutParts", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutPicture() As String
            Get
                Return ResourceManager.GetString("Res_LayoutPicture", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayOutRepair() As String
            Get
                Return ResourceManager.GetString("Res_LayOutRepair", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutSave() As String
            Get
                Return ResourceManager.GetString("Res_LayoutSave", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutSaveAs() As String
            Get
                Return ResourceManager.GetString("Res_LayoutSaveAs", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LayoutScreen() As String
            Get
                Return ResourceManager.GetString("Res_LayoutScreen", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Mail() As String
            Get
                Return ResourceManager.GetString("Res_Mail", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MemberClear() As String
            Get
                Return ResourceManager.GetString("Res_MemberClear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleList() As String
            Get
                Return ResourceManager.GetString("Res_ModuleList", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleListToolTip() As String
            Get
                Return ResourceManager.GetString("Res_ModuleListToolTip", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Monitor() As String
            Get
                Return ResourceManager.GetString("Res_Monitor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MonitorWindow() As String
            Get
                Return ResourceManager.GetString("Res_MonitorWindow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MsgAddCalc() As String
            Get
                Return ResourceManager.GetString("Res_MsgAddCalc", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NewLayoutButton() As String
            Get
                Return ResourceManager.GetString("Res_NewLayoutButton", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Repair() As String
            Get
                Return ResourceManager.GetString("Res_Repair", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Save() As String
            Get
                Return ResourceManager.GetString("Res_Save", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Save1() As String
            Get
                Return ResourceManager.GetString("Res_Save1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Setting() As String
            Get
                Return ResourceManager.GetString("Res_Setting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetToolTip() As String
            Get
                Return ResourceManager.GetString("Res_SetToolTip", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ToolTipText() As String
            Get
                Return ResourceManager.GetString("Res_ToolTipText", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ToolWindow() As String
            Get
                Return ResourceManager.GetString("Res_ToolWindow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TopViewCheck() As String
            Get
                Return ResourceManager.GetString("Res_TopViewCheck", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TrendGraph() As String
            Get
                Return ResourceManager.GetString("Res_TrendGraph", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ViewCheck() As String
            Get
                Return ResourceManager.GetString("Res_ViewCheck", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
