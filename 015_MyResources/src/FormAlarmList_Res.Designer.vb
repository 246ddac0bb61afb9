Namespace Global.SmartSiteUtility.My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormAlarmList_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormAlarmList_Res", GetType(FormAlarmList_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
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
        
        Public Shared ReadOnly Property Res_All() As String
            Get
                Return ResourceManager.GetString("Res_All", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AllSign() As String
            Get
                Return ResourceManager.GetString("Res_AllSign", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Blackout() As String
            Get
                Return ResourceManager.GetString("Res_Blackout", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComError() As String
            Get
                Return ResourceManager.GetString("Res_ComError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Comment() As String
            Get
                Return ResourceManager.GetString("Res_Comment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Content() As String
            Get
                Return ResourceManager.GetString("Res_Content", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Cord() As String
            Get
                Return ResourceManager.GetString("Res_Cord", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_date() As String
            Get
                Return ResourceManager.GetString("Res_date", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DetailContent() As String
            Get
                Return ResourceManager.GetString("Res_DetailContent", resourceCulture)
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
        
        Public Shared ReadOnly Property Res_DispKindItem() As String
            Get
                Return ResourceManager.GetString("Res_DispKindItem", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DispSize() As String
            Get
                Return ResourceManager.GetString("Res_DispSize", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Division() As String
            Get
                Return ResourceManager.GetString("Res_Division", resourceCulture)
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
        
        Public Shared ReadOnly Property Res_FileCsvError1() As String
            Get
                Return ResourceManager.GetString("Res_FileCsvError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileExceConfirm1() As String
            Get
                Return ResourceManager.GetString("Res_FileExceConfirm1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileExceConfirm2() As String
            Get
                Return ResourceManager.GetString("Res_FileExceConfirm2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileExceError1() As String
            Get
                Return ResourceManager.GetString("Res_FileExceError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileExceError2() As String
            Get
                Return ResourceManager.GetString("Res_FileExceError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileExcel() As String
            Get
                Return ResourceManager.GetString("Res_FileExcel", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FolderError() As String
            Get
                Return ResourceManager.GetString("Res_FolderError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Information() As String
            Get
                Return ResourceManager.GetString("Res_Information", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Num() As String
            Get
                Return ResourceManager.GetString("Res_Num", resourceCulture)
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
        
        Public Shared ReadOnly Property Res_Remark() As String
            Get
                Return ResourceManager.GetString("Res_Remark", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Rest() As String
            Get
                Return ResourceManager.GetString("Res_Rest", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Setting() As String
            Get
                Return ResourceManager.GetString("Res_Setting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title2() As String
            Get
                Return ResourceManager.GetString("Res_Title2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Trigger() As String
            Get
                Return ResourceManager.GetString("Res_Trigger", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_UnConfirmed() As String
            Get
                Return ResourceManager.GetString("Res_UnConfirmed", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Wave() As String
            Get
                Return ResourceManager.GetString("Res_Wave", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
