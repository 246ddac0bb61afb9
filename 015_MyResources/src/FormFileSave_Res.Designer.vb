Option Strict On
Option Explicit On


Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  厳密に型指定されたリソース クラスなどを検索するためのメソッドを含みます。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class FormFileSave_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormFileSave_Res", GetType(FormFileSave_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_AllModuleRecData1() As String
            Get
                Return ResourceManager.GetString("Res_AllModuleRecData1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AllModuleRecData2() As String
            Get
                Return ResourceManager.GetString("Res_AllModuleRecData2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AllModuleRecData3() As String
            Get
                Return ResourceManager.GetString("Res_AllModuleRecData3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CANCELMsg() As String
            Get
                Return ResourceManager.GetString("Res_CANCELMsg", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CONNECTING() As String
            Get
                Return ResourceManager.GetString("Res_CONNECTING", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CONNECTINGMsg1() As String
            Get
                Return ResourceManager.GetString("Res_CONNECTINGMsg1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CONNECTINGMsg2() As String
            Get
                Return ResourceManager.GetString("Res_CONNECTINGMsg2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Corresponding() As String
            Get
                Return ResourceManager.GetString("Res_Corresponding", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DataCollectError() As String
            Get
                Return ResourceManager.GetString("Res_DataCollectError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Description() As String
            Get
                Return ResourceManager.GetString("Res_Description", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DispModule() As String
            Get
                Return ResourceManager.GetString("Res_DispModule", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_END_CANCELMsg() As String
            Get
                Return ResourceManager.GetString("Res_END_CANCELMsg", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_END_ERRORMsg() As String
            Get
                Return ResourceManager.GetString("Res_END_ERRORMsg", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_END_SUCESSMsg() As String
            Get
                Return ResourceManager.GetString("Res_END_SUCESSMsg", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ErrorOccur() As String
            Get
                Return ResourceManager.GetString("Res_ErrorOccur", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_File() As String
            Get
                Return ResourceManager.GetString("Res_File", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileAlreadyExist() As String
            Get
                Return ResourceManager.GetString("Res_FileAlreadyExist", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileCreateError() As String
            Get
                Return ResourceManager.GetString("Res_FileCreateError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileExistError() As String
            Get
                Return ResourceManager.GetString("Res_FileExistError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileOverWrite() As String
            Get
                Return ResourceManager.GetString("Res_FileOverWrite", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileOverWrite2() As String
            Get
                Return ResourceManager.GetString("Res_FileOverWrite2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileWriteError() As String
            Get
                Return ResourceManager.GetString("Res_FileWriteError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Filter() As String
            Get
                Return ResourceManager.GetString("Res_Filter", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FilterTitle() As String
            Get
                Return ResourceManager.GetString("Res_FilterTitle", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Header() As String
            Get
                Return ResourceManager.GetString("Res_Header", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleNothing1() As String
            Get
                Return ResourceManager.GetString("Res_ModuleNothing1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleNothing2() As String
            Get
                Return ResourceManager.GetString("Res_ModuleNothing2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleRecData1() As String
            Get
                Return ResourceManager.GetString("Res_ModuleRecData1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleRecData2() As String
            Get
                Return ResourceManager.GetString("Res_ModuleRecData2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleRecData3() As String
            Get
                Return ResourceManager.GetString("Res_ModuleRecData3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PathHeadNameError() As String
            Get
                Return ResourceManager.GetString("Res_PathHeadNameError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Progress() As String
            Get
                Return ResourceManager.GetString("Res_Progress", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Ref() As String
            Get
                Return ResourceManager.GetString("Res_Ref", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveFolder() As String
            Get
                Return ResourceManager.GetString("Res_SaveFolder", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Start() As String
            Get
                Return ResourceManager.GetString("Res_Start", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopDataCollect() As String
            Get
                Return ResourceManager.GetString("Res_StopDataCollect", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopDataCollect2() As String
            Get
                Return ResourceManager.GetString("Res_StopDataCollect2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
