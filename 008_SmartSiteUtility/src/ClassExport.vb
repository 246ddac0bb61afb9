''' <summary>
''' Writes a comma-separated text export of each module returned by the system manager that has
''' record-item comments. ExportModuleList handles the overwrite prompt and opens and closes the
''' file by number. OutputModuleInfo writes the records into that open file number. ConvRecMode
''' turns the caller's record mode into the index passed to RecMemberComment. Errors are shown in
''' message boxes instead of being thrown, and the Boolean results report the outcome.
''' </summary>
Class ClassExport

    Private SystemManager As Brilavel.SmartSite.MainObject.ClassSystemManager

    Public Sub New(ByVal a_system_manager As Brilavel.SmartSite.MainObject.ClassSystemManager)
        SystemManager = a_system_manager
    End Sub

    Public Sub Dispose()

    End Sub

    'モジュール情報の出力
    Public Function ExportModuleList(ByVal file_name As String, ByVal record_mode As Integer) As Boolean

        ' Stays False unless the write succeeds; a failed OutputModuleInfo has already shown its
        ' own message, so this falls through with False.
        ExportModuleList = False

        Dim result As Integer

        '存在するファイルを指定した場合の処理
        If System.IO.File.Exists(file_name) Then
            result = Brilavel.SmartSite.Lib.ModuleSystem.AppMsgBox(My.Resources.Res_ClassExport.Res_FileAlreadyExist1 & vbNewLine & My.Resources.Res_ClassExport.Res_FileAlreadyExist2, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo)
            ' Declining the overwrite returns True, so the caller cannot tell it apart from a
            ' finished export.
            If result = MsgBoxResult.No Then Return True
        End If

        Dim fn As Integer = FreeFile()
        Try
            FileOpen(fn, file_name, OpenMode.Output)
            '出力完了
            If OutputModuleInfo(fn, record_mode) = True Then
                Brilavel.SmartSite.Lib.ModuleSystem.AppMsgBox(String.Format(My.Resources.Res_ClassExport.Res_OutPut, file_name), MsgBoxStyle.OkOnly)
                Return True
            End If
        Catch ex As Exception
            Brilavel.SmartSite.Lib.ModuleSystem.AppMsgBox(My.Resources.Res_ClassExport.Res_ModInfoFileOutError & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
        Finally
            ' Runs after the handle is taken, including on the success Return, so the file number
            ' is always released.
            FileClose(fn)
        End Try

    End Function

    Private Function OutputModuleInfo(ByVal FileNo As Integer, ByVal RecordMode As Integer) As Boolean

        Dim ComIDStr As String = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.ResCommon_ComID + ","
        Dim ModuleIDStr As String = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.ResCommon_ModuleID + ","
        Dim ModuleCommentStr As String = My.Resources.Res_ClassExport.Res_ModuleComment
        Dim PrintStr As String

        Try

            Dim AllModules() As Brilavel.SmartSite.MainObject.ClassMeasModule = SystemManager.GetAllMeasModule

            For Each measModule As Brilavel.SmartSite.MainObject.ClassMeasModule In AllModules

                Dim record_member() As String = measModule.RecMemberComment(ConvRecMode(RecordMode, measModule))

                ' A module with no record-item comments produces no block at all, not even its ID
                ' lines.
                If record_member.Length = 0 Then Continue For

                'モジュール情報の出力
                PrintLine(FileNo, ComIDStr & measModule.Parent.ComID)
                PrintLine(FileNo, ModuleIDStr & measModule.ModuleID)
                PrintLine(FileNo, ModuleCommentStr & measModule.ModuleComment)
                '記録項目コメント
                For i As Integer = 0 To record_member.GetUpperBound(0)
                    ' Tags each item with zero-padded IDs and a 1-based index; e.g. ComID 3,
                    ' ModuleID 12, third item gives <<03-12-03>>. "00" is only a minimum width, so
                    ' 100 prints as 100.
                    PrintStr = "<<" & Format(measModule.Parent.ComID, "00") & "-" & Format(measModule.ModuleID, "00") & "-" & Format(i + 1, "00") & ">>"
                    PrintStr = PrintStr & "," & record_member(i)
                    PrintLine(FileNo, PrintStr)
                Next
                PrintLine(FileNo, "")
            Next

            Return True

        Catch ex As Exception
            PrintStr = My.Resources.Res_ClassExport.Res_ModInfoFileOutError
            PrintStr = PrintStr & vbCrLf & vbCrLf & ex.Message
            Brilavel.SmartSite.Lib.ModuleSystem.AppMsgBox(PrintStr, MsgBoxStyle.Exclamation)
            ' Lines already printed stay in the file, and the caller closes it and returns False
            ' without a second message.
            Return False
        End Try

    End Function

    Private Function ConvRecMode(ByVal RecordMode As Integer, ByVal m As Brilavel.SmartSite.MainObject.ClassMeasModule) As Integer

        Dim tmp_record As Integer = RecordMode
        Dim tmp_mode As Integer = -1

        ' Shifts the mode down by one: 1, 2 and 3 become 0, 1 and 2, while 0 and any other value
        ' become -1.
        Select Case tmp_record
            Case 0
                tmp_mode = -1
            Case 1
                tmp_mode = 0
            Case 2
                tmp_mode = 1
            Case 3
                tmp_mode = 2
            Case Else
                tmp_mode = -1
        End Select

        Return tmp_mode

    End Function

End Class
