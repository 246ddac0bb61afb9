Option Strict On
Option Explicit On

Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  一個強型別的資源類別，用於查詢當地語系化的字串等.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormWaveList_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  傳回這個類別使用的快取的 ResourceManager 執行個體.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormWaveList_Res", GetType(FormWaveList_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  覆寫目前執行緒的 CurrentUICulture 屬性，對象是所有
        '''  使用這個強型別資源類別的資源查閱。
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
        
        Public Shared ReadOnly Property Res_Alarm() As String
            Get
                Return ResourceManager.GetString("Res_Alarm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmDataCountNothing() As String
            Get
                Return ResourceManager.GetString("Res_AlarmDataCountNothing", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmDate() As String
            Get
                Return ResourceManager.GetString("Res_AlarmDate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmType() As String
            Get
                Return ResourceManager.GetString("Res_AlarmType", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Already1() As String
            Get
                Return ResourceManager.GetString("Res_Already1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Already2() As String
            Get
                Return ResourceManager.GetString("Res_Already2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Comment() As String
            Get
                Return ResourceManager.GetString("Res_Comment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CreateTempFolderError() As String
            Get
                Return ResourceManager.GetString("Res_CreateTempFolderError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Date() As String
            Get
                Return ResourceManager.GetString("Res_Date", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Disp() As String
            Get
                Return ResourceManager.GetString("Res_Disp", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DispItem() As String
            Get
                Return ResourceManager.GetString("Res_DispItem", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DispSize() As String
            Get
                Return ResourceManager.GetString("Res_DispSize", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DispWave() As String
            Get
                Return ResourceManager.GetString("Res_DispWave", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_File() As String
            Get
                Return ResourceManager.GetString("Res_File", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileCSV() As String
            Get
                Return ResourceManager.GetString("Res_FileCSV", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileExcel() As String
            Get
                Return ResourceManager.GetString("Res_FileExcel", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileExcelError() As String
            Get
                Return ResourceManager.GetString("Res_FileExcelError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileExecMsg1() As String
            Get
                Return ResourceManager.GetString("Res_FileExecMsg1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileExecMsg2() As String
            Get
                Return ResourceManager.GetString("Res_FileExecMsg2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileOpenMsg1() As String
            Get
                Return ResourceManager.GetString("Res_FileOpenMsg1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileOpenMsg2() As String
            Get
                Return ResourceManager.GetString("Res_FileOpenMsg2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_InformationNoHeader() As String
            Get
                Return ResourceManager.GetString("Res_InformationNoHeader", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Input1() As String
            Get
                Return ResourceManager.GetString("Res_Input1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Input2() As String
            Get
                Return ResourceManager.GetString("Res_Input2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message1() As String
            Get
                Return ResourceManager.GetString("Res_Message1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleSetting() As String
            Get
                Return ResourceManager.GetString("Res_ModuleSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OldVersion1() As String
            Get
                Return ResourceManager.GetString("Res_OldVersion1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OldVersion2() As String
            Get
                Return ResourceManager.GetString("Res_OldVersion2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OldVersion3() As String
            Get
                Return ResourceManager.GetString("Res_OldVersion3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OldVersion4() As String
            Get
                Return ResourceManager.GetString("Res_OldVersion4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Open() As String
            Get
                Return ResourceManager.GetString("Res_Open", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecognizedDate() As String
            Get
                Return ResourceManager.GetString("Res_RecognizedDate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecoveryDate() As String
            Get
                Return ResourceManager.GetString("Res_RecoveryDate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendTrigger() As String
            Get
                Return ResourceManager.GetString("Res_SendTrigger", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Trigger() As String
            Get
                Return ResourceManager.GetString("Res_Trigger", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WaitOpen() As String
            Get
                Return ResourceManager.GetString("Res_WaitOpen", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Wave() As String
            Get
                Return ResourceManager.GetString("Res_Wave", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WaveAuto() As String
            Get
                Return ResourceManager.GetString("Res_WaveAuto", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WaveTopMost() As String
            Get
                Return ResourceManager.GetString("Res_WaveTopMost", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
