Option Strict On
Option Explicit On

Imports System

Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_DialogLayoutComButton
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_DialogLayoutComButton", GetType(Res_DialogLayoutComButton).Assembly)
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
        
        Public Shared ReadOnly Property Res_ButtText() As String
            Get
                Return ResourceManager.GetString("Res_ButtText", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Cancel() As String
            Get
                Return ResourceManager.GetString("Res_Cancel", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Command() As String
            Get
                Return ResourceManager.GetString("Res_Command", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComTarget() As String
            Get
                Return ResourceManager.GetString("Res_ComTarget", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LabelDelete() As String
            Get
                Return ResourceManager.GetString("Res_LabelDelete", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LabelFuncInfo() As String
            Get
                Return ResourceManager.GetString("Res_LabelFuncInfo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OK() As String
            Get
                Return ResourceManager.GetString("Res_OK", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Send() As String
            Get
                Return ResourceManager.GetString("Res_Send", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetComButton() As String
            Get
                Return ResourceManager.GetString("Res_SetComButton", resourceCulture)
            End Get
        End Property
    End Class
End Namespace

Namespace Global.Brilavel.SmartSite.LibLayout.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_DialogLayoutComWindow
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_DialogLayoutComWindow", GetType(Res_DialogLayoutComWindow).Assembly)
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
        
        Public Shared ReadOnly Property Res_ButCancel() As String
            Get
                Return ResourceManager.GetString("Res_ButCancel", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ButOK() As String
            Get
                Return ResourceManager.GetString("Res_ButOK", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LabelCommand() As String
            Get
                Return ResourceManager.GetString("Res_LabelCommand", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LabelCycle() As String
            Get
                Return ResourceManager.GetString("Res_LabelCycle", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LabelHeader() As String
            Get
                Return ResourceManager.GetString("Res_LabelHeader", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LabelInfo() As String
            Get
                Return ResourceManager.GetString("Res_LabelInfo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LabelModule() As String
            Get
                Return ResourceManager.GetString("Res_LabelModule", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_DialogLayoutDispObject
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_DialogLayoutDispObject", GetType(Res_DialogLayoutDispObject).Assembly)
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
        
        Public Shared ReadOnly Property Res_BorderStyle() As String
            Get
                Return ResourceManager.GetString("Res_BorderStyle", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BtnCaption() As String
            Get
                Return ResourceManager.GetString("Res_BtnCaption", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Button() As String
            Get
                Return ResourceManager.GetString("Res_Button", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Color() As String
            Get
                Return ResourceManager.GetString("Res_Color", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Format() As String
            Get
                Return ResourceManager.GetString("Res_Format", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Item() As String
            Get
                Return ResourceManager.GetString("Res_Item", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ItemSetting() As String
            Get
                Return ResourceManager.GetString("Res_ItemSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_None() As String
            Get
                Return ResourceManager.GetString("Res_None", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Note1() As String
            Get
                Return ResourceManager.GetString("Res_Note1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Note2() As String
            Get
                Return ResourceManager.GetString("Res_Note2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Object() As String
            Get
                Return ResourceManager.GetString("Res_Object", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetItem() As String
            Get
                Return ResourceManager.GetString("Res_SetItem", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetObject() As String
            Get
                Return ResourceManager.GetString("Res_SetObject", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SolidLine() As String
            Get
                Return ResourceManager.GetString("Res_SolidLine", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Text() As String
            Get
                Return ResourceManager.GetString("Res_Text", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class
End Namespace

Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_DialogLayoutTool
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_DialogLayoutTool", GetType(Res_DialogLayoutTool).Assembly)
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
        
        Public Shared ReadOnly Property Res_ButtonClose() As String
            Get
                Return ResourceManager.GetString("Res_ButtonClose", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ButtonSetting() As String
            Get
                Return ResourceManager.GetString("Res_ButtonSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Display() As String
            Get
                Return ResourceManager.GetString("Res_Display", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DisplayHeight() As String
            Get
                Return ResourceManager.GetString("Res_DisplayHeight", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DisplaySize() As String
            Get
                Return ResourceManager.GetString("Res_DisplaySize", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DisplayWidth() As String
            Get
                Return ResourceManager.GetString("Res_DisplayWidth", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IndicatorInfo() As String
            Get
                Return ResourceManager.GetString("Res_IndicatorInfo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_JudgeInfo() As String
            Get
                Return ResourceManager.GetString("Res_JudgeInfo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_JudgeText() As String
            Get
                Return ResourceManager.GetString("Res_JudgeText", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OnOff() As String
            Get
                Return ResourceManager.GetString("Res_OnOff", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OpeSetting() As String
            Get
                Return ResourceManager.GetString("Res_OpeSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecognizeInfo() As String
            Get
                Return ResourceManager.GetString("Res_RecognizeInfo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecognizeText() As String
            Get
                Return ResourceManager.GetString("Res_RecognizeText", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Setting() As String
            Get
                Return ResourceManager.GetString("Res_Setting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TopText() As String
            Get
                Return ResourceManager.GetString("Res_TopText", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WindowHeight() As String
            Get
                Return ResourceManager.GetString("Res_WindowHeight", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WindowWidth() As String
            Get
                Return ResourceManager.GetString("Res_WindowWidth", resourceCulture)
            End Get
        End Property
    End Class
End Namespace

Namespace Global.Brilavel.SmartSite.LibLayout.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_DialogMeasModuleItem
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_DialogMeasModuleItem", GetType(Res_DialogMeasModuleItem).Assembly)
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
    End Class
End Namespace

Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_FormModuleExplorer
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_FormModuleExplorer", GetType(Res_FormModuleExplorer).Assembly)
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
        
        Public Shared ReadOnly Property Res_LargeIcons() As String
            Get
                Return ResourceManager.GetString("Res_LargeIcons", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_List() As String
            Get
                Return ResourceManager.GetString("Res_List", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ListViewMember() As String
            Get
                Return ResourceManager.GetString("Res_ListViewMember", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ListViewModule() As String
            Get
                Return ResourceManager.GetString("Res_ListViewModule", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SmallIcons() As String
            Get
                Return ResourceManager.GetString("Res_SmallIcons", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Tile() As String
            Get
                Return ResourceManager.GetString("Res_Tile", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_View() As String
            Get
                Return ResourceManager.GetString("Res_View", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_FormWarningList
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_FormWarningList", GetType(Res_FormWarningList).Assembly)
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
        
        Public Shared ReadOnly Property Res_date() As String
            Get
                Return ResourceManager.GetString("Res_date", resourceCulture)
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

Namespace Global.Brilavel.SmartSite.MainObject.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_H2300
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_H2300", GetType(Res_H2300).Assembly)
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
        
        Public Shared ReadOnly Property Res_10M() As String
            Get
                Return ResourceManager.GetString("Res_10M", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_10S() As String
            Get
                Return ResourceManager.GetString("Res_10S", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_15M() As String
            Get
                Return ResourceManager.GetString("Res_15M", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_15S() As String
            Get
                Return ResourceManager.GetString("Res_15S", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_1M() As String
            Get
                Return ResourceManager.GetString("Res_1M", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_1S() As String
            Get
                Return ResourceManager.GetString("Res_1S", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_20M() As String
            Get
                Return ResourceManager.GetString("Res_20M", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_20S() As String
            Get
                Return ResourceManager.GetString("Res_20S", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2M() As String
            Get
                Return ResourceManager.GetString("Res_2M", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2S() As String
            Get
                Return ResourceManager.GetString("Res_2S", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_30M() As String
            Get
                Return ResourceManager.GetString("Res_30M", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_30S() As String
            Get
                Return ResourceManager.GetString("Res_30S", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_5M() As String
            Get
                Return ResourceManager.GetString("Res_5M", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_5S() As String
            Get
                Return ResourceManager.GetString("Res_5S", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_60M() As String
            Get
                Return ResourceManager.GetString("Res_60M", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Blackout() As String
            Get
                Return ResourceManager.GetString("Res_Blackout", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Blackout2() As String
            Get
                Return ResourceManager.GetString("Res_Blackout2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ChangeIO() As String
            Get
                Return ResourceManager.GetString("Res_ChangeIO", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Error() As String
            Get
                Return ResourceManager.GetString("Res_Error", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OccurHi() As String
            Get
                Return ResourceManager.GetString("Res_OccurHi", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OccurLo() As String
            Get
                Return ResourceManager.GetString("Res_OccurLo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutCSVError() As String
            Get
                Return ResourceManager.GetString("Res_OutCSVError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecoveryHi() As String
            Get
                Return ResourceManager.GetString("Res_RecoveryHi", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecoveryLo() As String
            Get
                Return ResourceManager.GetString("Res_RecoveryLo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecStart() As String
            Get
                Return ResourceManager.GetString("Res_RecStart", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Trigger() As String
            Get
                Return ResourceManager.GetString("Res_Trigger", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_Module2300Object
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_Module2300Object", GetType(Res_Module2300Object).Assembly)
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
        
        Public Shared ReadOnly Property Res_AddModuleServerError() As String
            Get
                Return ResourceManager.GetString("Res_AddModuleServerError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ConnectError() As String
            Get
                Return ResourceManager.GetString("Res_ConnectError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DirectoryExists() As String
            Get
                Return ResourceManager.GetString("Res_DirectoryExists", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DuplicateComIDError() As String
            Get
                Return ResourceManager.GetString("Res_DuplicateComIDError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DuplicateModIDError() As String
            Get
                Return ResourceManager.GetString("Res_DuplicateModIDError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GetSettingFileNameError() As String
            Get
                Return ResourceManager.GetString("Res_GetSettingFileNameError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MaxComChildCount() As String
            Get
                Return ResourceManager.GetString("Res_MaxComChildCount", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MaxComModuleCount() As String
            Get
                Return ResourceManager.GetString("Res_MaxComModuleCount", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MeasModuleCountMax() As String
            Get
                Return ResourceManager.GetString("Res_MeasModuleCountMax", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleListCombineError() As String
            Get
                Return ResourceManager.GetString("Res_ModuleListCombineError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NodesCount2() As String
            Get
                Return ResourceManager.GetString("Res_NodesCount2", resourceCulture)
            End Get
        End Property
    End Class
End Namespace

Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_ServerClient
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_ServerClient", GetType(Res_ServerClient).Assembly)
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
        
        Public Shared ReadOnly Property Res_GetLength0() As String
            Get
                Return ResourceManager.GetString("Res_GetLength0", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_HeadCmdDiff() As String
            Get
                Return ResourceManager.GetString("Res_HeadCmdDiff", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message1() As String
            Get
                Return ResourceManager.GetString("Res_Message1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SockAcceptBindError1() As String
            Get
                Return ResourceManager.GetString("Res_SockAcceptBindError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SockAcceptBindError2() As String
            Get
                Return ResourceManager.GetString("Res_SockAcceptBindError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SockAcceptBindError3() As String
            Get
                Return ResourceManager.GetString("Res_SockAcceptBindError3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SockAcceptBindError4() As String
            Get
                Return ResourceManager.GetString("Res_SockAcceptBindError4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SockAcceptBindError5() As String
            Get
                Return ResourceManager.GetString("Res_SockAcceptBindError5", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SockAcceptBindListen1() As String
            Get
                Return ResourceManager.GetString("Res_SockAcceptBindListen1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SockAcceptBindListen2() As String
            Get
                Return ResourceManager.GetString("Res_SockAcceptBindListen2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SockAcceptBindListen3() As String
            Get
                Return ResourceManager.GetString("Res_SockAcceptBindListen3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SockAcceptBindListen4() As String
            Get
                Return ResourceManager.GetString("Res_SockAcceptBindListen4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SockConnectedError() As String
            Get
                Return ResourceManager.GetString("Res_SockConnectedError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SockReceiveError() As String
            Get
                Return ResourceManager.GetString("Res_SockReceiveError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SockSendError() As String
            Get
                Return ResourceManager.GetString("Res_SockSendError", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_SysDefine
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_SysDefine", GetType(Res_SysDefine).Assembly)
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
        
        Public Shared ReadOnly Property Res_Deserialize() As String
            Get
                Return ResourceManager.GetString("Res_Deserialize", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
