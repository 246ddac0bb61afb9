Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports SmartSiteUtility
Imports Xunit

Partial Public Class MainWindowTests

    ''' <summary>
    ''' Japanese given on the command line (::JA, as GENNECT One starts the program): the language set at the start
    ''' gives Japanese texts and Japanese formatting of numbers and dates.
    ''' </summary>
    <Fact>
    Public Sub JapaneseGivenAtTheStartAlsoFormatsInJapanese()
        Dim Culture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Dim UICulture As CultureInfo = Thread.CurrentThread.CurrentUICulture
        Dim Given As String = GennectGlobalVariable.UiLanguage
        Dim Saved As String = Settings.Default.Language
        Try
            GennectGlobalVariable.UiLanguage = "JA"
            GetType(FormMDI).Assembly.GetType("SmartSiteUtility.SysMain").GetMethod("InitializeLanguage", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)

            Assert.Equal("ja-JP", Thread.CurrentThread.CurrentUICulture.Name)
            Assert.Equal("ja-JP", Thread.CurrentThread.CurrentCulture.Name)
        Finally
            Thread.CurrentThread.CurrentCulture = Culture
            Thread.CurrentThread.CurrentUICulture = UICulture
            GennectGlobalVariable.UiLanguage = Given
            Settings.Default.Language = Saved
        End Try
    End Sub

End Class
