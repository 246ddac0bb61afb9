' Lets the user pick one measurement module from a list shown by FullName and returns the chosen
' object after OK.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports SmartSiteUtility
Imports Brilavel.SmartSite.LibLayout.My.Resources

Friend Class DialogMeasModuleItem
    Inherits DialogBaseSettingItem

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Sub New(ByVal MeasData As List(Of ClassMeasModule))
        ModuleFormTool.AutoScaleModeSetting(Me)

        InitializeComponent()

        ModuleFormTool.DefaultFontSetting(Me)

        Text = Res_DialogMeasModuleItem.Res_Message1

        ItemList.DisplayMember = "FullName"
        ItemList.DataSource = MeasData
        Label.Text = Res_DialogMeasModuleItem.Res_Message2
    End Sub

    Protected Overrides Sub OK_Click()
        DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    Public Function GetSelectModule() As ClassMeasModule

        ' Because no ValueMember is set, SelectedValue is the bound ClassMeasModule itself, and
        ' TryCast yields Nothing when nothing is selected.
        Return TryCast(ItemList.SelectedValue, ClassMeasModule)

    End Function

End Class
