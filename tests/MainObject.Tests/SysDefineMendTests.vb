Imports Brilavel.SmartSite.MainObject
Imports Xunit

Public Class SysDefineMendTests

    <Fact>
    Public Sub ModelTextOfVariantGivesVariantType()
        ' Variant model texts such as 2352EZL and 2351+2353 map to their own types, while the
        ' plain 2352 keeps the base type.
        Assert.Equal(SysDefine.MODULE_2352EZL, SysDefine.GetModelModuleType("2352EZL"))
        Assert.Equal(SysDefine.MODULE_2351LAN, SysDefine.GetModelModuleType("2351+2353"))
        Assert.Equal(SysDefine.MODULE_2352, SysDefine.GetModelModuleType("2352"))
    End Sub

End Class
