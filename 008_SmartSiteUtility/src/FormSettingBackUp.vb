' Dialog that either backs up module settings to a folder or restores them from one, with the mode
' fixed by the constructor flag and kept in SelectedFunc. In restore mode, CheckModSettings scans
' the chosen folder for subfolders that contain a ModuleSettings directory and fills ModListBox
' with their names, and SetBackUpInfo then preselects the entry recorded in that folder's backup
' info. OK dispatches to BackUPSettings or RestorSettings, which build an array of names and pass
' it to SystemManager.BackUpList. The dialog closes and sets ResultOK only when that call
' succeeds; the public properties let the caller read the choices afterwards.
Imports System.IO
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib

Public Class FormSettingBackUp

    Private SystemManager As ClassSystemManager
    ''' <summary>
    ''' True means restore and False means backup; the value is also passed on to BackUpList.
    ''' </summary>
    Private SelectedFunc As Boolean '選択された機能が復元か保存か示す
    ''' <summary>
    ''' Field shared by CheckModSettings, which fills it, and by restore-all, which sends all of it;
    ''' the functions below declare a local of the same name, so the field is reached as Me.ModList.
    ''' </summary>
    Private ModList As New List(Of String) '復元用：モジュール設定ディレクトリに存在するディレクトリ名の一覧 
    Public Sub New(ByVal fMode As Boolean, ByVal Manager As ClassSystemManager)
        AutoScaleModeSetting(Me)
        InitializeComponent()
        DefaultFontSetting(Me)

        SystemManager = Manager

        RadioBackUpOne.Checked = True
        RadioBackUpAll.Checked = False
        TextRef.Text = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

        ' Restore mode scans My Documents right away, so the list box is filled before the user
        ' picks a folder.
        If fMode = True Then
            InitResourcesRestore()
            CheckModSettings(TextRef.Text)
        Else
            InitResourcesBackUp()
        End If

        SelectedFunc = fMode

    End Sub

    Private Sub ButCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Failure leaves the dialog open so the user can change the folder or method and try again.
    ''' </summary>
    Private Sub ButOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButOK.Click
        Dim fTrue As Boolean
        If SelectedFunc Then
            fTrue = RestorSettings()
        Else
            fTrue = BackUPSettings()
        End If

        If fTrue Then
            ResultOK = fTrue
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Cancelling the folder dialog returns the old path unchanged; in restore mode a new path is
    ''' kept only when its directory listing succeeds.
    ''' </summary>
    Private Sub ButRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButRef.Click
        Dim FilePath As String

        FilePath = GetFolderName(TextRef.Text)
        If SelectedFunc Then
            If CheckModSettings(FilePath) Then
                TextRef.Text = FilePath
            End If
        Else
            TextRef.Text = FilePath
        End If
    End Sub

    ''' <summary>
    ''' The two handlers keep the radio buttons exclusive; the module list is usable only for the
    ''' single choice.
    ''' </summary>
    Private Sub RadioBackUpOne_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioBackUpOne.CheckedChanged
        If RadioBackUpOne.Checked Then
            RadioBackUpAll.Checked = False
            ModListBox.Enabled = True
        End If
    End Sub

    Private Sub RadioBackUpAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioBackUpAll.CheckedChanged

        If RadioBackUpAll.Checked Then
            RadioBackUpOne.Checked = False
            ModListBox.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Single backup sends just the current configuration name and all sends the full configuration
    ''' list. Leaving by Exit Function returns False, so the dialog stays open.
    ''' </summary>
    Private Function BackUPSettings() As Boolean

        Dim ModList() As String
        If RadioBackUpOne.Checked Then

            ReDim ModList(0)
            ModList(0) = SystemManager.GetConfigurationName

        Else
            ModList = SystemManager.GetConfigurationList
        End If

        ' Covers an empty list and a single entry whose configuration name is Nothing.
        If ModList.Length = 0 OrElse ModList(0) Is Nothing Then
            MsgBox(Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_BackUpNotFound)
            Exit Function
        End If

        If SystemManager.BackUpList(ModList, TextRef.Text, SelectedFunc, True) Then
            'バックアップ開始
            MsgBox(Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_BackUpComplete)
            Return True
        Else
            'バックアップコピー失敗
            MsgBox(Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_BackUpIncomplete)
        End If

    End Function
    ''' <summary>
    ''' Single restore takes the name selected in ModListBox, and all takes every name found by the
    ''' last folder scan.
    ''' </summary>
    Private Function RestorSettings() As Boolean

        Dim ModList() As String

        If RadioBackUpOne.Checked Then
            ReDim ModList(0)
            ModList(0) = ModListBox.SelectedItem
        Else
            ModList = Me.ModList.ToArray
        End If

        ' Nothing is selected in an empty list box, so this also catches a folder that had no
        ' module settings.
        If ModList.Length = 0 OrElse ModList(0) Is Nothing Then
            MsgBox(Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_BackUpNotFound)
            Exit Function
        End If

        ' The result is stored in fActive so the caller can read it. Any nonzero value counts as
        ' success, but the completion message appears only when the value is exactly 1.
        fActive = SystemManager.BackUpList(ModList, TextRef.Text, SelectedFunc, True)
        If fActive Then
            If fActive = 1 Then
                'バックアップ開始
                MsgBox(Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_RestoreComplete)
            End If
            Return True
        Else
            'バックアップコピー失敗
            MsgBox(Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_RestoreIncomplete)
            Return False
        End If

    End Function
    ''' <summary>
    ''' Returns Root when the dialog is cancelled, so callers can treat the result as a path in all
    ''' cases.
    ''' </summary>
    Private Function GetFolderName(ByVal Root As String) As String
        Dim fDlg As New FolderBrowserDialog
        Dim FolderName As String = ""

        fDlg.Description = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_RestoreSelectFolder
        fDlg.SelectedPath = Root

        If fDlg.ShowDialog = DialogResult.OK Then
            'フォルダを選択する
            FolderName = fDlg.SelectedPath
        Else
            FolderName = Root
        End If

        fDlg.Dispose()

        Return FolderName
    End Function
    ''' <summary>
    ''' Returns False only when the folder cannot be listed. The lists are cleared after a
    ''' successful listing, so a failed scan keeps the previous entries, while a folder with no
    ''' matches returns True with an empty list.
    ''' </summary>
    Private Function CheckModSettings(ByVal FolderPath As String) As Boolean

        '指定されたディレクトリにModuleSettingsが存在するかどうか調べる
        '存在する場合選択モジュールコンボボックスへの追加処理も兼ねる
        Dim FolderInfo() As String

        Try
            FolderInfo = IO.Directory.GetDirectories(FolderPath, "*", SearchOption.TopDirectoryOnly)

        Catch ex As Exception
            MsgBox(FolderPath & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try

        'Listの初期化
        ModList.Clear()
        ModListBox.Items.Clear()

        For i = 0 To FolderInfo.GetUpperBound(0)
            ' For example, C:\Docs\A\ModuleSettings existing makes Dir return "A", the folder's
            ' own name, which is added to the list.
            If IO.Directory.Exists(FolderInfo(i) & "\" & "ModuleSettings") Then
                '存在する場合、モジュール情報設定を示すディレクトリは存在する
                ModList.Add(Dir(FolderInfo(i), FileAttribute.Directory))
            End If
        Next


        '処理された中身をコンボボックスに転送する
        For i = 0 To ModList.Count - 1
            ModListBox.Items.Add(ModList(i))
        Next

        If ModListBox.Items.Count = 0 Then
            'Not Find
            Return True
        Else
            ' Backup info is looked up only when at least one module folder was found, which keeps
            ' the index-0 fallback valid.
            SetBackUpInfo(FolderPath)
            Return True
        End If

    End Function
    ''' <summary>
    ''' SelectedIndex is set on each pass so that ModListBox.Text reflects entry i for the
    ''' comparison with ListName.
    ''' </summary>
    Private Sub SetBackUpInfo(ByVal FolderPath As String)
        Dim Info As ModuleAppSetting.ClassBackUpInfo = ModuleAppSetting.GetBackUpInfo(FolderPath)

        If Info IsNot Nothing Then
            Label2.Text = Info.BackUpDate
            For i = 0 To ModListBox.Items.Count - 1
                ModListBox.SelectedIndex = i
                If ModListBox.Text = Info.ListName Then
                    ModListBox.SelectedIndex = i
                    Exit Sub
                End If
            Next
        End If

        ' Reached when no info exists or no entry matches ListName, so a date read just before is
        ' replaced by "Unknown".
        Label2.Text = "Unknown"
        ModListBox.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Result of the last restore call. It stays 0 in backup mode.
    ''' </summary>
    Public Property fActive() As Integer = 0

    Public ReadOnly Property RadioOneInfo() As Boolean
        Get
            Return RadioBackUpOne.Checked
        End Get
    End Property

    Public ReadOnly Property ModListBoxInfo() As String
        Get
            Return ModListBox.Text
        End Get
    End Property

    Public ReadOnly Property RefPath() As String
        Get
            Return TextRef.Text
        End Get
    End Property

    ''' <summary>
    ''' Set True only after a successful backup or restore, just before the dialog closes.
    ''' </summary>
    Friend ResultOK As Boolean = False

#Region "Resources"
    Private Sub InitResourcesRestore()
        Me.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_RestoreFunc
        LabelRestor.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_RestoreDestination
        MethodBox.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_RestoreMethod
        RadioBackUpOne.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_RestoreOne
        RadioBackUpAll.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_RestoreAll

        ' BackUPInfo is hidden here because restore shows the backup date in Label2 instead.
        Label2.Text = "Unknown"
        BackUPInfo.Visible = False

        InitResource()
    End Sub

    Private Sub InitResourcesBackUp()
        Me.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_BackUpFunc
        LabelRestor.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_BackUpDestination
        MethodBox.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_BackUpMethod
        RadioBackUpOne.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_BackUpOne
        RadioBackUpAll.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_BackUpAll
        BackUPInfo.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_BackUpLabel

        ' Backup mode hides the module list and the date label, then moves the second radio button
        ' and the buttons up and shrinks the form to close the gap.
        RadioBackUpAll.Location = New Point(16, 57)
        MethodBox.Size = New Size(574, 92)

        ButOK.Location = New Point(413, 225)
        ButCancel.Location = New Point(498, 225)
        Me.Size = New Size(627, 298)
        ModListBox.Visible = False
        Label2.Visible = False

        InitResource()
    End Sub
    ''' <summary>
    ''' Button captions shared by both modes.
    ''' </summary>
    Private Sub InitResource()
        ButOK.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_ButOK
        ButCancel.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_ButCancel
        ButRef.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_ButRef
    End Sub

#End Region

End Class
