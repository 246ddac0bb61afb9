Namespace Global.SmartSiteUtility.My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_ControlOptionCSV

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_ControlOptionCSV", GetType(Res_ControlOptionCSV).Assembly)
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

        Public Shared ReadOnly Property Res_10sAVE() As String
            Get
                Return ResourceManager.GetString("Res_10sAVE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_1day() As String
            Get
                Return ResourceManager.GetString("Res_1day", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_1hour() As String
            Get
                Return ResourceManager.GetString("Res_1hour", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_1s() As String
            Get
                Return ResourceManager.GetString("Res_1s", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Attribute() As String
            Get
                Return ResourceManager.GetString("Res_Attribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Blank() As String
            Get
                Return ResourceManager.GetString("Res_Blank", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_DataInterval() As String
            Get
                Return ResourceManager.GetString("Res_DataInterval", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_FileSetting() As String
            Get
                Return ResourceManager.GetString("Res_FileSetting", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_ItemSelect() As String
            Get
                Return ResourceManager.GetString("Res_ItemSelect", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_ItemSelect2() As String
            Get
                Return ResourceManager.GetString("Res_ItemSelect2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_MeasItem() As String
            Get
                Return ResourceManager.GetString("Res_MeasItem", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_MemberID() As String
            Get
                Return ResourceManager.GetString("Res_MemberID", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message1() As String
            Get
                Return ResourceManager.GetString("Res_Message1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message2() As String
            Get
                Return ResourceManager.GetString("Res_Message2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message3() As String
            Get
                Return ResourceManager.GetString("Res_Message3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_ModuleKind() As String
            Get
                Return ResourceManager.GetString("Res_ModuleKind", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Note() As String
            Get
                Return ResourceManager.GetString("Res_Note", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_OutFileName() As String
            Get
                Return ResourceManager.GetString("Res_OutFileName", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_OutFolder() As String
            Get
                Return ResourceManager.GetString("Res_OutFolder", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_OutInterval() As String
            Get
                Return ResourceManager.GetString("Res_OutInterval", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_OutMeasItem() As String
            Get
                Return ResourceManager.GetString("Res_OutMeasItem", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Reference() As String
            Get
                Return ResourceManager.GetString("Res_Reference", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_SaveFolder() As String
            Get
                Return ResourceManager.GetString("Res_SaveFolder", resourceCulture)
            End Get
        End Property
    End Class

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_FormDateSelect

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_FormDateSelect", GetType(Res_FormDateSelect).Assembly)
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

        Public Shared ReadOnly Property Res_Make() As String
            Get
                Return ResourceManager.GetString("Res_Make", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_MakeStartDate() As String
            Get
                Return ResourceManager.GetString("Res_MakeStartDate", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_MakeStopDate() As String
            Get
                Return ResourceManager.GetString("Res_MakeStopDate", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message1() As String
            Get
                Return ResourceManager.GetString("Res_Message1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message2() As String
            Get
                Return ResourceManager.GetString("Res_Message2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_FormOptionCSV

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_FormOptionCSV", GetType(Res_FormOptionCSV).Assembly)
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

        Public Shared ReadOnly Property Res_MailSendSetting() As String
            Get
                Return ResourceManager.GetString("Res_MailSendSetting", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_MakeFileMail() As String
            Get
                Return ResourceManager.GetString("Res_MakeFileMail", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message1() As String
            Get
                Return ResourceManager.GetString("Res_Message1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message2() As String
            Get
                Return ResourceManager.GetString("Res_Message2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message3() As String
            Get
                Return ResourceManager.GetString("Res_Message3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message4() As String
            Get
                Return ResourceManager.GetString("Res_Message4", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message5() As String
            Get
                Return ResourceManager.GetString("Res_Message5", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_OutFile() As String
            Get
                Return ResourceManager.GetString("Res_OutFile", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_SendSetting() As String
            Get
                Return ResourceManager.GetString("Res_SendSetting", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Start() As String
            Get
                Return ResourceManager.GetString("Res_Start", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Stop() As String
            Get
                Return ResourceManager.GetString("Res_Stop", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_FormOptionCSVforPV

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_FormOptionCSVforPV", GetType(Res_FormOptionCSVforPV).Assembly)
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

        Public Shared ReadOnly Property Res_AutoMake() As String
            Get
                Return ResourceManager.GetString("Res_AutoMake", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_MailSendSetting() As String
            Get
                Return ResourceManager.GetString("Res_MailSendSetting", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_MakeFileMail() As String
            Get
                Return ResourceManager.GetString("Res_MakeFileMail", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_ManualMake() As String
            Get
                Return ResourceManager.GetString("Res_ManualMake", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message1() As String
            Get
                Return ResourceManager.GetString("Res_Message1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message2() As String
            Get
                Return ResourceManager.GetString("Res_Message2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message3() As String
            Get
                Return ResourceManager.GetString("Res_Message3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message4() As String
            Get
                Return ResourceManager.GetString("Res_Message4", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message5() As String
            Get
                Return ResourceManager.GetString("Res_Message5", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message6() As String
            Get
                Return ResourceManager.GetString("Res_Message6", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message7() As String
            Get
                Return ResourceManager.GetString("Res_Message7", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message8() As String
            Get
                Return ResourceManager.GetString("Res_Message8", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message9() As String
            Get
                Return ResourceManager.GetString("Res_Message9", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_OutFile() As String
            Get
                Return ResourceManager.GetString("Res_OutFile", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_SendSetting() As String
            Get
                Return ResourceManager.GetString("Res_SendSetting", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Stop() As String
            Get
                Return ResourceManager.GetString("Res_Stop", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_ClassSumItemCSV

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_ClassSumItemCSV", GetType(Res_ClassSumItemCSV).Assembly)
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

        Public Shared ReadOnly Property Res_FileAlreadyExist() As String
            Get
                Return ResourceManager.GetString("Res_FileAlreadyExist", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_FileCreateError1() As String
            Get
                Return ResourceManager.GetString("Res_FileCreateError1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_FileCreateError2() As String
            Get
                Return ResourceManager.GetString("Res_FileCreateError2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_FileOutStop() As String
            Get
                Return ResourceManager.GetString("Res_FileOutStop", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_FolderDif2354Format() As String
            Get
                Return ResourceManager.GetString("Res_FolderDif2354Format", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_FolderNotFound() As String
            Get
                Return ResourceManager.GetString("Res_FolderNotFound", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_hrpFileAddError() As String
            Get
                Return ResourceManager.GetString("Res_hrpFileAddError", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_HrpFileError() As String
            Get
                Return ResourceManager.GetString("Res_HrpFileError", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_IntervalSec() As String
            Get
                Return ResourceManager.GetString("Res_IntervalSec", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message1() As String
            Get
                Return ResourceManager.GetString("Res_Message1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message2() As String
            Get
                Return ResourceManager.GetString("Res_Message2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message3() As String
            Get
                Return ResourceManager.GetString("Res_Message3", resourceCulture)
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

        Public Shared ReadOnly Property Res_RecDate() As String
            Get
                Return ResourceManager.GetString("Res_RecDate", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_RecFolderError() As String
            Get
                Return ResourceManager.GetString("Res_RecFolderError", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_SettingFileReadError() As String
            Get
                Return ResourceManager.GetString("Res_SettingFileReadError", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Time() As String
            Get
                Return ResourceManager.GetString("Res_Time", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_unit() As String
            Get
                Return ResourceManager.GetString("Res_unit", resourceCulture)
            End Get
        End Property
    End Class

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_FormSumItemSetting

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_FormSumItemSetting", GetType(Res_FormSumItemSetting).Assembly)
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

        Public Shared ReadOnly Property Res_Attribute() As String
            Get
                Return ResourceManager.GetString("Res_Attribute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_CalcNote() As String
            Get
                Return ResourceManager.GetString("Res_CalcNote", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_CHComment() As String
            Get
                Return ResourceManager.GetString("Res_CHComment", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_ItemSelect() As String
            Get
                Return ResourceManager.GetString("Res_ItemSelect", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_MeasItem() As String
            Get
                Return ResourceManager.GetString("Res_MeasItem", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Meesage5() As String
            Get
                Return ResourceManager.GetString("Res_Meesage5", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_MemberID() As String
            Get
                Return ResourceManager.GetString("Res_MemberID", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message1() As String
            Get
                Return ResourceManager.GetString("Res_Message1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message2() As String
            Get
                Return ResourceManager.GetString("Res_Message2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message3() As String
            Get
                Return ResourceManager.GetString("Res_Message3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message4() As String
            Get
                Return ResourceManager.GetString("Res_Message4", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message6() As String
            Get
                Return ResourceManager.GetString("Res_Message6", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message7() As String
            Get
                Return ResourceManager.GetString("Res_Message7", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message8() As String
            Get
                Return ResourceManager.GetString("Res_Message8", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_ModuleKind() As String
            Get
                Return ResourceManager.GetString("Res_ModuleKind", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Note() As String
            Get
                Return ResourceManager.GetString("Res_Note", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_OutFile() As String
            Get
                Return ResourceManager.GetString("Res_OutFile", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_OutFile1() As String
            Get
                Return ResourceManager.GetString("Res_OutFile1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Start() As String
            Get
                Return ResourceManager.GetString("Res_Start", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Stop() As String
            Get
                Return ResourceManager.GetString("Res_Stop", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Sum() As String
            Get
                Return ResourceManager.GetString("Res_Sum", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_SumItem() As String
            Get
                Return ResourceManager.GetString("Res_SumItem", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_SumMeasItem() As String
            Get
                Return ResourceManager.GetString("Res_SumMeasItem", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_ClassRecDataMail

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_ClassRecDataMail", GetType(Res_ClassRecDataMail).Assembly)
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

        Public Shared ReadOnly Property Res_File() As String
            Get
                Return ResourceManager.GetString("Res_File", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message1() As String
            Get
                Return ResourceManager.GetString("Res_Message1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message2() As String
            Get
                Return ResourceManager.GetString("Res_Message2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message3() As String
            Get
                Return ResourceManager.GetString("Res_Message3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message4() As String
            Get
                Return ResourceManager.GetString("Res_Message4", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message5() As String
            Get
                Return ResourceManager.GetString("Res_Message5", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message6() As String
            Get
                Return ResourceManager.GetString("Res_Message6", resourceCulture)
            End Get
        End Property
    End Class

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_FormRecDataMail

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_FormRecDataMail", GetType(Res_FormRecDataMail).Assembly)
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

        Public Shared ReadOnly Property Res_MailSetting() As String
            Get
                Return ResourceManager.GetString("Res_MailSetting", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message1() As String
            Get
                Return ResourceManager.GetString("Res_Message1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message2() As String
            Get
                Return ResourceManager.GetString("Res_Message2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Message3() As String
            Get
                Return ResourceManager.GetString("Res_Message3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Note() As String
            Get
                Return ResourceManager.GetString("Res_Note", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Note2() As String
            Get
                Return ResourceManager.GetString("Res_Note2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Start() As String
            Get
                Return ResourceManager.GetString("Res_Start", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Stop() As String
            Get
                Return ResourceManager.GetString("Res_Stop", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Dialog2343AnyTest_Res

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Dialog2343AnyTest_Res", GetType(Dialog2343AnyTest_Res).Assembly)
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

        Public Shared ReadOnly Property Res_Button() As String
            Get
                Return ResourceManager.GetString("Res_Button", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class DialogALSound_Res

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.DialogALSound_Res", GetType(DialogALSound_Res).Assembly)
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

        Public Shared ReadOnly Property Res_AutoRecognized() As String
            Get
                Return ResourceManager.GetString("Res_AutoRecognized", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Com() As String
            Get
                Return ResourceManager.GetString("Res_Com", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_ComError() As String
            Get
                Return ResourceManager.GetString("Res_ComError", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_ComSoundError() As String
            Get
                Return ResourceManager.GetString("Res_ComSoundError", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_EvenIf() As String
            Get
                Return ResourceManager.GetString("Res_EvenIf", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Mask() As String
            Get
                Return ResourceManager.GetString("Res_Mask", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_MeasData() As String
            Get
                Return ResourceManager.GetString("Res_MeasData", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_MeasSound() As String
            Get
                Return ResourceManager.GetString("Res_MeasSound", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Minute() As String
            Get
                Return ResourceManager.GetString("Res_Minute", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Minute2() As String
            Get
                Return ResourceManager.GetString("Res_Minute2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_NoAlarm() As String
            Get
                Return ResourceManager.GetString("Res_NoAlarm", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_PopupList() As String
            Get
                Return ResourceManager.GetString("Res_PopupList", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_ReAlarm() As String
            Get
                Return ResourceManager.GetString("Res_ReAlarm", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_ReAlarmTime() As String
            Get
                Return ResourceManager.GetString("Res_ReAlarmTime", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_SoundEnabled() As String
            Get
                Return ResourceManager.GetString("Res_SoundEnabled", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Time24() As String
            Get
                Return ResourceManager.GetString("Res_Time24", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class
End Namespace

Namespace Global.Brilavel.SmartSite.LibLayout.My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class DialogBaseSettingItem_Res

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.DialogBaseSettingItem_Res", GetType(DialogBaseSettingItem_Res).Assembly)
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

        Public Shared ReadOnly Property Res_OK() As String
            Get
                Return ResourceManager.GetString("Res_OK", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
