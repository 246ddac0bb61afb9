' Edits the comparison-area settings for one measurement module: whether area judging is used,
' which area data number is used (or whether the logic probe picks it), a filter count, and a
' 16-row grid of CSV area files from the module's area data folder. LoadSetting must run first,
' because it stores the module, fills the grid through ReloadFileName and decides whether
' SaveSetting writes anything back. Edit and Delete clicks in the grid create, open or delete CSV
' files, then rebuild the grid from the current choices. The transfer buttons collect file paths
' and channel numbers and check them, then send them, keeping the controls disabled until the
' module's sending event reports completion.
Imports Brilavel.SmartSite.Lib
Imports System.IO
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.Module2321.ClassSetting2321.ClassComp
Imports Brilavel.SmartSite.MainObject.Module2321.ClassSetting2321

Partial Friend Class Control2321CompArea
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Invoked by SendAreaData only after the module accepts the area files; a False result cancels
    ''' the transfer.
    ''' </summary>
    Public Delegate Function DelegateCheckAndSave() As Boolean

    Public Sub New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Me.InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ' リソース文字列初期化
        InitResources()
    End Sub

    ''' <summary>
    ''' True only when LoadSetting received UseCH and Meas.ModeComp both set; when False,
    ''' SaveSetting leaves AreaFile and Area untouched.
    ''' </summary>
    Private fNeedSave As Boolean
    ''' <summary>
    ''' Names of the CSV files found in the area folder, followed by NO_FILE; this is the data
    ''' source of the grid's file column.
    ''' </summary>
    Private ComboList As New List(Of String)
    ''' <summary>
    ''' Marks an empty row in the grid; it is compared case-insensitively and turned into an empty
    ''' string whenever the grid is read.
    ''' </summary>
    Private NO_FILE As String = My.Resources.Res_Control2321CompValue.Res_NoFile
    ''' <summary>
    ''' Set by LoadSetting and used by every file and transfer routine for the area folder, so
    ''' LoadSetting must come before any of them.
    ''' </summary>
    Private MeasModule As Class2321
    Private CheckAndSaveFunc As DelegateCheckAndSave

    Public Sub LoadSetting(ByVal aMeasModule As Class2321, ByVal AreaFile() As String, ByVal Area As ClassCompArea, ByVal UseCH As Boolean, ByVal Meas As Module2321.ClassSetting2321.StructMeas, ByVal aDelegate As DelegateCheckAndSave, ByVal fInMapEditor As Boolean)
        MeasModule = aMeasModule

        ReloadFileName(AreaFile)

        CheckUse.Checked = Area.fUse

        CheckLogic.Checked = Area.fSelectByLogic

        Try
            ' NumericUpDown throws when the value is outside its Minimum..Maximum range; the error
            ' is swallowed and the designer value is kept.
            NumFilter.Value = Area.Filter
        Catch ex As Exception

        End Try

        ComboFileNo.Items.Clear()
        For i As Integer = 0 To 15
            ComboFileNo.Items.Add("No." & i.ToString)
        Next
        Try
            ' UseFileNo is 1-based, so 3 selects "No.2". A value of 0 gives -1, and values that
            ' are out of range throw; both end with the first entry selected by the next line.
            ComboFileNo.SelectedIndex = Area.UseFileNo - 1
        Catch ex As Exception
        End Try
        If ComboFileNo.SelectedIndex = -1 Then ComboFileNo.SelectedIndex = 0

        fNeedSave = UseCH AndAlso Meas.ModeComp
        CheckAndSaveFunc = aDelegate

        ' Inside the map editor, the files can be edited but not transferred.
        Button1File.Enabled = Not fInMapEditor
        ButtonAllFile.Enabled = Not fInMapEditor
    End Sub

    Public Function CheckSetting() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' AreaFile is ByRef because ReDim replaces the caller's array with a new 16-element one.
    ''' </summary>
    Public Sub SaveSetting(ByRef AreaFile() As String, ByVal Area As ClassCompArea)
        If fNeedSave Then
            ' Clearing the check only sets fUse; the stored number, filter and file list keep
            ' their previous values.
            If Not (CheckUse.Checked) Then
                Area.fUse = False
            Else
                Dim RootDir As String = MeasModule.GetAreaDataFolder

                Area.fUse = True

                ' Inverse of LoadSetting: index 2 is stored as UseFileNo 3.
                Area.UseFileNo = ComboFileNo.SelectedIndex + 1

                Area.fSelectByLogic = CheckLogic.Checked

                Area.Filter = CInt(NumFilter.Value)

                ' Indices 0 to 15 match the 16 rows that ReloadFileName always creates.
                ReDim AreaFile(15)
                For idx As Integer = 0 To AreaFile.GetUpperBound(0)
                    Dim Temp As String = CType(DataGridView1.Rows(idx).Cells(0).Value, String)
                    If ModuleString.IsNullOrEmpty(Temp) OrElse String.Compare(Temp, NO_FILE, True) = 0 Then
                        AreaFile(idx) = String.Empty
                    Else
                        AreaFile(idx) = Temp
                    End If
                Next

            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds ComboList from the folder and refills all 16 rows, keeping a row's file only when
    ''' that name is still in the list.
    ''' </summary>
    Private Sub ReloadFileName(ByVal RowFiles() As String)
        Dim RootDir As String = MeasModule.GetAreaDataFolder

        ComboList.Clear()
        Try
            Dim Files() As String
            ' Creates the folder if it is missing; any failure here leaves ComboList holding only
            ' NO_FILE.
            Directory.CreateDirectory(RootDir)
            Files = Directory.GetFiles(RootDir, "*.csv")
            For idxF As Integer = 0 To Files.Length - 1
                Dim File As String = Files(idxF)
                ' A three-letter pattern such as "*.csv" also matches longer extensions such as
                ' ".csvx", so the exact extension is checked again.
                If String.Compare(Path.GetExtension(File), ".csv", True) = 0 Then
                    ComboList.Add(Path.GetFileName(File))
                End If
            Next
        Catch ex As Exception

        End Try
        ComboList.Add(NO_FILE)

        With DataGridView1
            .Rows.Clear()
            CType(.Columns(0), DataGridViewComboBoxColumn).DataSource = ComboList
            For row As Integer = 0 To 15
                Dim File As String = String.Empty
                ' A missing file, or an array shorter than 16 entries, leaves the cell empty; for
                ' example, a 3-element array fills only rows 0 to 2.
                If Not IsNothing(RowFiles) AndAlso row <= RowFiles.GetUpperBound(0) Then
                    For i As Integer = 0 To ComboList.Count - 1
                        If String.Compare(RowFiles(row), ComboList(i), True) = 0 Then
                            File = RowFiles(row)
                            Exit For
                        End If
                    Next
                End If
                ' Columns 1 and 2 hold the Edit and Delete buttons handled by CellContentClick.
                .Rows.Add(File, My.Resources.Res_Control2321CompValue.Res_Edit, My.Resources.Res_Control2321CompValue.Res_Delete)
                .Rows(row).HeaderCell.Value = "No." & row.ToString
            Next
            .Columns(0).Width = 350
        End With
    End Sub

    ''' <summary>
    ''' Reads every row into AreaFile, applies a delete or create to the clicked row only, rebuilds
    ''' the grid and, for Edit, opens the file.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Console.WriteLine(e.RowIndex.ToString & " " & e.ColumnIndex.ToString)

        ' A header click reports row -1.
        If e.RowIndex = -1 Then Exit Sub
        If Not (e.ColumnIndex = 1 OrElse e.ColumnIndex = 2) Then Exit Sub

        Dim AreaFile(DataGridView1.Rows.Count - 1) As String
        Dim RootDir As String = MeasModule.GetAreaDataFolder

        For row As Integer = 0 To AreaFile.GetUpperBound(0)
            Dim File As String = CType(DataGridView1.Rows(row).Cells(0).Value, String)
            If ModuleString.IsNullOrEmpty(File) OrElse String.Compare(File, NO_FILE, True) = 0 Then
                File = String.Empty
            End If

            ' Delete on an empty row, or a No answer, exits without rebuilding the grid.
            If e.ColumnIndex = 2 Then                   '削除
                If e.RowIndex = row Then
                    If File <> String.Empty AndAlso MsgBox(My.Resources.Res_Control2321CompValue.Res_YesNo, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                        Try
                            ' A failed delete is reported, and the row is left as it was.
                            System.IO.File.Delete(Path.Combine(RootDir, File))
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                            Exit Sub
                        End Try
                        File = String.Empty
                    Else
                        Exit Sub
                    End If
                End If
            Else                                        '編集
                ' Edit on a row that already has a file skips creation and only opens it below.
                If e.RowIndex = row AndAlso File = String.Empty Then
                    '新規
                    File = InputBox(My.Resources.Res_Control2321CompValue.Res_InputCsvAreaFileName)
                    If File = String.Empty Then
                        Exit Sub
                    End If
                    ' "areaA" becomes "areaA.csv", while "b.CSV" is kept unchanged.
                    If String.Compare(Path.GetExtension(File), ".csv", True) <> 0 Then
                        File = File & ".csv"
                    End If
                    Dim ErrMsg As String = Nothing
                    ' An invalid name ends the click without a message here; ErrMsg is not shown.
                    If Not ModuleString.CheckFileNameString(File, True, ErrMsg) Then
                        Exit Sub
                    End If
                    Try
                        Dim AreaFullPath As String = Path.Combine(RootDir, File)
                        If System.IO.File.Exists(AreaFullPath) Then
                            MsgBox(String.Format(My.Resources.Res_Control2321CompValue.Res_AreaFileAlreadyExist, File))
                            Exit Sub
                        Else
                            ' A new area file holds a single CRLF written in Shift_JIS.
                            My.Computer.FileSystem.WriteAllText(AreaFullPath, vbCrLf, False, System.Text.Encoding.GetEncoding("shift_jis"))
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                        Exit Sub
                    End Try
                End If
            End If
            AreaFile(row) = File
        Next

        ' Rebuilding adds a new file to the list and drops a deleted one, which also empties any
        ' other row that chose the deleted file.
        ReloadFileName(AreaFile)

        If e.ColumnIndex = 1 Then
            Try
                'ファイルオープン
                DLLDeclare.ShellExecute(Me.Handle.ToInt32, "OPEN", Path.Combine(RootDir, AreaFile(e.RowIndex)), Nothing, Nothing, 1)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try

        End If
    End Sub

    Private Sub CheckUse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckUse.CheckedChanged
        GroupFile.Visible = CheckUse.Checked
        GroupFilter.Visible = CheckUse.Checked
    End Sub

    Private Sub CheckLogic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckLogic.CheckedChanged
        ' When the logic probe chooses the data number, the combo box has no effect and is
        ' disabled.
        ComboFileNo.Enabled = Not CheckLogic.Checked
    End Sub

    Private Sub Button1File_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1File.Click
        With DataGridView1
            If Not (.CurrentRow Is Nothing) Then
                Dim Rows As New List(Of DataGridViewRow)
                Rows.Add(.CurrentRow)
                SendAreaData(Rows)
            End If
        End With
    End Sub

    Private Sub ButtonAllFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAllFile.Click
        If MsgBox(My.Resources.Res_Control2321CompValue.Res_YesNo, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then

            Dim Rows As New List(Of DataGridViewRow)
            For Each Row As DataGridViewRow In DataGridView1.Rows
                Rows.Add(Row)
            Next

            SendAreaData(Rows)
        End If
    End Sub

    ''' <summary>
    ''' Builds parallel lists: the full path, or an empty string for NO_FILE, and a 1-based channel,
    ''' so grid row "No.0" is sent as channel 1.
    ''' </summary>
    Private Sub SendAreaData(ByVal Rows As List(Of DataGridViewRow))
        Dim RootDir As String = MeasModule.GetAreaDataFolder
        Dim Area As New List(Of String)
        Dim Ch As New List(Of Integer)
        For Each Row As DataGridViewRow In Rows
            Dim File As String = CType(Row.Cells(0).Value, String)
            If ModuleString.IsNullOrEmpty(File) OrElse String.Compare(File, NO_FILE, True) = 0 Then
                Area.Add(String.Empty)
            Else
                Area.Add(Path.Combine(RootDir, File))
            End If
            Ch.Add(Row.Index + 1)
        Next

        ' The save delegate runs only if CheckAreaFile passes. The handler is attached before
        ' SendAreaData so that progress events raised during the send are received.
        If MeasModule.CheckAreaFile(Area) AndAlso CheckAndSaveFunc.Invoke() Then
            AddHandler MeasModule.EventSendingData, AddressOf MeasModule_SendingAreaData
            Dim c As Control = Me.Parent
            ' Sets the wait cursor on every ancestor control up to the top.
            Do While Not (c Is Nothing)
                c.Cursor = Cursors.WaitCursor
                c = c.Parent
            Loop
            CheckUse.Enabled = False
            GroupFile.Enabled = False
            GroupFilter.Enabled = False

            MeasModule.SendAreaData(Area, Ch)
        End If
    End Sub

    ''' <summary>
    ''' Progress events show their message in LabelMsg; the completion event detaches this handler,
    ''' restores cursors and controls, and reports the result.
    ''' </summary>
    Private Sub MeasModule_SendingAreaData(ByVal sender As Class2321, ByVal Args As Class2321.ClassEventSendingDataArgs)
        If Args.fCompleted Then
            RemoveHandler sender.EventSendingData, AddressOf MeasModule_SendingAreaData
            Dim c As Control = Me.Parent
            Do While Not (c Is Nothing)
                c.Cursor = Cursors.Default
                c = c.Parent
            Loop
            CheckUse.Enabled = True
            GroupFile.Enabled = True
            GroupFilter.Enabled = True

            LabelMsg.Visible = False

            ' The Information icon is shown only for COMM_OK; any other status gets Exclamation.
            MsgBox(Args.Msg, CType(IIf(Args.CommStatus = Class2321.COMM_STATUS.COMM_OK, MsgBoxStyle.Information, MsgBoxStyle.Exclamation), MsgBoxStyle))
        Else
            LabelMsg.Visible = True
            LabelMsg.Text = Args.Msg
        End If
    End Sub

#Region "リソース文字列"
    ''' <summary>
    ''' Fills control captions from the resource strings; the constructor calls it after
    ''' InitializeComponent.
    ''' </summary>
    Private Sub InitResources()
        '設定エリア
        GroupFile.Text = My.Resources.Res_Control2321CompValue.Res_AreaSetting
        '保存設定
        GroupFilter.Text = My.Resources.Res_Control2321CompValue.Res_SaveSetting
        'エリアをはずれたポイント数がこの数値以内のときは、NGと判定しません
        LabelFilter.Text = My.Resources.Res_Control2321CompValue.Res_LabelAreaFilter
        '全ファイルを転送
        ButtonAllFile.Text = My.Resources.Res_Control2321CompValue.Res_ButtonAllFile
        '選択したファイルを転送
        Button1File.Text = My.Resources.Res_Control2321CompValue.Res_Button1File
        '使用データNo.
        GroupBox1.Text = My.Resources.Res_Control2321CompValue.Res_UseAreaNo
        '使用データNo.はロジックプローブで設定する
        CheckLogic.Text = My.Resources.Res_Control2321CompValue.Res_CheckLogic
        'エリアデータファイル名
        ColumnFileName.HeaderText = My.Resources.Res_Control2321CompValue.Res_ColumnFileName
        'エリア判定を行う
        CheckUse.Text = My.Resources.Res_Control2321CompValue.Res_CheckUse
    End Sub
#End Region

End Class
