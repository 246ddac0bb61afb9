Option Strict On
Option Explicit On

Imports System

Namespace Global.Brilavel.SmartSite.CommonResource.My.Resources
    
    '''<summary>
    '''  Класс ресурса со строгой типизацией для поиска локализованных строк и т.д.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_ControlGraph
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '''<summary>
        '''  Возвращает кэшированный экземпляр ResourceManager, использованный этим классом.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Brilavel.SmartSite.CommonResource.Res_ControlGraph", GetType(Res_ControlGraph).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Перезаписывает свойство CurrentUICulture текущего потока для всех
        '''  обращений к ресурсу с помощью этого класса ресурса со строгой типизацией.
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
        
        Public Shared ReadOnly Property Res_ABExpansion() As String
            Get
                Return ResourceManager.GetString("Res_ABExpansion", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Assignment() As String
            Get
                Return ResourceManager.GetString("Res_Assignment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AutoShaftSetting() As String
            Get
                Return ResourceManager.GetString("Res_AutoShaftSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CHSetting() As String
            Get
                Return ResourceManager.GetString("Res_CHSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CHSettings() As String
            Get
                Return ResourceManager.GetString("Res_CHSettings", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ClipBoard() As String
            Get
                Return ResourceManager.GetString("Res_ClipBoard", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CursorA() As String
            Get
                Return ResourceManager.GetString("Res_CursorA", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CursorB() As String
            Get
                Return ResourceManager.GetString("Res_CursorB", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Day() As String
            Get
                Return ResourceManager.GetString("Res_Day", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GridLine() As String
            Get
                Return ResourceManager.GetString("Res_GridLine", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Hour() As String
            Get
                Return ResourceManager.GetString("Res_Hour", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MenuGraph() As String
            Get
                Return ResourceManager.GetString("Res_MenuGraph", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Minute() As String
            Get
                Return ResourceManager.GetString("Res_Minute", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MoveCursor() As String
            Get
                Return ResourceManager.GetString("Res_MoveCursor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MoveWave() As String
            Get
                Return ResourceManager.GetString("Res_MoveWave", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PrePicture() As String
            Get
                Return ResourceManager.GetString("Res_PrePicture", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ScopeExpand() As String
            Get
                Return ResourceManager.GetString("Res_ScopeExpand", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Second() As String
            Get
                Return ResourceManager.GetString("Res_Second", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StatisticsInformation() As String
            Get
                Return ResourceManager.GetString("Res_StatisticsInformation", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeShaft() As String
            Get
                Return ResourceManager.GetString("Res_TimeShaft", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_YGridLine() As String
            Get
                Return ResourceManager.GetString("Res_YGridLine", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_YShaft() As String
            Get
                Return ResourceManager.GetString("Res_YShaft", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  Класс ресурса со строгой типизацией для поиска локализованных строк и т.д.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_ControlGraphDisplay
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '''<summary>
        '''  Возвращает кэшированный экземпляр ResourceManager, использованный этим классом.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Brilavel.SmartSite.CommonResource.Res_ControlGraphDisplay", GetType(Res_ControlGraphDisplay).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Перезаписывает свойство CurrentUICulture текущего потока для всех
        '''  обращений к ресурсу с помощью этого класса ресурса со строгой типизацией.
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
        
        Public Shared ReadOnly Property Res_ABCursor() As String
            Get
                Return ResourceManager.GetString("Res_ABCursor", resourceCulture)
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
        
        Public Shared ReadOnly Property Res_Note3() As String
            Get
                Return ResourceManager.GetString("Res_Note3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Note4() As String
            Get
                Return ResourceManager.GetString("Res_Note4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ScrollBar() As String
            Get
                Return ResourceManager.GetString("Res_ScrollBar", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Statistics() As String
            Get
                Return ResourceManager.GetString("Res_Statistics", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeAxis() As String
            Get
                Return ResourceManager.GetString("Res_TimeAxis", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_YAxis() As String
            Get
                Return ResourceManager.GetString("Res_YAxis", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  Класс ресурса со строгой типизацией для поиска локализованных строк и т.д.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_ControlGraphSetting
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '''<summary>
        '''  Возвращает кэшированный экземпляр ResourceManager, использованный этим классом.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Brilavel.SmartSite.CommonResource.Res_ControlGraphSetting", GetType(Res_ControlGraphSetting).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Перезаписывает свойство CurrentUICulture текущего потока для всех
        '''  обращений к ресурсу с помощью этого класса ресурса со строгой типизацией.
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
        
        Public Shared ReadOnly Property Res_AllAxis() As String
            Get
                Return ResourceManager.GetString("Res_AllAxis", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AllYAxisAutoSetting() As String
            Get
                Return ResourceManager.GetString("Res_AllYAxisAutoSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AutoSetting() As String
            Get
                Return ResourceManager.GetString("Res_AutoSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Axis() As String
            Get
                Return ResourceManager.GetString("Res_Axis", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AxisCount() As String
            Get
                Return ResourceManager.GetString("Res_AxisCount", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BackgroundColor() As String
            Get
                Return ResourceManager.GetString("Res_BackgroundColor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ClipBoard() As String
            Get
                Return ResourceManager.GetString("Res_ClipBoard", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Common() As String
            Get
                Return ResourceManager.GetString("Res_Common", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Comparison() As String
            Get
                Return ResourceManager.GetString("Res_Comparison", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComparisonData() As String
            Get
                Return ResourceManager.GetString("Res_ComparisonData", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CursorABSetting() As String
            Get
                Return ResourceManager.GetString("Res_CursorABSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DataComparison() As String
            Get
                Return ResourceManager.GetString("Res_DataComparison", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DateSpecified() As String
            Get
                Return ResourceManager.GetString("Res_DateSpecified", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DayBefore() As String
            Get
                Return ResourceManager.GetString("Res_DayBefore", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Diff1() As String
            Get
                Return ResourceManager.GetString("Res_Diff1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Diff2() As String
            Get
                Return ResourceManager.GetString("Res_Diff2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Diff3() As String
            Get
                Return ResourceManager.GetString("Res_Diff3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DiffMessage1() As String
            Get
                Return ResourceManager.GetString("Res_DiffMessage1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DiffMessage2() As String
            Get
                Return ResourceManager.GetString("Res_DiffMessage2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ExpansionAB() As String
            Get
                Return ResourceManager.GetString("Res_ExpansionAB", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ExpressionSpan() As String
            Get
                Return ResourceManager.GetString("Res_ExpressionSpan", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Grid() As String
            Get
                Return ResourceManager.GetString("Res_Grid", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_kara() As String
            Get
                Return ResourceManager.GetString("Res_kara", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LastWeek() As String
            Get
                Return ResourceManager.GetString("Res_LastWeek", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MonthAgo() As String
            Get
                Return ResourceManager.GetString("Res_MonthAgo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MoveAssignmentTime() As String
            Get
                Return ResourceManager.GetString("Res_MoveAssignmentTime", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MoveCursorA() As String
            Get
                Return ResourceManager.GetString("Res_MoveCursorA", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MoveCursorB() As String
            Get
                Return ResourceManager.GetString("Res_MoveCursorB", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MoveGraph() As String
            Get
                Return ResourceManager.GetString("Res_MoveGraph", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Practice() As String
            Get
                Return ResourceManager.GetString("Res_Practice", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Special() As String
            Get
                Return ResourceManager.GetString("Res_Special", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeAutoSetting() As String
            Get
                Return ResourceManager.GetString("Res_TimeAutoSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeAxis() As String
            Get
                Return ResourceManager.GetString("Res_TimeAxis", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeAxisScale() As String
            Get
                Return ResourceManager.GetString("Res_TimeAxisScale", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_YAxis() As String
            Get
                Return ResourceManager.GetString("Res_YAxis", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_YearAgo() As String
            Get
                Return ResourceManager.GetString("Res_YearAgo", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  Класс ресурса со строгой типизацией для поиска локализованных строк и т.д.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_ControlGridSetting
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '''<summary>
        '''  Возвращает кэшированный экземпляр ResourceManager, использованный этим классом.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Brilavel.SmartSite.CommonResource.Res_ControlGridSetting", GetType(Res_ControlGridSetting).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Перезаписывает свойство CurrentUICulture текущего потока для всех
        '''  обращений к ресурсу с помощью этого класса ресурса со строгой типизацией.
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
        
        Public Shared ReadOnly Property Res_Coarse() As String
            Get
                Return ResourceManager.GetString("Res_Coarse", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Fine() As String
            Get
                Return ResourceManager.GetString("Res_Fine", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Standard() As String
            Get
                Return ResourceManager.GetString("Res_Standard", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  Класс ресурса со строгой типизацией для поиска локализованных строк и т.д.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_ControlYMultiAxisSetting
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '''<summary>
        '''  Возвращает кэшированный экземпляр ResourceManager, использованный этим классом.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Brilavel.SmartSite.CommonResource.Res_ControlYMultiAxisSetting", GetType(Res_ControlYMultiAxisSetting).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Перезаписывает свойство CurrentUICulture текущего потока для всех
        '''  обращений к ресурсу с помощью этого класса ресурса со строгой типизацией.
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
        
        Public Shared ReadOnly Property Res_AxisAutoSetting() As String
            Get
                Return ResourceManager.GetString("Res_AxisAutoSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AxisComment() As String
            Get
                Return ResourceManager.GetString("Res_AxisComment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AxisScale() As String
            Get
                Return ResourceManager.GetString("Res_AxisScale", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Boundary() As String
            Get
                Return ResourceManager.GetString("Res_Boundary", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BoundaryDrawLine() As String
            Get
                Return ResourceManager.GetString("Res_BoundaryDrawLine", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BoundaryFillPaint() As String
            Get
                Return ResourceManager.GetString("Res_BoundaryFillPaint", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BoundaryMaxValue() As String
            Get
                Return ResourceManager.GetString("Res_BoundaryMaxValue", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BoundaryMinValue() As String
            Get
                Return ResourceManager.GetString("Res_BoundaryMinValue", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BoundarySetting() As String
            Get
                Return ResourceManager.GetString("Res_BoundarySetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CH() As String
            Get
                Return ResourceManager.GetString("Res_CH", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ExpressionSpan() As String
            Get
                Return ResourceManager.GetString("Res_ExpressionSpan", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Grid() As String
            Get
                Return ResourceManager.GetString("Res_Grid", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_InputError() As String
            Get
                Return ResourceManager.GetString("Res_InputError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Integrate() As String
            Get
                Return ResourceManager.GetString("Res_Integrate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_kara() As String
            Get
                Return ResourceManager.GetString("Res_kara", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Logic() As String
            Get
                Return ResourceManager.GetString("Res_Logic", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Practice() As String
            Get
                Return ResourceManager.GetString("Res_Practice", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  Класс ресурса со строгой типизацией для поиска локализованных строк и т.д.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_ClassDataReader2300
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '''<summary>
        '''  Возвращает кэшированный экземпляр ResourceManager, использованный этим классом.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Brilavel.SmartSite.CommonResource.Res_ClassDataReader2300", GetType(Res_ClassDataReader2300).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Перезаписывает свойство CurrentUICulture текущего потока для всех
        '''  обращений к ресурсу с помощью этого класса ресурса со строгой типизацией.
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
        
        Public Shared ReadOnly Property Res_CheckLine() As String
            Get
                Return ResourceManager.GetString("Res_CheckLine", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CSVnotSupport() As String
            Get
                Return ResourceManager.GetString("Res_CSVnotSupport", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DataAnalyze() As String
            Get
                Return ResourceManager.GetString("Res_DataAnalyze", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_InitMember() As String
            Get
                Return ResourceManager.GetString("Res_InitMember", resourceCulture)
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
        
        Public Shared ReadOnly Property Res_NotEnoughMemory() As String
            Get
                Return ResourceManager.GetString("Res_NotEnoughMemory", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Reading() As String
            Get
                Return ResourceManager.GetString("Res_Reading", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
