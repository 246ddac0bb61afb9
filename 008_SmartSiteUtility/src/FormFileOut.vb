' Collects a date range and a target file name, then has the supplied IFileOutListCSV write the
' CSV export. The constructor stores the exporter and the item visibility array and sets the range
' to run from the first of the current month to today. ButtonRef_Click only picks the path.
' ButtonStart_Click puts the two dates in order, asks before long ranges and overwrites, and calls
' OutCSV while the panel is disabled. It then either opens the file in its associated program or
' reports that the file was made.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Brilavel.SmartSite.Lib.ModuleString
Imports Brilavel.SmartSite.Lib.ModuleFormTool
Imports Brilavel.SmartSite.MainObject

Friend Class FormFileOut
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exporter supplied by the caller; ButtonStart_Click calls its OutCSV with the chosen path,
    ''' the range and the visibility array.
    ''' </summary>
    Private FileOut As IFileOutListCSV
    ''' <summary>
    ''' Passed unchanged to OutCSV; this form never reads or alters the contents.
    ''' </summary>
    Private ItemKindVisible() As Integer

    '*************************************************************************
    'Function      : FormFileOut
    '*************************************************************************
    Public Sub New(ByVal ifileOut As IFileOutListCSV, ByVal DefFileName As String, ByVal ItemVisible() As Integer)

        '幅を自動調整するモードに変更
        AutoScaleModeSetting(Me)

        '初期化
        InitializeComponent()

        'フォントの設定はコントロール画面の下にあるFont変数から変更する
        DefaultFontSetting(Me)

        'リソース設定処理
        InitResources()

        FileOut = ifileOut

        ItemKindVisible = ItemVisible

        'クライアントの大きさを設定

        SetClientSizeCore(Panel1.Width, Panel1.Height)

        '前回保存ファイル名
        TextFileName.Text = DefFileName

        '位置の初期化
        Panel1.Location = New Point(0, 0)

        ' Both dates are built without a time, so on the 15th of a month the range is midnight of
        ' the 1st to midnight of the 15th.
        DateStart.Value = New DateTime(Now.Year, Now.Month, 1)
        DateStop.Value = New DateTime(Now.Year, Now.Month, Now.Day)
    End Sub

    Private Sub ButtonRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRef.Click
        Dim fd As New SaveFileDialog

        With fd
            .Filter = My.Resources.FormFileOut_Res.Res_Filter
            .ShowHelp = False

            Try
                ' Path parsing may throw on a malformed name in the text box; the empty Catch then
                ' leaves the dialog at its default folder and name.
                .InitialDirectory = IO.Path.GetDirectoryName(TextFileName.Text)
                .FileName = IO.Path.GetFileName(TextFileName.Text)
            Catch ex As Exception
                'ファイルが存在しない場合は何もしない
            End Try

            .Title = My.Resources.FormFileOut_Res.Res_FilterTitle
            ' The overwrite question is asked in ButtonStart_Click when the export starts, not
            ' when a file is picked here.
            .OverwritePrompt = False

        End With

        If fd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextFileName.Text = fd.FileName
        End If

        fd.Dispose()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub ButtonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStart.Click
        Dim DateStart As DateTime
        Dim DateStop As DateTime
        Dim FileName As String
        Dim errStr As String
        Dim filePath As String

        '日付範囲設定ルーチン

        DateStart = Me.DateStart.Value
        DateStop = Me.DateStop.Value

        ' Swaps the dates so the start is never after the stop; picking the 20th then the 5th
        ' exports the 5th to the 20th.
        If DateStop < DateStart Then
            Dim keep As DateTime

            'スワップ
            keep = DateStop
            DateStop = DateStart
            DateStart = keep
        End If

        '１ヶ月を超える場合は警告を出す

        If (DateStop - DateStart).TotalDays > 31 Then
            If MsgBox(My.Resources.FormFileOut_Res.Res_TotalDaysConfirm1 & vbCrLf & vbCrLf & My.Resources.FormFileOut_Res.Res_TotalDaysConfirm2, MsgBoxStyle.Information Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        '実行ルーチン
        FileName = TextFileName.Text

        '上書き検証
        Try
            ' If checking for the file raises an error, a message is shown and nothing is written.
            If File.Exists(FileName) = True Then
                '上書き許可
                If MsgBox(FileName & My.Resources.FormFileOut_Res.Res_FileExist & vbCrLf & My.Resources.FormFileOut_Res.Res_FileOverWrite, MsgBoxStyle.Information Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            MsgBox(My.Resources.FormFileOut_Res.Res_FileExistError, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try

        errStr = ""

        ' Disabling the panel blocks a second Start or a path change while the export runs; both
        ' settings are restored after the result is shown.
        Panel1.Enabled = False
        Application.UseWaitCursor = True

        'ファイルの書き込み前に画面を最新にする
        Me.Refresh()

        ' On failure errStr holds the text shown to the user below.
        If FileOut.OutCSV(TextFileName.Text, DateStart, DateStop, True, ItemKindVisible, errStr) = True Then
            filePath = TextFileName.Text

            If CheckBox1.Checked Then
                'ファイルを開く
                Try
                    ' ShellExecute returns 32 or less on failure; throwing sends that case to the
                    ' same Catch as a real exception, so both show one message.
                    If DLLDeclare.ShellExecute(Me.Handle.ToInt32, "OPEN", filePath, vbNullString, vbNullString, 1) <= 32 Then
                        Throw New Exception()
                    End If
                Catch ex As Exception
                    'メッセージを表示して終了
                    MsgBox(filePath & My.Resources.FormFileOut_Res.Res_OpenFileError1 & vbCrLf & My.Resources.FormFileOut_Res.Res_OpenFileError2, MsgBoxStyle.OkOnly Or MsgBoxStyle.Information)
                End Try
            Else
                'メッセージを表示して終了
                MsgBox(TextFileName.Text & My.Resources.FormFileOut_Res.Res_MakeFileMsg)
            End If
        Else
            MsgBox(errStr, MsgBoxStyle.Exclamation)
        End If
        Application.UseWaitCursor = False
        Panel1.Enabled = True

    End Sub

    Private Sub InitResources()
        ButtonCancel.Text = My.Resources.FormFileOut_Res.Res_Cancel
        ButtonStart.Text = My.Resources.FormFileOut_Res.Res_Start
        ButtonRef.Text = My.Resources.FormFileOut_Res.Res_Ref

        LabelFile.Text = My.Resources.FormFileOut_Res.Res_File
        Label1.Text = My.Resources.FormFileOut_Res.Res_FileOut1 & vbCrLf & _
                    My.Resources.FormFileOut_Res.Res_FileOut2

        CheckBox1.Text = My.Resources.FormFileOut_Res.Res_FileOpenAfterMake
        Label3.Text = My.Resources.FormFileOut_Res.Res_Tilda
        Label2.Text = My.Resources.FormFileOut_Res.Res_DateRange
        Me.Text = My.Resources.FormFileOut_Res.Res_Title

        ' Both pickers use the same format, so the two ends of the range are displayed alike.
        DateStart.CustomFormat = getDateFormat_Monitoring(True, True, True, False, "", True)
        DateStop.CustomFormat = getDateFormat_Monitoring(True, True, True, False, "", True)

    End Sub
End Class
