Imports System

Namespace Global.Brilavel.SmartSite.LibForm.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class Control2354Record_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Control2354Record_Res", GetType(Control2354Record_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  オーバーライドされた現在のスレッドの CurrentUICulture プロパティを、すべて
        '''  の解決に使用されるこのリソース クラスを使用してバインディングします。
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
        
        Public Shared ReadOnly Property Res_AlarmDataArea() As String
            Get
                Return ResourceManager.GetString("Res_AlarmDataArea", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmDataAreaRate() As String
            Get
                Return ResourceManager.GetString("Res_AlarmDataAreaRate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CsvFileFormat() As String
            Get
                Return ResourceManager.GetString("Res_CsvFileFormat", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CsvSave() As String
            Get
                Return ResourceManager.GetString("Res_CsvSave", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Memory() As String
            Get
                Return ResourceManager.GetString("Res_Memory", resourceCulture)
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
        
        Public Shared ReadOnly Property Res_RecContinue() As String
            Get
                Return ResourceManager.GetString("Res_RecContinue", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Stop() As String
            Get
                Return ResourceManager.GetString("Res_Stop", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
