' Times a labelled stretch of code: the constructor records the start time, and Close reports the
' elapsed milliseconds. Once per process, the first instance checks for a file named OutSpeedTest
' in the current directory. When it exists, every Close also appends a CSV line to a SpeedTest
' file named with getCEDateString.
Imports Brilavel.SmartSite.Lib

''' <summary>
''' 処理速度の比較用
''' </summary>
''' <remarks></remarks>
Public Class ClassSpeedTest
    Dim Msg As String
    Dim Start As Date
    Private Shared fChecked As Boolean
    Private Shared fOutFile As Boolean

    Public Sub New(ByRef aMsg As String)
        If fChecked = False Then
            fOutFile = IO.File.Exists("OutSpeedTest")
            fChecked = True
        End If
        Msg = aMsg
        Start = Now
    End Sub

    Public Sub Close(Optional ByVal fDisp As Boolean = False, Optional ByVal fConsole As Boolean = False)
        ' The message box takes precedence, so passing both flags shows the time only in the
        ' message box.
        If fDisp Then
            MsgBox(Msg & ": " & (Now - Start).TotalMilliseconds.ToString & "ms")
        ElseIf fConsole Then
            Console.WriteLine(Msg & ": " & (Now - Start).TotalMilliseconds.ToString & "ms")
        End If
        If fOutFile Then
            Try
                ' The file is opened in append mode, and any write failure is ignored.
                My.Computer.FileSystem.WriteAllText("SpeedTest" & getCEDateString(Now, False, True, True, False, "") & ".csv", Now.ToString & "," & Msg & "," & (Now - Start).TotalMilliseconds.ToString & ",ms" & vbCrLf, True, System.Text.Encoding.GetEncoding(932))
            Catch ex As Exception

            End Try
        End If

    End Sub


End Class
