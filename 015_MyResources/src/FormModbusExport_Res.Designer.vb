Option Strict On
Option Explicit On


Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  向けに厳密に型指定されたリソース クラスです。 
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormModbusExport_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormModbusExport_Res", GetType(FormModbusExport_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_AddressMap() As String
            Get
                Return ResourceManager.GetString("Res_AddressMap", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Cancel() As String
            Get
                Return ResourceManager.GetString("Res_Cancel", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CurAddress() As String
            Get
                Return ResourceManager.GetString("Res_CurAddress", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DI() As String
            Get
                Return ResourceManager.GetString("Res_DI", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_EG() As String
            Get
                Return ResourceManager.GetString("Res_EG", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModbusExportMsg1() As String
            Get
                Return ResourceManager.GetString("Res_ModbusExportMsg1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModbusExportMsg2() As String
            Get
                Return ResourceManager.GetString("Res_ModbusExportMsg2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModbusExportMsg4() As String
            Get
                Return ResourceManager.GetString("Res_ModbusExportMsg4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Odd() As String
            Get
                Return ResourceManager.GetString("Res_Odd", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Output() As String
            Get
                Return ResourceManager.GetString("Res_Output", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutPut1() As String
            Get
                Return ResourceManager.GetString("Res_OutPut1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutPut3() As String
            Get
                Return ResourceManager.GetString("Res_OutPut3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutPutErrorDI() As String
            Get
                Return ResourceManager.GetString("Res_OutPutErrorDI", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutPutErrorREG() As String
            Get
                Return ResourceManager.GetString("Res_OutPutErrorREG", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Remake() As String
            Get
                Return ResourceManager.GetString("Res_Remake", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
