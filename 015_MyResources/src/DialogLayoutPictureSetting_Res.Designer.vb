Namespace Global.Brilavel.SmartSite.LibLayout.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class DialogLayoutPictureSetting_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.DialogLayoutPictureSetting_Res", GetType(DialogLayoutPictureSetting_Res).Assembly)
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
        
        Public Shared ReadOnly Property Txt_FileGIFFormatMsg1() As String
            Get
                Return ResourceManager.GetString("Txt_FileGIFFormatMsg1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Txt_FileGIFFormatMsg2() As String
            Get
                Return ResourceManager.GetString("Txt_FileGIFFormatMsg2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Txt_FileNotExistsMsg1() As String
            Get
                Return ResourceManager.GetString("Txt_FileNotExistsMsg1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Txt_FileNotExistsMsg2() As String
            Get
                Return ResourceManager.GetString("Txt_FileNotExistsMsg2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Txt_ImageFile() As String
            Get
                Return ResourceManager.GetString("Txt_ImageFile", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Txt_ImageFIleSelection() As String
            Get
                Return ResourceManager.GetString("Txt_ImageFIleSelection", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Txt_IntervalCheckNGMsg1() As String
            Get
                Return ResourceManager.GetString("Txt_IntervalCheckNGMsg1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Txt_IntervalCheckNGMsg2() As String
            Get
                Return ResourceManager.GetString("Txt_IntervalCheckNGMsg2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Txt_NotImageFileMsg() As String
            Get
                Return ResourceManager.GetString("Txt_NotImageFileMsg", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Txt_Ref() As String
            Get
                Return ResourceManager.GetString("Txt_Ref", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Txt_Respecifyfile() As String
            Get
                Return ResourceManager.GetString("Txt_Respecifyfile", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Txt_Sec() As String
            Get
                Return ResourceManager.GetString("Txt_Sec", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Txt_SettingRange() As String
            Get
                Return ResourceManager.GetString("Txt_SettingRange", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Txt_UpdatingImage() As String
            Get
                Return ResourceManager.GetString("Txt_UpdatingImage", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Txt_UpdatingImageSetting() As String
            Get
                Return ResourceManager.GetString("Txt_UpdatingImageSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Txt_UpdatingInterval() As String
            Get
                Return ResourceManager.GetString("Txt_UpdatingInterval", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
