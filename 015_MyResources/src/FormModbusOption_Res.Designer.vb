Option Strict On
Option Explicit On


Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  向けに厳密に型指定されたリソース クラスです。 
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormModbusOption_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormModbusOption_Res", GetType(FormModbusOption_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_Address() As String
            Get
                Return ResourceManager.GetString("Res_Address", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AddressChange1() As String
            Get
                Return ResourceManager.GetString("Res_AddressChange1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AddressChange2() As String
            Get
                Return ResourceManager.GetString("Res_AddressChange2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AddressChange3() As String
            Get
                Return ResourceManager.GetString("Res_AddressChange3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CancelMsg() As String
            Get
                Return ResourceManager.GetString("Res_CancelMsg", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DI() As String
            Get
                Return ResourceManager.GetString("Res_DI", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Float() As String
            Get
                Return ResourceManager.GetString("Res_Float", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Float1() As String
            Get
                Return ResourceManager.GetString("Res_Float1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Float2() As String
            Get
                Return ResourceManager.GetString("Res_Float2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Odd() As String
            Get
                Return ResourceManager.GetString("Res_Odd", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OK() As String
            Get
                Return ResourceManager.GetString("Res_OK", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutPutErrorDI() As String
            Get
                Return ResourceManager.GetString("Res_OutPutErrorDI", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutPutErrorReg() As String
            Get
                Return ResourceManager.GetString("Res_OutPutErrorReg", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_REG() As String
            Get
                Return ResourceManager.GetString("Res_REG", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Remark() As String
            Get
                Return ResourceManager.GetString("Res_Remark", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Save() As String
            Get
                Return ResourceManager.GetString("Res_Save", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetChange() As String
            Get
                Return ResourceManager.GetString("Res_SetChange", resourceCulture)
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
End Namespace
