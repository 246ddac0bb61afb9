Imports System.Reflection
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.MainObject
Imports Xunit

Partial Public Class MainWindowTests

    ''' <summary>
    ''' Module list > Monitor on a 2331 under a 2353: the window SysMain makes for it opens with a
    ''' reading in every value box (members in automatic digits are written by HiLib's ftosi).
    ''' </summary>
    <Fact>
    Public Sub MonitorWindowOfA2331ShowsItsReadings()
        ' The window maker SysMain.Main hands to ClassBridge.
        ClassBridge.MonitorWindowCreator = CType([Delegate].CreateDelegate(GetType(ClassBridge.DelegateMonitorWindowCreator), GetType(FormMDI).Assembly.GetType("SmartSiteUtility.SysMain").GetMethod("MonitorWindowCreator", BindingFlags.NonPublic Or BindingFlags.Static)), ClassBridge.DelegateMonitorWindowCreator)
        Main.NewList("W")
        Main.Make2331Tree()
        Dim sm As ClassSystemManager = Main.System

        Dim m As ClassMeasModule = sm.GetAllMeasModule()(0)
        For Each x As ClassMeasMember In m.MeasMember
            x.SetMeasValue(0, False)                            ' /SIM: a simulated reading
        Next
        Dim Errors As New List(Of Exception)
        Dim Catcher As New Threading.ThreadExceptionEventHandler(Sub(s, e) Errors.Add(e.Exception))
        AddHandler Application.ThreadException, Catcher
        m.ShowMonitor(Nothing)
        Dim Window As Control = CType(m.GetMonitorFormList()(0), Control)
        Dim Boxes As Control() = Window.Controls.Find("LabMoni", True)
        Main.Pump(Function() Errors.Count > 0 OrElse Boxes.All(Function(b) b.Text <> ""))
        RemoveHandler Application.ThreadException, Catcher
        Window.Dispose()

        Assert.Empty(Errors)
        Assert.NotEmpty(Boxes)
        Assert.All(Boxes, Sub(b) Assert.Matches("^-?[0-9]+\.?[0-9]*$", b.Text))
    End Sub

End Class
