Option Strict Off
Option Explicit On

Namespace Global.Brilavel.SmartSite.MainObject.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_Class2354
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_Class2354", GetType(Res_Class2354).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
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
        
        Public Shared ReadOnly Property Res_attribute() As String
            Get
                Return ResourceManager.GetString("Res_attribute", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BlockSizeError() As String
            Get
                Return ResourceManager.GetString("Res_BlockSizeError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CardINError() As String
            Get
                Return ResourceManager.GetString("Res_CardINError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CFAccessError() As String
            Get
                Return ResourceManager.GetString("Res_CFAccessError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CFAvailable1() As String
            Get
                Return ResourceManager.GetString("Res_CFAvailable1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CFAvailable2() As String
            Get
                Return ResourceManager.GetString("Res_CFAvailable2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CFAvailable3() As String
            Get
                Return ResourceManager.GetString("Res_CFAvailable3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ClassSizeError() As String
            Get
                Return ResourceManager.GetString("Res_ClassSizeError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_comment() As String
            Get
                Return ResourceManager.GetString("Res_comment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CommError() As String
            Get
                Return ResourceManager.GetString("Res_CommError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CreateDirError() As String
            Get
                Return ResourceManager.GetString("Res_CreateDirError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DataCollect() As String
            Get
                Return ResourceManager.GetString("Res_DataCollect", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DataCollError() As String
            Get
                Return ResourceManager.GetString("Res_DataCollError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DeleteDirError() As String
            Get
                Return ResourceManager.GetString("Res_DeleteDirError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DoorCloseError() As String
            Get
                Return ResourceManager.GetString("Res_DoorCloseError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_End1() As String
            Get
                Return ResourceManager.GetString("Res_End1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FirmwareVersion1() As String
            Get
                Return ResourceManager.GetString("Res_FirmwareVersion1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FirmwareVersion2() As String
            Get
                Return ResourceManager.GetString("Res_FirmwareVersion2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_HeadGetError() As String
            Get
                Return ResourceManager.GetString("Res_HeadGetError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_HeadSizeError() As String
            Get
                Return ResourceManager.GetString("Res_HeadSizeError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_interval() As String
            Get
                Return ResourceManager.GetString("Res_interval", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IntervalSec() As String
            Get
                Return ResourceManager.GetString("Res_IntervalSec", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MasterFileError() As String
            Get
                Return ResourceManager.GetString("Res_MasterFileError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MeasError() As String
            Get
                Return ResourceManager.GetString("Res_MeasError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Mkind() As String
            Get
                Return ResourceManager.GetString("Res_Mkind", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleComment() As String
            Get
                Return ResourceManager.GetString("Res_ModuleComment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleComment2() As String
            Get
                Return ResourceManager.GetString("Res_ModuleComment2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleID() As String
            Get
                Return ResourceManager.GetString("Res_ModuleID", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleName() As String
            Get
                Return ResourceManager.GetString("Res_ModuleName", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleZeroError1() As String
            Get
                Return ResourceManager.GetString("Res_ModuleZeroError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NormalMountError() As String
            Get
                Return ResourceManager.GetString("Res_NormalMountError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecStatusStop1() As String
            Get
                Return ResourceManager.GetString("Res_RecStatusStop1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecStatusStop2() As String
            Get
                Return ResourceManager.GetString("Res_RecStatusStop2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecStopError() As String
            Get
                Return ResourceManager.GetString("Res_RecStopError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RetrunError() As String
            Get
                Return ResourceManager.GetString("Res_RetrunError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StartCode241() As String
            Get
                Return ResourceManager.GetString("Res_StartCode241", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StartCode242() As String
            Get
                Return ResourceManager.GetString("Res_StartCode242", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StartCode243() As String
            Get
                Return ResourceManager.GetString("Res_StartCode243", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StartCode244() As String
            Get
                Return ResourceManager.GetString("Res_StartCode244", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StartCode245() As String
            Get
                Return ResourceManager.GetString("Res_StartCode245", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StartCode246() As String
            Get
                Return ResourceManager.GetString("Res_StartCode246", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StartCode247() As String
            Get
                Return ResourceManager.GetString("Res_StartCode247", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StartCode248() As String
            Get
                Return ResourceManager.GetString("Res_StartCode248", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StartCode249() As String
            Get
                Return ResourceManager.GetString("Res_StartCode249", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StartCode250() As String
            Get
                Return ResourceManager.GetString("Res_StartCode250", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StartCode251() As String
            Get
                Return ResourceManager.GetString("Res_StartCode251", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StartCode252() As String
            Get
                Return ResourceManager.GetString("Res_StartCode252", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StartCode253() As String
            Get
                Return ResourceManager.GetString("Res_StartCode253", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StartCode254() As String
            Get
                Return ResourceManager.GetString("Res_StartCode254", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StartCode255() As String
            Get
                Return ResourceManager.GetString("Res_StartCode255", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCode239() As String
            Get
                Return ResourceManager.GetString("Res_StopCode239", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCode240() As String
            Get
                Return ResourceManager.GetString("Res_StopCode240", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCode241() As String
            Get
                Return ResourceManager.GetString("Res_StopCode241", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCode242() As String
            Get
                Return ResourceManager.GetString("Res_StopCode242", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCode243() As String
            Get
                Return ResourceManager.GetString("Res_StopCode243", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCode244() As String
            Get
                Return ResourceManager.GetString("Res_StopCode244", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCode245() As String
            Get
                Return ResourceManager.GetString("Res_StopCode245", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCode246() As String
            Get
                Return ResourceManager.GetString("Res_StopCode246", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCode247() As String
            Get
                Return ResourceManager.GetString("Res_StopCode247", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCode248() As String
            Get
                Return ResourceManager.GetString("Res_StopCode248", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCode249() As String
            Get
                Return ResourceManager.GetString("Res_StopCode249", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCode250() As String
            Get
                Return ResourceManager.GetString("Res_StopCode250", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCode251() As String
            Get
                Return ResourceManager.GetString("Res_StopCode251", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCode252() As String
            Get
                Return ResourceManager.GetString("Res_StopCode252", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCode253() As String
            Get
                Return ResourceManager.GetString("Res_StopCode253", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCode254() As String
            Get
                Return ResourceManager.GetString("Res_StopCode254", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopCode255() As String
            Get
                Return ResourceManager.GetString("Res_StopCode255", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WriteBinFileError() As String
            Get
                Return ResourceManager.GetString("Res_WriteBinFileError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WriteModuleIniFileError() As String
            Get
                Return ResourceManager.GetString("Res_WriteModuleIniFileError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WriteSetFileError() As String
            Get
                Return ResourceManager.GetString("Res_WriteSetFileError", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
