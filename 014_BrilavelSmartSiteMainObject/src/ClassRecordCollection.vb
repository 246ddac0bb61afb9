' Buffers timestamped measurement rows for one module and appends them to per-day CSV files, and
' separately runs clock adjustment of all non-virtual communication modules on a worker thread.
' ClassRecordCollection takes the module's collection setting when it is built, receives rows
' through WriteData, and writes them out in FlushData when its 300-entry buffer fills or when it
' is disposed. Each successful flush sets the module's next collection date from the rounded
' NextTime and passes the setting back to the module. ClassTimeAdjust creates its timer only after
' system initialization, follows setting changes, and lets one adjustment run at a time through a
' flag that is cleared when the worker reports completion.
Imports Brilavel.SmartSite.LibBridge.ModuleApp
Imports Brilavel.SmartSite.Lib
Imports HL = Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject.My.Resources.Res_ClassFuncRecord
Imports Brilavel.SmartSite.MainObject.My.Resources.Res_ClassFuncTimeAdjust

''' <summary>
''' Up to BUF_SIZE rows are held in three parallel arrays indexed by DataCount; entry i of
''' TimeStamp, fIsData and MeasData together make one CSV row.
''' </summary>
Public Class ClassRecordCollection
    Implements IDisposable

    '記録マネージャー
    Private RecordManager As ClassRecordManager
    '該当のモジュール
    Private _MeasModule As ClassMeasModule
    '次の収集に必要な情報
    Public Setting As ModuleRecord.ClassCollectionSetting
    '次の保存タイミング
    Public NextTime As Integer

    'バッファサイズ
    Private Const BUF_SIZE = 300
    '現在のバッファーカウンタ
    Private DataCount As Integer
    'バッファに書き込んだ時点の時間
    Private TimeStamp(BUF_SIZE - 1) As DateTime
    '時間スタートのデータが有効な時、計測データを記録するか否か
    Private fIsData(BUF_SIZE - 1) As Boolean
    '書き込んだ計測値
    Private MeasData(BUF_SIZE - 1) As StructMeas
    'この回の動作時間になったデータがたまっているか、この回を収集した
    Private fDataWillBeCollected As Boolean
    '収集した計測値の回数（タイマートリガーでない計測値なし記録はカウントしない）
    Private OutMeasDataCount As Integer                '出力した計測データの回数

    '記録収集を開始する
    '引数
    'a_RecordManager：管理者クラス
    'a_MeasModule:収集対象モジュール
    'ModuleDate:計測器の時間
    Public Sub New(a_RecordManager As ClassRecordManager, a_MeasModule As ClassMeasModule, ModuleDate As Date)

        RecordManager = a_RecordManager
        _MeasModule = a_MeasModule

        Setting = MeasModule.GetCollectionSetting()
        NextTime = H2300.To2300Time(Setting.NextDate)
        ' Rounds up to the next multiple of the interval, so IntervalSec must be nonzero here:
        ' NextTime 125 with IntervalSec 60 gives (125 + 59) \ 60 * 60 = 180, while an exact
        ' multiple such as 120 is kept. NextTime is computed only here, so every flush of this
        ' object writes the same next date.
        If (NextTime Mod Setting.IntervalSec <> 0) Then
            NextTime = (NextTime + Setting.IntervalSec - 1) \ Setting.IntervalSec * Setting.IntervalSec
        End If

        DataCount = 0
        ' Decided once from the module's clock: if the module time has already reached the next
        ' collection date, IsCollectOK requires at least one measured row from this object.
        fDataWillBeCollected = (ModuleDate >= Setting.NextDate)
        OutMeasDataCount = 0
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The flag stops a second Dispose from flushing again; a flush failure is not reported,
        ' and the object is still marked disposed.
        If Not Me.disposedValue Then
            If disposing Then
                ' Writes out the rows still in the buffer; WriteData only flushes a full buffer,
                ' so a final partial buffer is written only here.
                FlushData()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    '自身の収集は完了したかを返す
    Public Function IsCollectOK() As Boolean
        ' If no collection was due at construction the object counts as complete; otherwise only
        ' rows that carry measurement arrays count, and time-only rows do not.
        If (fDataWillBeCollected) Then
            Return (OutMeasDataCount > 0)
        Else
            Return True
        End If
    End Function

    'モジュールオブジェクトを公開する
    Public ReadOnly Property MeasModule() As ClassMeasModule
        Get
            Return _MeasModule
        End Get
    End Property

    'データを書く
    '引数
    'Date：データの日時
    'Meas；計測データ
    '戻り値
    'True：成功
    'False：失敗
    Public Function WriteData(SaveDate As DateTime, Meas() As Single) As Boolean

        'バッファがいっぱいの時、吐き出す
        If (DataCount = BUF_SIZE) Then
            ' A failed flush leaves DataCount at BUF_SIZE and this row is dropped, so each later
            ' call tries the flush again before it writes.
            If (FlushData() = False) Then
                Return False
            End If
        End If

        TimeStamp(DataCount) = SaveDate

        ' A Nothing array gives a time-only row, which is written as just the time and does not
        ' raise OutMeasDataCount.
        If (Meas Is Nothing = False) Then
            fIsData(DataCount) = True
            ' Only the array reference is stored, so changes the caller makes to the same array
            ' before the flush appear in the written row.
            MeasData(DataCount).Value = Meas
            OutMeasDataCount += 1
        Else
            fIsData(DataCount) = False
        End If

        DataCount += 1

        Return True
    End Function

    'バッファにデータがない書き込みをする
    Public Function WriteTimeOnly(SaveDate As Date) As Boolean
        Return True     '吐き出さなくてはいけない状態でもかまわない
    End Function

    ''' <summary>
    ''' The wrapper lets MeasData be a fixed array whose entries hold per-row arrays of any length.
    ''' </summary>
    Private Structure StructMeas
        Public Value() As Single
    End Structure

    'バッファのデータを吐く
    '戻り値
    'True;成功
    'False:失敗
    Private Function FlushData() As Boolean
        Dim FileNo As Integer
        ' Holds TimeStamp.Month of the current group; together with SelectedDay it marks which
        ' per-day file is open, and -1 means no file is open yet.
        Dim SelectedYear As Integer = -1
        Dim SelectedDay As Integer = -1
        Dim CsvFolderPath As String
        Dim CsvFilePath As String
        Dim fNewFile As Boolean
        ' The one number from FreeFile is reused for every per-day file this flush opens.
        FileNo = FreeFile()

        ' An empty buffer skips the file work but still goes on to advance the next collection
        ' date below.
        If (DataCount = 0) Then
            '  書くべきデータがなかった
        Else
            ' A change of month or day closes the current file and opens the next one; rows that
            ' go back to an earlier date reopen that date's file in append mode.
            For i As Integer = 0 To DataCount - 1
                '日付で執り行う
                If ((SelectedYear <> TimeStamp(i).Month) OrElse (SelectedDay <> TimeStamp(i).Day)) Then

                    ' SelectedDay is -1 only before the first group, so nothing is closed before
                    ' the first file is opened.
                    If (SelectedDay <> -1) Then
                        '新しいファイルにかわるため前のデータをクローズ
                        FileClose(FileNo)
                    End If

                    '日付を作る
                    SelectedDay = TimeStamp(i).Day
                    SelectedYear = TimeStamp(i).Month
                    CsvFolderPath = IO.Path.Combine(RecordManager.GetRecFolderEveryComModule(MeasModule.Parent, RecordManager.RecordDataPath(True)), "Y" & HL.ModuleString.getCEDateString(TimeStamp(i), True, True, False, False, "_"))

                    Try
                        ' CreateDirectory also succeeds when the folder already exists; a failure
                        ' ends the flush with the buffer kept.
                        IO.Directory.CreateDirectory(CsvFolderPath)
                    Catch ex As Exception
                        SystemError(ex)
                        Return False
                    End Try

                    ' The name holds the day and both IDs: day 5, parent ID 3 and module ID 7 give
                    ' D05_03_07.csv.
                    CsvFilePath = CsvFolderPath & "\" & "D" & TimeStamp(i).Day.ToString("00") & MeasModule.Parent.ID.ToString("_00") & MeasModule.ID.ToString("_00") & ".csv"
                    ' Checked before the open, because Append mode creates the file, and the
                    ' header must go only into a file that did not exist yet.
                    fNewFile = (IO.File.Exists(CsvFilePath) = False)

                    'csvのオープン
                    Try
                        ' Append keeps the rows from earlier flushes of the same day; LockWrite
                        ' keeps other writers out while this flush has the file open.
                        FileOpen(FileNo, CsvFilePath, OpenMode.Append, , OpenShare.LockWrite)
                    Catch ex As Exception
                        SystemError(ex)
                        '  ファイルが開けないのでこれ以上記録しない。ユーザーへ警告してもいい！
                        Return False
                    End Try

                    If (fNewFile) Then
                        ' OutCsvHeader closes the file itself when it fails, so this return leaves
                        ' no file open.
                        Dim bSuccess As Boolean = OutCsvHeader(FileNo, TimeStamp(i))
                        If (bSuccess = False) Then
                            Return False
                        End If
                    End If
                End If

                '書くレコードデータの時間
                Dim TimeString As String = TimeStamp(i).ToString("HH:mm:ss")

                ' Time-only rows end after the time column; measured rows add the formatted
                ' members after a comma, for example 12:34:56,1.2,3.4.
                If (fIsData(i) = True) Then
                    ' With this option only the last recorded member is written, to match the
                    ' single-column header that OutCsvHeader writes under the same option.
                    If Module9768Option.IsOptionRalviNoEnabled Then
                        TimeString &= "," & MeasModule.FormatRecMember(MeasData(i).Value)(MeasModule.RecMemberCount - 1)
                    Else
                        TimeString &= "," & Join(MeasModule.FormatRecMember(MeasData(i).Value), ",")
                    End If
                End If

                '書く
                Try
                    ' On a write error the file is closed and the flush stops; DataCount is not
                    ' reset, so every buffered row, including rows already written, stays for the
                    ' next attempt.
                    PrintLine(FileNo, TimeString)
                Catch ex As Exception
                    Try
                        '失敗したらクローズしておく
                        FileClose(FileNo)
                    Catch ex2 As Exception
                    End Try
                    SystemError(ex)
                    Return False
                End Try
            Next

            '全部書き終わったのでクローズ！
            Try
                FileClose(FileNo)
            Catch ex As Exception
                SystemError(ex)
                Return False
            End Try
        End If

        '次の収集時間へ
        Setting.NextDate = H2300.ToDate(NextTime)
        ' Hands the advanced setting back to the module, the same object the constructor reads it
        ' from through GetCollectionSetting.
        MeasModule.SetCollectionSetting(Setting)
        DataCount = 0

        Return True
    End Function

    'CSVファイルのヘッダーを書く
    '引数
    'FileNo：書くファイル
    'MeasDate：ファイルに記されている日付
    Private Function OutCsvHeader(FileNo As Integer, MeasDate As DateTime) As Boolean

        Try
            Dim HeaderString As String
            ' A fixed first line with format version 4; each line after it is a label resource
            ' followed by a value.
            HeaderString = "BRILAVEL 2300s File Format Version,4" & vbCrLf
            HeaderString &= Res_RecDate & MeasDate.ToString(HL.ModuleString.getDateFormat(True, True, True, False, "-", False)) & vbCrLf

            HeaderString &= Res_IntervalSec & Setting.IntervalSec.ToString & vbCrLf
            HeaderString &= Res_Mkind & SysDefine.GetDefaultModuleName(MeasModule.ModuleType) & vbCrLf
            HeaderString &= Res_ModuleComment & MeasModule.ModuleComment & vbCrLf
            HeaderString &= vbCrLf

            ' The column lines must match the data rows: either only the member at index
            ' RecMemberCount - 1, or all members joined by commas.
            If Module9768Option.IsOptionRalviNoEnabled Then
                Dim index As Integer = MeasModule.RecMemberCount - 1

                HeaderString &= Res_attribute & MeasModule.RecMemberAttribute(-1)(index) & vbCrLf
                HeaderString &= Res_unit & MeasModule.RecMemberUnitWithoutExp(-1)(index) & vbCrLf
                HeaderString &= Res_Time & MeasModule.RecMemberComment(-1)(index) & vbCrLf
            Else
                HeaderString &= Res_attribute & Join(MeasModule.RecMemberAttribute(-1), ",") & vbCrLf
                HeaderString &= Res_unit & Join(MeasModule.RecMemberUnitWithoutExp(-1), ",") & vbCrLf
                HeaderString &= Res_Time & Join(MeasModule.RecMemberComment(-1), ",") & vbCrLf
            End If

            ' Print adds no line break of its own; the header already ends in vbCrLf, with a blank
            ' line before the column lines.
            Print(FileNo, HeaderString)

        Catch ex As Exception
            ' The file is closed here so that callers can return at once on False.
            Try
                FileClose(FileNo)
            Catch ex2 As Exception
            End Try
            SystemError(ex)
            Return False
        End Try

        Return True

    End Function

End Class

'----------------------------------------------------------------------------------------
'10分刻みタイマー
'----------------------------------------------------------------------------------------
Friend Class ClassTimeAdjust

    Private SystemManager As ClassSystemManager
    Private ConstTimer As ClassConstTimer
    ''' <summary>
    ''' Set while a worker thread runs and cleared only by TimeAdjustCompleted, so no new run can
    ''' start in between.
    ''' </summary>
    Private fDoTimeAdjust As Boolean
    ''' <summary>
    ''' Set by Cancel on the caller's side and read by the worker thread through IsCancel.
    ''' </summary>
    Private fCancel As Boolean

    Public Sub New(a_SystemManager As ClassSystemManager)
        SystemManager = a_SystemManager

        ' The timer is created only on SystemInitialized, and SettingChanged uses it, so
        ' initialization must come before any setting change.
        AddHandler SystemManager.SystemInitialized, AddressOf SystemInitialized
        AddHandler SystemManager.TimeAdjustSettingChanged, AddressOf SettingChanged
    End Sub

    Public Sub Dispose()
        If (ConstTimer Is Nothing = False) Then
            ConstTimer.Dispose()
        End If

        RemoveHandler SystemManager.SystemInitialized, AddressOf SystemInitialized
        RemoveHandler SystemManager.TimeAdjustSettingChanged, AddressOf SettingChanged
    End Sub

    Private Sub SystemInitialized(sender As ClassSystemManager)
        ' Removes itself so the timer is created only once.
        RemoveHandler SystemManager.SystemInitialized, AddressOf SystemInitialized
        ConstTimer = New ClassConstTimer(0, 1, Nothing)
        AddHandler ConstTimer.TimeArrived, AddressOf CollectTimeArrived

        ' Applies the current setting right away instead of waiting for a change event.
        SettingChanged(Nothing)
    End Sub

    Private Sub SettingChanged(sender As ClassSystemManager)
        Dim TimeAdjustsetting As ClassSystemSetting.StructTimeAdjust
        TimeAdjustsetting = SystemManager.TimeAdjustSetting

        ' Mode 2 when enabled; a disabled setting, or an enabled one with no constant times, gets
        ' mode 0.
        Dim mode As Integer = CInt(IIf(TimeAdjustsetting.Enabled, 2, 0))
        If (TimeAdjustsetting.ConstTime.Count = 0) Then
            mode = 0
        End If

        ConstTimer.Change(mode, 1, TimeAdjustsetting.ConstTime)
    End Sub

    Private Sub CollectTimeArrived(sender As ClassConstTimer)
        ' Only the timer path checks the map editor; a direct TimeAdjust call skips this check.
        If (SystemManager.InMapEditor) Then
            Return
        End If

        ' False marks the run as automatic, so failures are only logged and no message box is
        ' shown.
        TimeAdjust(False)
    End Sub

    Public Function TimeAdjust(fManual As Boolean) As Boolean
        Dim lstComModule As List(Of ClassComModule)
        ' Works on a copy, so removing the virtual modules leaves the manager's collection
        ' unchanged.
        lstComModule = New List(Of ClassComModule)(SystemManager.GetAllComModule())

        '仮想モジュールは除外
        '除外するモジュール
        For i As Integer = lstComModule.Count - 1 To 0 Step -1
            ' The loop runs backwards so that RemoveAt does not shift the indices still to be
            ' visited.
            If (TypeOf (lstComModule(i)) Is ClassVirtualComModule) Then
                lstComModule.RemoveAt(i)
            End If
        Next

        ' With only virtual modules there is nothing to do, and StartTimeAdjust is never called.
        If (lstComModule.Count = 0) Then
            Return False
        End If

        ' Checked before StartTimeAdjust, so a busy run does not ask the manager to start again.
        If (fDoTimeAdjust = True) Then
            Return False
        End If

        If SystemManager.StartTimeAdjust() = False Then
            Return False
        End If

        ' fCancel is reset so that a cancel left over from an earlier run does not stop this one.
        fDoTimeAdjust = True
        fCancel = False

        Dim TimeAdjustThread As New ClassThreadTimeAdjust(Me, lstComModule, fManual)
        ' The handler is attached before Start, so the completion event cannot be missed.
        AddHandler TimeAdjustThread.TimeAdjustCompleted, AddressOf TimeAdjustCompleted

        TimeAdjustThread.Start()

        Return True

    End Function

    ''' <summary>
    ''' Allows the next TimeAdjust to start and tells the manager the run has ended.
    ''' </summary>
    Private Sub TimeAdjustCompleted(sender As ClassThreadTimeAdjust)
        fDoTimeAdjust = False
        SystemManager.CompletedTimeAdjust()
    End Sub

    Public Sub Cancel()
        fCancel = True
    End Sub

    ''' <summary>
    ''' Gives the nested worker class read access to the manager's cancel flag.
    ''' </summary>
    Private Function IsCancel() As Boolean
        Return fCancel
    End Function

    Private Function GetSystemManager() As ClassSystemManager
        Return SystemManager
    End Function
    '------------------------------------------------------------------------------------------
    'スレッド化
    '引数
    'Manager：呼び出し元
    'ComModuleList：時刻規正対象モジュールリスト
    '------------------------------------------------------------------------------------------
    Private Class ClassThreadTimeAdjust
        Public Event TimeAdjustCompleted(sender As ClassThreadTimeAdjust)
        Private ComModuleList As List(Of ClassComModule)
        Private Manager As ClassTimeAdjust
        Private fManual As Boolean

        Public Sub New(a_Manager As ClassTimeAdjust, a_ComModuleList As List(Of ClassComModule), a_fManual As Boolean)
            Manager = a_Manager
            ComModuleList = a_ComModuleList
            fManual = a_fManual
        End Sub

        Public Sub Start()
            ' A new thread for each run; Start returns at once.
            Dim Thread As New System.Threading.Thread(AddressOf ThreadTimeAdjust)
            Thread.Start()
        End Sub

        Private Sub ThreadTimeAdjust()
            ' Set on a cancel or on a failure in manual mode; either one stops the final all-done
            ' message.
            Dim Busy As Boolean = False


            For Each comModule As ClassComModule In ComModuleList
                ''記録中ならば周期的でない時刻に調整開始
                If (Manager.GetSystemManager().IsRecording() = True) Then
                    ' Polls every 50 ms until the wall-clock second is in 13–16, 23–25, 35–37 or
                    ' 43–47; at second 20 it waits about 3 seconds, until 23. This wait repeats
                    ' for each module while recording is on.
                    While (1 = 1)
                        ' Cancel is checked only inside this wait, so when nothing is recording a
                        ' cancel does not stop the loop over modules.
                        If (Manager.IsCancel() = True) Then
                            Busy = True
                            ' Skips the remaining modules and goes straight to the completion
                            ' step.
                            GoTo EndOfTimeAdjust
                        End If
                        Dim nSec As Integer

                        nSec = Now.Second

                        '小さい部分が原因だったので時間のマージンをとる。８秒ごとに失敗する
                        '原因はソフトウェアタイマー
                        ''時刻規正開始が周期タイマーにならないようにする
                        If ((13 <= nSec And nSec <= 16) Or (23 <= nSec And nSec <= 25) Or (35 <= nSec And nSec <= 37) Or (43 <= nSec And nSec <= 47)) Then
                            Exit While
                        Else
                            System.Threading.Thread.Sleep(50)
                        End If
                    End While
                End If

                Dim bSuccess As Boolean
                '時刻あわせ処理
                For retry As Integer = 1 To 2
                    ' At most two attempts per module; bSuccess keeps the result of the last one.
                    bSuccess = comModule.TimeAdjust()
                    If bSuccess = True Then
                        Exit For    '正常であればリトライ終了
                    End If
                Next
                If bSuccess = True Then
                    ' ログ出力
                    ClassLogEx.OutLog(ClassLogData.Create(KindItem.AdjustTime, ModuleLogEx.Res_LogAdjustTime, "", comModule, ModuleLogEx.Res_LogStrOK, ""))
                Else
                    ' ログ出力
                    ClassLogEx.OutLog(ClassLogData.Create(KindItem.AdjustTime, ModuleLogEx.Res_LogAdjustTime, "", comModule, ModuleLogEx.Res_LogStrNG, ""))
                    ' Automatic runs only log the failure; manual runs also show the module's full
                    ' name with an error message, and the all-done message is suppressed.
                    If (fManual = True) Then
                        AppMsgBox(comModule.FullName & vbCrLf & Res_TimeAdjustError, MsgBoxStyle.Exclamation)
                        Busy = True
                    End If
                End If
            Next
EndOfTimeAdjust:

            ' The summary box appears only in manual mode, when no module failed and no cancel
            ' happened.
            If (fManual = True) Then
                If (Busy = False) Then
                    AppMsgBox(Res_AllModuleTimeAjust, MsgBoxStyle.Information)
                End If
            End If

            ' The completion event is passed to ExecMainThread instead of being raised here, so
            ' TimeAdjustCompleted clears fDoTimeAdjust through that call.
            ExecMainThread(AddressOf RaiseEventCollectCompleted, False)
        End Sub

        Private Sub RaiseEventCollectCompleted()
            RaiseEvent TimeAdjustCompleted(Me)
        End Sub
    End Class
End Class
