Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Xunit

Public Class MainObjectTests

    <Fact>
    Public Sub LoginUserRefusesWrongPassword()
        Dim stored As New ClassLoginUser With {.User = "op", .Password = "right", .Mode = ClassLoginUser.EnumLoginMode.Admin}
        Dim typed As New ClassLoginUser With {.User = "op", .Password = "wrong", .Mode = ClassLoginUser.EnumLoginMode.Admin}
        ' User and mode are equal, so the differing password alone makes IsSame false, and
        ' matching it makes the two the same.
        Assert.False(ClassLoginUser.IsSame(typed, stored))
        typed.Password = "right"
        Assert.True(ClassLoginUser.IsSame(typed, stored))
    End Sub

    <Fact>
    Public Sub SystemManagerWritesAndReadsSystemXml()
        ' StartSim runs before the manager is built, and the random eight-character name keeps
        ' each run in its own configuration folder.
        StartSim()
        Dim name As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim sm As New ClassSystemManager(name, False, Nothing)
        Dim xml As String = IO.Path.Combine(sm.GetConfigurationPath(False), "System.xml")
        sm.SaveSetting()
        Assert.True(IO.File.Exists(xml))
        ' A second manager with the same name reads System.xml back, so a saved setting must come
        ' back with the same value.
        Dim again As New ClassSystemManager(name, False, Nothing)
        Assert.Equal(sm.CommErrorFilterWidth, again.CommErrorFilterWidth)
        IO.Directory.Delete(sm.GetConfigurationPath(False), True)
    End Sub

End Class
