Namespace Global.Brilavel.SmartSite.LibLayout.My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class DialogIoPicture_Res
        
        ''' <summary>
        ''' Holds the single manager this class uses once the first lookup has run.
        ''' </summary>
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        ''' <summary>
        ''' Read by every property below. Nothing defers to CurrentUICulture on each call.
        ''' </summary>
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
                ' The check and the assignment are not atomic. A second manager from a concurrent
                ' first call simply replaces the first, and both read the same resources.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    ' Resources come from the assembly that defines this class. Moving the class
                    ' to another assembly without its resources makes every lookup fail.
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.DialogIoPicture_Res", GetType(DialogIoPicture_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  すべてについて、現在のスレッドの CurrentUICulture プロパティをオーバーライドします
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
        
        Public Shared ReadOnly Property Res_BorderStyle3D() As String
            Get
                ' The three border style texts are independent keys. A culture missing one falls
                ' back to the neutral text for that key alone, so entries shown together can
                ' appear in mixed languages.
                Return ResourceManager.GetString("Res_BorderStyle3D", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BorderStyleLine() As String
            Get
                Return ResourceManager.GetString("Res_BorderStyleLine", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BorderStyleNothing() As String
            Get
                Return ResourceManager.GetString("Res_BorderStyleNothing", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Color() As String
            Get
                Return ResourceManager.GetString("Res_Color", resourceCulture)
            End Get
        End Property
        
        ''' <summary>
        ''' The ON and OFF texts and their Change variants are four separate keys with no shared
        ''' value.
        ''' </summary>
        Public Shared ReadOnly Property Res_ColorOFF() As String
            Get
                Return ResourceManager.GetString("Res_ColorOFF", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ColorOFFChange() As String
            Get
                Return ResourceManager.GetString("Res_ColorOFFChange", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ColorON() As String
            Get
                Return ResourceManager.GetString("Res_ColorON", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ColorONChange() As String
            Get
                Return ResourceManager.GetString("Res_ColorONChange", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DataGridImageFile() As String
            Get
                ' GetString returns the stored string as is; any placeholders it contains are not
                ' filled in here.
                Return ResourceManager.GetString("Res_DataGridImageFile", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DataGridTargetMeasItem() As String
            Get
                Return ResourceManager.GetString("Res_DataGridTargetMeasItem", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupBox_ChangePriority() As String
            Get
                Return ResourceManager.GetString("Res_GroupBox_ChangePriority", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupOpe() As String
            Get
                Return ResourceManager.GetString("Res_GroupOpe", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Image() As String
            Get
                Return ResourceManager.GetString("Res_Image", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ImageChange() As String
            Get
                Return ResourceManager.GetString("Res_ImageChange", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ImageError() As String
            Get
                Return ResourceManager.GetString("Res_ImageError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ImageOFF() As String
            Get
                Return ResourceManager.GetString("Res_ImageOFF", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ImageON() As String
            Get
                Return ResourceManager.GetString("Res_ImageON", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ImageONMultiple() As String
            Get
                Return ResourceManager.GetString("Res_ImageONMultiple", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ImageSettingError() As String
            Get
                Return ResourceManager.GetString("Res_ImageSettingError", resourceCulture)
            End Get
        End Property
        
        ''' <summary>
        ''' Introduction1 and Introduction2 are two keys, not one split text, and each resolves its
        ''' culture on its own.
        ''' </summary>
        Public Shared ReadOnly Property Res_Introduction1() As String
            Get
                Return ResourceManager.GetString("Res_Introduction1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Introduction2() As String
            Get
                Return ResourceManager.GetString("Res_Introduction2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ItemClear() As String
            Get
                Return ResourceManager.GetString("Res_ItemClear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LabelOpeJudge() As String
            Get
                Return ResourceManager.GetString("Res_LabelOpeJudge", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LabelOpeRecognize() As String
            Get
                Return ResourceManager.GetString("Res_LabelOpeRecognize", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MemberNothing() As String
            Get
                Return ResourceManager.GetString("Res_MemberNothing", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RadioOpeJudge() As String
            Get
                Return ResourceManager.GetString("Res_RadioOpeJudge", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RadioOpeRecognize() As String
            Get
                Return ResourceManager.GetString("Res_RadioOpeRecognize", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Setting() As String
            Get
                Return ResourceManager.GetString("Res_Setting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Style() As String
            Get
                Return ResourceManager.GetString("Res_Style", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TextClear() As String
            Get
                Return ResourceManager.GetString("Res_TextClear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                ' Res_Title exists in several dialog classes. Each class reads its own resource
                ' file, so the same key name returns different text per class.
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
