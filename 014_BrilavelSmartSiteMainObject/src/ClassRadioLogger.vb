' Logs a periodic radio measurement from each non-master 235x communication module into per-module
' CSV files named by date. When the system manager raises SystemInitialized, a daily list of
' trigger times is built from the radio log setting and handed to a ClassConstTimer, whose
' TimeArrived event calls Start. Start gathers the target modules, registers with the system
' manager as a running function and runs ThreadExec on a new thread. That thread appends one row
' per module and then hands Completed to ModuleSystem.ExecMainThread, which releases the function
' and clears fDoing; Cancel only sets a flag that is checked between modules.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject.ClassSSUSetting

Public Class ClassRadioLogger
    Implements ClassSystemManager.IAnyFunction

    Private SystemManager As ClassSystemManager
    Private ConstTimer  As ClassConstTimer
 
    Public Sub New(ByVal sys As ClassSystemManager)
        AddHandler sys.SystemInitialized, AddressOf SystemInitialized
        SystemManager = sys
    End Sub
    Public Sub Dispose()
        If Not ConstTimer Is Nothing Then
            RemoveHandler ConstTimer.TimeArrived, AddressOf CollectTimeArrived
            ConstTimer.Dispose()
            ConstTimer = Nothing
        End If
        SystemManager = Nothing
        ComList = Nothing
    End Sub
    Private Sub SystemInitialized(ByVal sender As ClassSystemManager)
        ' The handler is detached on the first event, so the schedule and timer are built only
        ' once even if SystemInitialized is raised again.
        RemoveHandler sender.SystemInitialized, AddressOf SystemInitialized
        Dim setting As ClassRadioLogSetting = ModuleAppSetting.RadioLogSetting
        Dim time As Integer = setting.IntervalMinute
        Dim offset As Integer

        If Not setting.Enabled OrElse time <= 0 Then Exit Sub
        Dim timeList As New List(Of System.DateTime)

        offset = setting.OffsetMinute
        If offset < 0 Then offset = 0

        ' The first trigger is interval plus offset, not the offset alone. For example, interval
        ' 180 and offset 10 give minutes 190, 370, … 1270 (seven times); 1450 reaches 1440 and
        ' stops. Only the time of day is set, always 20 seconds past the minute.
        While time + offset < 1440
            timeList.Add(New Date(1, 1, 1, (time + offset) \ 60, (time + offset) Mod 60, 20))
            time += setting.IntervalMinute
        End While

        If timeList.Count = 0 Then Exit Sub

        ConstTimer = New ClassConstTimer(TIMER_ID.RADIO_LOG, 1, timeList)
        AddHandler ConstTimer.TimeArrived, AddressOf CollectTimeArrived

    End Sub
   
    Private Sub CollectTimeArrived(ByVal sender As ClassConstTimer)
        Start()
    End Sub

    Public Function Start() As Boolean Implements ClassSystemManager.IAnyFunction.Start

        If SIMULATION Then Return False
        ' fDoing makes a timer tick or manual Start during a running pass return False instead of
        ' overlapping it.
        If fDoing Then Return False

        ComList.Clear()
        Dim list As ClassComModule() = SystemManager.GetAllComModule()
        For Each com As ClassComModule In list
            If com.ModuleType <> MODULE_TYPE.C7_235x Then Continue For
            ' Modules for which IsPcMaster is true are left out.
            If DirectCast(com, Class235x).IsPcMaster() Then Continue For
            ComList.Add(DirectCast(com, Class235x))
        Next
        If ComList.Count = 0 Then Return False  '235xモジュールが１つもない

        ' If the system manager refuses, no thread starts and fDoing stays False.
        If Not SystemManager.StartAnyFunction(Me) Then Return False

        ' fDoing is set before the thread starts, so a second Start that arrives immediately
        ' already sees it.
        fDoing = True
        fCancel = False
        Dim th As New Threading.Thread(AddressOf ThreadExec)
        th.Start()

        Return True
    End Function
    Public Sub Cancel() Implements ClassSystemManager.IAnyFunction.Cancel
        fCancel = True
    End Sub
    Private Sub ThreadExec()
        ' One timestamp is taken for the whole pass, so every module's row and file name share the
        ' same time however long the measurements take.
        Dim now As Date = Date.Now
        For Each com As Class235x In ComList
            If fCancel Then GoTo EXITTHREAD
            Dim res As Class235x.ClassRadioResult
            res = com.RadioMeasure()
            ' With no successful readings, the dBm fields are zeroed so the row records 0 rather
            ' than whatever the result held.
            If res.OKCount = 0 Then
                res.Max_dBm = 0
                res.Min_dBm = 0
                res.Ave_dBm = 0
            End If

            Dim fname As String = ModuleSystem.AppPathYen & "log\Radio" & ModuleString.getCEDateString(now, True, True, False, False, "_") & "_C" & com.ComID.ToString("00") & ".csv"
            Dim fHead As Boolean = False


            ' Existence is checked before the file is opened for append, so the header goes only
            ' into a newly created file.
            If Not System.IO.File.Exists(fname) Then
                fHead = True
            End If

            Try
                System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(fname))
            Catch ex As Exception
                ' A failure to create the folder or open the file skips only this module; the
                ' remaining modules are still logged.
                Continue For
            End Try

            Dim sw As System.IO.StreamWriter = Nothing
            Try
                sw = New System.IO.StreamWriter(fname, True, System.Text.Encoding.GetEncoding("shift-jis"))
            Catch ex As Exception
                Continue For
            End Try

            Try
                If fHead Then sw.WriteLine(My.Resources.Res_Class235x.Res_FileHeader)

                sw.Write(ModuleString.getCEDateString(now, True, True, True, False, "-"))
                sw.Write(now.ToString(",HH:mm"))
                sw.WriteLine("," & res.OKCount.ToString & "," & res.Ave_dBm.ToString & "," & res.Max_dBm.ToString & "," & res.Min_dBm.ToString)
                sw.Close()

            Finally
                sw.Dispose()
            End Try
        Next

EXITTHREAD:
        ' The cancel GoTo also lands here, so a cancelled pass still reports completion.
        ModuleSystem.ExecMainThread(AddressOf Me.Completed, False)
    End Sub
    Private Sub Completed()
        SystemManager.CompletedAnyFunction(Me)
        ' fDoing is cleared only after the system manager has been told the function finished.
        fDoing = False

    End Sub
  
    Private fDoing As Boolean
    Private fCancel As Boolean
    Private ComList As New List(Of Class235x)
End Class
