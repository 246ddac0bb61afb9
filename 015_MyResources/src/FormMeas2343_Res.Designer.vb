Option Strict On
Option Explicit On


Namespace Global.Brilavel.SmartSite.LibForm.My.Resources
    
    '''<summary>
    '''  向けに厳密に型指定されたリソース クラスです。 
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormMeas2343_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormMeas2343_Res", GetType(FormMeas2343_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_Any() As String
            Get
                Return ResourceManager.GetString("Res_Any", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComWay() As String
            Get
                Return ResourceManager.GetString("Res_ComWay", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Confirm() As String
            Get
                Return ResourceManager.GetString("Res_Confirm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Delete() As String
            Get
                Return ResourceManager.GetString("Res_Delete", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FloatValue1() As String
            Get
                Return ResourceManager.GetString("Res_FloatValue1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FloatValue2() As String
            Get
                Return ResourceManager.GetString("Res_FloatValue2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FloatValue3() As String
            Get
                Return ResourceManager.GetString("Res_FloatValue3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MELSEC() As String
            Get
                Return ResourceManager.GetString("Res_MELSEC", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecvFuncError1() As String
            Get
                Return ResourceManager.GetString("Res_RecvFuncError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecvFuncError2() As String
            Get
                Return ResourceManager.GetString("Res_RecvFuncError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecvFuncError3() As String
            Get
                Return ResourceManager.GetString("Res_RecvFuncError3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecvFuncError4() As String
            Get
                Return ResourceManager.GetString("Res_RecvFuncError4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecvFuncErrorMsg1() As String
            Get
                Return ResourceManager.GetString("Res_RecvFuncErrorMsg1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecvFuncErrorMsg2() As String
            Get
                Return ResourceManager.GetString("Res_RecvFuncErrorMsg2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecvResult() As String
            Get
                Return ResourceManager.GetString("Res_RecvResult", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecvResultDisp1() As String
            Get
                Return ResourceManager.GetString("Res_RecvResultDisp1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecvResultDisp2() As String
            Get
                Return ResourceManager.GetString("Res_RecvResultDisp2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendCommand() As String
            Get
                Return ResourceManager.GetString("Res_SendCommand", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TestMsg1() As String
            Get
                Return ResourceManager.GetString("Res_TestMsg1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TestMsg2() As String
            Get
                Return ResourceManager.GetString("Res_TestMsg2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TypeSet() As String
            Get
                Return ResourceManager.GetString("Res_TypeSet", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
