Imports System.Globalization
Imports System.Reflection
Imports System.Resources
Imports Xunit

' One test at a time: Mono 6.8 crashed (SIGSEGV) with these classes reading their resources on parallel threads.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each class below sits in the namespace of a calling part and names the resource classes as that
' part's code does, so these tests bind exactly like the callers.

Namespace Global.SmartSiteUtility
    Public Class UtilityResourceTests
        ''' <summary>008 reads its classes as My.Resources.X.</summary>
        <Fact>
        Public Sub UtilityClassReadsItsString()
            Assert.Equal("Mail settings", My.Resources.FormMail_Res.Res_Title)
        End Sub

        ''' <summary>Every class finds the manifest named in its ResourceManager line.</summary>
        <Fact>
        Public Sub EveryClassFindsItsManifest()
            Dim asm As Assembly = GetType(My.Resources.FormMail_Res).Assembly
            Dim n As Integer = 0
            For Each t As Type In asm.GetTypes()
                Dim p As PropertyInfo = t.GetProperty("ResourceManager", BindingFlags.Public Or BindingFlags.Static)
                If p Is Nothing Then Continue For
                Dim rm As ResourceManager = CType(p.GetValue(Nothing), ResourceManager)
                Assert.NotNull(rm.GetResourceSet(CultureInfo.InvariantCulture, True, False))
                n += 1
            Next
            Assert.Equal(161, n)
        End Sub
    End Class
End Namespace

Namespace Global.Brilavel.SmartSite.MainObject
    Public Class MainObjectResourceTests
        ''' <summary>014 reads My.Resources.X; Res_Common is shared with 007, 008 and 016.</summary>
        <Fact>
        Public Sub MainObjectClassesReadTheirStrings()
            Assert.Equal("Power failure", My.Resources.Res_H2300.Res_Blackout)
            Assert.Equal("Cancel", My.Resources.Res_Common.Res_Cancel)
            Assert.Equal("Cancel", Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel)
        End Sub

        ''' <summary>Class2341 fills the setting file message with the two formatted module IDs.</summary>
        <Fact>
        Public Sub FormatStringTakesCallerArguments()
            Dim ParentID As Integer = 3, ID As Integer = 5
            Assert.Equal("The setting file of module 03-05 could not be read.",
                         String.Format(My.Resources.Res_Class2341.Res_SettingFileError, ParentID.ToString("00"), ID.ToString("-00")))
        End Sub
    End Class
End Namespace

Namespace Global.Brilavel.SmartSite.Lib
    Public Class CommonResourceTests
        ''' <summary>002 reads CommonResource.My.Resources.X and its own My.Resources.X.</summary>
        <Fact>
        Public Sub CommonResourceClassReadsItsString()
            Assert.Equal("The archive could not be opened.", CommonResource.My.Resources.Res_ClassCompress.Res_Messages1)
            Assert.Equal("μ", My.Resources.Res_ModuleValue.Res_Micro)
        End Sub
    End Class
End Namespace
