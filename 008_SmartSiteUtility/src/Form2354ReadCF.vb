' Reads the 2354 record files from a chosen folder and turns them into one .hrp file, with an
' optional date range and an option to open the result in the viewer. Load copies the values in
' SystemManager.Data2354Read into the controls. The Start button checks the input, writes the
' controls back into that setting, runs Class2354bin.PreCheck and two module checks, shows a wait
' window, disables the form's controls and starts the read. The end of the read arrives through
' the JobCompleted event, which is attached just before StartDataRead and detached in its own
' handler. That handler also closes the wait window, reports the result, stores the setting back
' and re-enables the controls.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.ClassSystemSetting
Imports Brilavel.SmartSite.Data
Imports Brilavel.SmartSite.MainObject.ModuleRecord
Imports Brilavel.SmartSite.Lib

''' <summary>
''' CFに保存された2354記録ファイルを読み込みHRPを作成する
''' </summary>
''' <remarks></remarks>
Friend Class Form2354ReadCF

    ''' <summary>
    ''' Supplies the saved read settings and the list of measurement modules used by the two module
    ''' checks.
    ''' </summary>
    Private SystemManager As ClassSystemManager
    Private RecordSetting As ClassRecordSetting
    ''' <summary>
    ''' Taken from SystemManager.Data2354Read on Load and filled from the controls by
    ''' SaveDisplaySetting before each run.
    ''' </summary>
    Private Setting As ClassSystemSetting.Class2354DataRead
    ''' <summary>
    ''' Created on the first start and set back to Nothing after each completion, so a new reader is
    ''' normally built for every run.
    ''' </summary>
    Private cls2354Bin As Class2354bin
    Private frmWait As FormWait
    ''' <summary>
    ''' Passed to both ControlEnabled calls: the one that disables the form at start and the one
    ''' that re-enables it on completion.
    ''' </summary>
    Private EnabledBackup() As Boolean

    Public Sub New(ByVal a_Manager As ClassSystemManager)
        ' この呼び出しは、Windowsフォーム デザイナで必要です。
        ' InitializeComponent() 呼び出しの前に必要なロジックを追加します
        ModuleFormTool.AutoScaleModeSetting(Me)
        Me.InitializeComponent()

        ' 標準フォント設定（2002/11/11）
        Call ModuleFormTool.DefaultFontSetting(Me)

        ' Captions are assigned after InitializeComponent because the controls must already exist.
        InitResources()

        Me.SystemManager = a_Manager
        Me.RecordSetting = Me.SystemManager.GetRecordManager.GetSetting()
    End Sub

    Private Sub Form2354ReadCF_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the form drops the wait window and unhooks the completion handler, so a read
        ' that ends later no longer calls back into this form.
        If frmWait IsNot Nothing Then frmWait.Dispose() : frmWait = Nothing
        If cls2354Bin IsNot Nothing Then RemoveHandler cls2354Bin.JobCompleted, AddressOf Event_JobCompleted : cls2354Bin = Nothing
    End Sub

    Private Sub Form2354ReadCF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Setting = Me.SystemManager.Data2354Read

        With Me.Setting
            Me.txtReadFolder.Text = .RecFolder
            Me.chkOption.Checked = .OptionEnabled
            Me.chkAutoView.Checked = .fAutoView
            Me.DateTimePickerStart.Value = .StartDate
            Me.DateTimePickerStop.Value = .StopDate
            ' Splits the stored path into the two boxes, for example "C:\data\site1.hrp" gives the
            ' folder "C:\data". If the path cannot be parsed, both boxes are left empty.
            Try
                Me.txtHrpFile.Text = Module2354Bin.RemoveExtention(System.IO.Path.GetFileName(.HrpFile))
                Me.txtHrpPath.Text = System.IO.Path.GetDirectoryName(.HrpFile)
            Catch ex As Exception
                Me.txtHrpFile.Text = ""
                Me.txtHrpPath.Text = ""
            End Try
        End With
    End Sub

    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Dim msg As String = ""

        ' The file name and the read folder are both required. An empty save folder is allowed,
        ' and Path.Combine then yields a bare file name.
        If Me.txtHrpFile.Text = "" OrElse Me.txtReadFolder.Text = "" Then
            msg = String.Format(My.Resources.Form2354ReadCF_Res.Res_StartError1, Me.lblRead.Text, Me.lblSave.Text) & vbCrLf & vbCrLf & My.Resources.Form2354ReadCF_Res.Res_StartError2
            MsgBox(msg, MsgBoxStyle.Exclamation)
            Return
        End If

        If Me.chkOption.Checked = True Then
            Dim dtStop As Date = Me.DateTimePickerStop.Value
            ' The one second of slack lets the start time be up to one second after the stop time.
            ' For example, start 10:00:00.5 and stop 10:00:00 gives a limit of 10:00:01, so the
            ' check passes.
            dtStop = dtStop.AddSeconds(1) ' 1秒加算する
            If Me.DateTimePickerStart.Value > dtStop Then
                msg = My.Resources.Form2354ReadCF_Res.Res_StartError3 & vbCrLf & vbCrLf & My.Resources.Form2354ReadCF_Res.Res_StartError2
                MsgBox(msg, MsgBoxStyle.Exclamation)
                Return
            End If
        End If

        ' The name box holds the name without an extension, so ".hrp" is added here and again in
        ' SaveDisplaySetting and OpenHrpFile.
        Dim hrpfname As String = System.IO.Path.Combine(Me.txtHrpPath.Text, Me.txtHrpFile.Text & ".hrp")
        If System.IO.File.Exists(hrpfname) Then
            msg = String.Format(My.Resources.Form2354ReadCF_Res.Res_FileExist1, Me.txtHrpFile.Text & ".hrp")
            ' No is the default button. Any answer other than Yes shows a notice and cancels the
            ' run, leaving the existing file untouched.
            If MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Exclamation) <> MsgBoxResult.Yes Then
                MsgBox(My.Resources.Form2354ReadCF_Res.Res_FileExistError, MsgBoxStyle.OkOnly)
                Return
            End If
        End If

        ' Settings are saved before the reader is built or updated, so it works on the values now
        ' shown. An existing reader gets a clone rather than the shared object.
        Call Me.SaveDisplaySetting()

        If Me.cls2354Bin Is Nothing Then
            Me.cls2354Bin = New Class2354bin(Me.Setting, Me.SystemManager)
        Else
            Me.cls2354Bin.Setting = Me.Setting.Clone
        End If

        ' Starts as an empty array. PreCheck fills it with the modules found in the data, or
        ' returns False with the reason in msg.
        Dim freearray(-1) As ClassHrpFile.ClassModuleInfo
        If Not Me.cls2354Bin.PreCheck(msg, freearray) Then
            MsgBox(msg, MsgBoxStyle.Exclamation)
            Return
        Else
            ' Both module checks only warn. Answering Yes continues the run anyway.
            If Not Me.Check2343(freearray) Then
                msg = My.Resources.Form2354ReadCF_Res.Res_2343Info1 & vbCrLf & vbCrLf & My.Resources.Form2354ReadCF_Res.Res_2343Info2 & vbCrLf & vbCrLf & My.Resources.Form2354ReadCF_Res.Res_2343Info3 & vbCrLf & vbCrLf & My.Resources.Form2354ReadCF_Res.Res_2343Info4
                If MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = MsgBoxResult.No Then
                    Return
                End If
            End If
            If Not Me.CheckModuleList(freearray) Then
                msg = My.Resources.Form2354ReadCF_Res.Res_ModuleList1 & vbCrLf & vbCrLf & My.Resources.Form2354ReadCF_Res.Res_ModuleList2 & vbCrLf & vbCrLf & My.Resources.Form2354ReadCF_Res.Res_ModuleList3
                If MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = MsgBoxResult.No Then
                    Return
                End If
            End If
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' 待ち状態画面表示
        Me.frmWait = New FormWait
        With Me.frmWait
            .ProgressStyle = ProgressBarStyle.Continuous
            .Waitms = 1000
            .Message = My.Resources.Form2354ReadCF_Res.Res_WaitMsg
            .Show()
        End With

        ' Attached immediately before the start and removed inside the handler, so repeated runs
        ' do not stack handlers.
        AddHandler Me.cls2354Bin.JobCompleted, AddressOf Me.Event_JobCompleted
        ModuleFormTool.ControlEnabled(Me, False, Me.EnabledBackup)
        Me.cls2354Bin.StartDataRead()
    End Sub

    ''' <summary>
    ''' Runs when Class2354bin reports the end of a read. result is True on success, and strErr
    ''' carries the error text on failure.
    ''' </summary>
    Private Sub Event_JobCompleted(ByVal result As Boolean, ByVal strErr As String)
        RemoveHandler Me.cls2354Bin.JobCompleted, AddressOf Event_JobCompleted

        If frmWait IsNot Nothing Then frmWait.Dispose() : frmWait = Nothing

        Dim msg As String = ""
        If result Then
            If Me.chkAutoView.Checked = True Then
                ' With auto-view on, the viewer is opened and the success message is skipped. A
                ' failure always shows the error text.
                Me.OpenHrpFile()
                msg = ""
            Else
                msg = My.Resources.Form2354ReadCF_Res.Res_JobCompleted
            End If
        Else
            msg = My.Resources.Form2354ReadCF_Res.Res_JobCompletedError & vbCrLf & vbCrLf & strErr
        End If

        If msg <> "" Then
            MsgBox(msg, MsgBoxStyle.Information)
        End If

        ' Stores the setting used for this run so that the next opening of the form starts from
        ' these values.
        Me.SystemManager.Data2354Read = Me.Setting
        Me.cls2354Bin = Nothing
        ' Restores the control states recorded in EnabledBackup when the run started.
        ModuleFormTool.ControlEnabled(Me, True, Me.EnabledBackup)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    '2343の前提チェック
    Private Function Check2343(ByVal minfo() As ClassHrpFile.ClassModuleInfo) As Boolean
        Dim mods2343 As Boolean = False
        Dim mods2343OK As Boolean = True
        For i As Integer = 0 To minfo.Length - 1
            If minfo(i).ModuleType = 12 Then
                mods2343 = True
                Dim comid As Integer = minfo(i).ComID
                Dim modid As Integer = minfo(i).ModuleID
                Dim fexist As Boolean = False
                For Each mmod As ClassMeasModule In Me.SystemManager.GetAllMeasModule()
                    If mmod.ComID = comid And mmod.ModuleID = modid Then
                        fexist = True
                        Exit For
                    End If
                Next
                If fexist = False Then
                    mods2343OK = False
                    Exit For
                End If
            End If
        Next

        If mods2343 = False Then
            Return True
        Else
            If mods2343OK = True Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Each module in the data must be found by GetMeasModule and must have the same RecMemberCount
    ''' as that module. An empty array returns True.
    ''' </summary>
    Private Function CheckModuleList(ByVal minfo() As ClassHrpFile.ClassModuleInfo) As Boolean
        For i As Integer = 0 To minfo.Length - 1
            Dim mmod As ClassMeasModule = Me.SystemManager.GetMeasModule(minfo(i).ComID, minfo(i).ModuleID)
            If mmod Is Nothing Then Return False
            If minfo(i).RecMemberCount <> mmod.RecMemberCount Then Return False
        Next
        Return True
    End Function

    Private Sub SaveDisplaySetting()
        With Me.Setting
            .RecFolder = Me.txtReadFolder.Text
            .OptionEnabled = Me.chkOption.Checked
            .fAutoView = Me.chkAutoView.Checked
            ' The stored date range changes only while the option is on. When it is off, the
            ' previous range is kept.
            If .OptionEnabled = True Then
                .StartDate = Me.DateTimePickerStart.Value
                .StopDate = Me.DateTimePickerStop.Value
            End If
            ' Path.Combine throws on invalid path characters, and then an empty HrpFile is stored.
            Try
                .HrpFile = System.IO.Path.Combine(Me.txtHrpPath.Text, Me.txtHrpFile.Text & ".hrp")
            Catch ex As Exception
                .HrpFile = ""
            End Try
        End With
    End Sub

    '読み込み元フォルダの参照
    Private Sub btnRefRead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefRead.Click
        Dim d As New System.Windows.Forms.FolderBrowserDialog
        d.SelectedPath = Me.txtReadFolder.Text
        ' Only existing folders can be chosen.
        d.ShowNewFolderButton = False
        d.Description = My.Resources.Form2354ReadCF_Res.Res_Read1 & vbCrLf & My.Resources.Form2354ReadCF_Res.Res_Read2 & vbCrLf & My.Resources.Form2354ReadCF_Res.Res_Read3
        If d.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.txtReadFolder.Text = d.SelectedPath
            ' A new folder turns the range option off, which also disables the range controls
            ' through chkOption_CheckedChanged.
            Me.chkOption.Checked = False
        End If
        d.Dispose()
    End Sub

    '保存ファイル名の参照
    Private Sub btnRefSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefSave.Click
        ' Kept so that the boxes can be restored if the chosen name is rejected.
        Dim beforeFname As String = Me.txtHrpFile.Text
        Dim beforePath As String = Me.txtHrpPath.Text
        Dim d As New System.Windows.Forms.OpenFileDialog
        d.Filter = My.Resources.Form2354ReadCF_Res.Res_Filter
        d.ShowHelp = False
        d.Title = My.Resources.Form2354ReadCF_Res.Res_RefSaveTitle
        d.Multiselect = False
        ' The save target does not have to exist yet, so any new name can be typed.
        d.CheckFileExists = False
        d.DefaultExt = "hrp"
        If beforeFname <> "" Then
            d.InitialDirectory = Me.txtHrpPath.Text
        End If
        If beforePath <> "" Then
            d.FileName = Me.txtHrpFile.Text
        End If
        If d.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim result As Boolean = False
            Try
                ' The name part is tested against the invalid file name characters and the whole
                ' path against the invalid path characters. An exception counts as a rejection,
                ' which restores the old values and shows a warning.
                If InvalidFileNameCharExists(IO.Path.GetFileName(d.FileName)) = False _
                        And InvalidPathNameCharExists(d.FileName) = False Then
                    Me.txtHrpFile.Text = Module2354Bin.RemoveExtention(System.IO.Path.GetFileName(d.FileName))
                    Me.txtHrpPath.Text = System.IO.Path.GetDirectoryName(d.FileName)
                    result = True
                End If
            Catch ex As Exception
            End Try
            If result = False Then
                Me.txtHrpPath.Text = beforePath
                Me.txtHrpFile.Text = beforeFname
                Dim msg As String = My.Resources.Form2354ReadCF_Res.Res_RefSaveError
                MsgBox(msg, MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub


    ''' <summary>
    ''' ファイル名に使用不正な文字が含まれているかいなか
    ''' </summary>
    ''' <param name="fname"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InvalidFileNameCharExists(ByVal fname As String) As Boolean
        ' IndexOfAny returns -1 when none of the characters occur, so any index of 0 or more means
        ' at least one invalid character.
        Dim ichr() As Char = IO.Path.GetInvalidFileNameChars()
        If fname.IndexOfAny(ichr) >= 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' パス名に使用不正な文字が含まれているかいなか
    ''' </summary>
    ''' <param name="pathbame"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InvalidPathNameCharExists(ByVal pathbame As String) As Boolean
        ' Same test as InvalidFileNameCharExists, but uses the smaller set of characters that are
        ' invalid anywhere in a path.
        Dim ichr() As Char = IO.Path.GetInvalidPathChars()
        If pathbame.IndexOfAny(ichr) >= 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub chkOption_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOption.CheckedChanged
        Dim f As Boolean = Me.chkOption.Checked
        ' Enables or disables every other control in the range group to match the checkbox, so the
        ' date pickers are usable only while the option is on.
        For Each c As System.Windows.Forms.Control In Me.GroupOption.Controls
            If Not c.Equals(Me.chkOption) Then c.Enabled = f
        Next
    End Sub

    Private Sub btnReadDataRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadDataRange.Click
        Dim msg As String = ""
        Dim from As Integer, e1 As Integer

        If Me.txtReadFolder.Text <> "" Then
            ' Asks for the earliest and latest record times in the folder as integers, and
            ' converts them with H2300.ToDate to fill the pickers.
            If Module2354Bin.Get2354RecordRange(Me.txtReadFolder.Text, from, e1, msg) = True Then
                'SmartSite形式にする
                Me.DateTimePickerStart.Value = H2300.ToDate(from)
                Me.DateTimePickerStop.Value = H2300.ToDate(e1)
                Return
            End If
        End If

        ' Reached when the folder box is empty or the range lookup fails. In the lookup case, the
        ' reason returned in msg is appended.
        msg = My.Resources.Form2354ReadCF_Res.Res_ReadDataRangeError1 & vbCrLf & My.Resources.Form2354ReadCF_Res.Res_ReadDataRangeError2 & vbCrLf & vbCrLf & msg
        MsgBox(msg, MsgBoxStyle.Exclamation)
    End Sub

    Private Sub btnViewer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnViewer.Click
        Me.OpenHrpFile()
    End Sub

    ''' <summary>
    ''' Opens the current .hrp file in the viewer. It is used both by the viewer button and by
    ''' auto-view after a successful read.
    ''' </summary>
    Private Sub OpenHrpFile()
        Dim msg As String

        Dim hrpfname As String = System.IO.Path.Combine(Me.txtHrpPath.Text, Me.txtHrpFile.Text) & ".hrp"
        ' A missing file only shows an information message, so no viewer is started.
        If System.IO.File.Exists(hrpfname) = False Then
            msg = My.Resources.Form2354ReadCF_Res.Res_OpenHrpFileError1 & vbCrLf & String.Format(My.Resources.Form2354ReadCF_Res.Res_OpenHrpFileError2, Me.lblSave.Text)
            MsgBox(msg, MsgBoxStyle.Information)
            Return
        End If

        Const PROGRAM_NAME As String = "SmartSiteViewer.exe"
        ' Both the program path and the file path are quoted so that spaces survive. The result
        ' looks like "…\SmartSiteViewer.exe" "D:\out\a b.hrp".
        Dim ex As String = """" & System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, PROGRAM_NAME) & """"
        ex &= " """ & hrpfname & """"
        Try
            ' Wait is False, so the call returns right after starting the viewer. A launch failure
            ' is shown as a warning.
            Shell(ex, AppWinStyle.NormalFocus, False, -1)
        Catch ex2 As Exception
            MsgBox(ex2.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

#Region "DLL外対策（リソース初期化）"
    '--------------------------------------------------------------------------------
    '	機能：リソースの初期化を行う
    '	引数：なし
    '	戻値：なし
    '--------------------------------------------------------------------------------
    Private Sub InitResources()
        ' Sets every caption from the resource table. Both browse buttons use the same Res_RefRead
        ' text.
        Label1.Text = My.Resources.Form2354ReadCF_Res.Res_Head1
        lblRead.Text = My.Resources.Form2354ReadCF_Res.Res_Read
        lblSave.Text = My.Resources.Form2354ReadCF_Res.Res_Save
        Label2.Text = My.Resources.Form2354ReadCF_Res.Res_Folder
        btnRefRead.Text = My.Resources.Form2354ReadCF_Res.Res_RefRead
        btnRefSave.Text = My.Resources.Form2354ReadCF_Res.Res_RefRead
        btnStart.Text = My.Resources.Form2354ReadCF_Res.Res_Start
        btnEnd.Text = My.Resources.Form2354ReadCF_Res.Res_End
        Label3.Text = My.Resources.Form2354ReadCF_Res.Res_Parenthesis2
        GroupOption.Text = My.Resources.Form2354ReadCF_Res.Res_ReadRange
        btnReadDataRange.Text = My.Resources.Form2354ReadCF_Res.Res_ReadDataRange
        lblRange2.Text = My.Resources.Form2354ReadCF_Res.Res_Tilde
        lblInfo.Text = My.Resources.Form2354ReadCF_Res.Res_Info1
        lblRange.Text = My.Resources.Form2354ReadCF_Res.Res_Range
        chkOption.Text = My.Resources.Form2354ReadCF_Res.Res_Option
        GroupRead.Text = My.Resources.Form2354ReadCF_Res.Res_ReadSet
        lblReadFolderNotice.Text = My.Resources.Form2354ReadCF_Res.Res_ReadFolderNotice1 & vbCrLf & My.Resources.Form2354ReadCF_Res.Res_ReadFolderNotice2
        GroupSave.Text = My.Resources.Form2354ReadCF_Res.Res_SaveSet
        btnViewer.Text = My.Resources.Form2354ReadCF_Res.Res_Viewer
        chkAutoView.Text = My.Resources.Form2354ReadCF_Res.Res_AutoView
        Text = My.Resources.Form2354ReadCF_Res.Res_Conv
        ' Both pickers use the same custom format, so the start and stop values appear in one
        ' layout.
        DateTimePickerStart.CustomFormat = ModuleString.getDateFormat(True, True, True, False, "", True)
        DateTimePickerStop.CustomFormat = ModuleString.getDateFormat(True, True, True, False, "", True)
    End Sub
#End Region

End Class
