' Lets the user write a selected 2354 module's configuration to a ready removable drive and shows
' how many days of recording would fit there. On load, the module combo is filled first, either
' with every registered MODULE_2354 module or with the single module passed in, and then the drive
' combo with free space in MiB. CMList, FileSizeList and SetFileSizeList are indexed by
' cbo2354.SelectedIndex, and Available by cboDrive.SelectedIndex, so items and list entries must
' be added in the same order. A selection change in either combo recomputes the capacity, and Save
' is enabled only when at least two days fit.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib

Class Form2354WriteConfigToCF

#Region "Private Member"
    ''' <summary>
    ''' Modules in the same order as the cbo2354 items; FileSizeList and SetFileSizeList hold one
    ''' value per entry at the same index.
    ''' </summary>
    Private CMList As New List(Of ClassComModule)
    Private fListALL As Boolean

    ''' <summary>
    ''' Free space of each listed drive in MiB, at the same index as its cboDrive item.
    ''' </summary>
    Private Available As New List(Of ULong)
    Private FileSizeList As New List(Of ULong)
    Private SetFileSizeList As New List(Of ULong)

#End Region

#Region "Construct/Destruct"
    ''' <summary>
    ''' When a_fListAll is False, the passed module becomes the only CMList entry here; when True,
    ''' Make2354List fills the list at load.
    ''' </summary>
    Public Sub New(ByVal a_fListAll As Boolean, Optional ByVal a_ComModule As ClassComModule = Nothing)
        ModuleFormTool.AutoScaleModeSetting(Me)
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ModuleFormTool.DefaultFontSetting(Me)

        InitResources()

        fListALL = a_fListAll
        If fListALL = False Then
            CMList.Add(a_ComModule) '一つのCMだけでリストを作成
        End If

    End Sub

    Private Sub Form2354WriteConfigToCF_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        cboDrive.Items.Clear()
        cbo2354.Items.Clear()
        Available.Clear()
        FileSizeList.Clear()
        SetFileSizeList.Clear()

        ' Mono raises Disposed again from a nested Dispose (.NET returns at once), so it is called only once.
        If Not IsDisposed Then MyBase.Dispose()
    End Sub
#End Region


    Private Sub Form2354WriteConfigToCF_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Make2354List()
        MakeDriveList()
    End Sub
    
    ''' <summary>
    ''' Setting SelectedIndex fires cbo2354_SelectedValueChanged before MakeDriveList runs, so
    ''' Available is still empty and CalcRecordCapacity returns 0; the capacity message shows until
    ''' a drive gets selected.
    ''' </summary>
    Private Function Make2354List() As Boolean
        ' COM Module登録してある２３５４を一覧に出す
        If fListALL Then
            '表示されるのは登録している２３５４すべて
            Dim CMs As ClassComModule() = SysMain.GetCurrentSystemManager.GetAllComModule()
            For Each CM As ClassComModule In CMs
                If CM.ModuleType = MODULE_2354 Then
                    cbo2354.Items.Add("COM ID: " & CM.ComID.ToString & " (" & CM.ModuleComment & ")")
                    CMList.Add(CM)
                End If
            Next
        Else
            '表示されるのはユーザーが選んだ２３５４１台のみ
            cbo2354.Items.Add("COM ID: " & CMList(0).ComID.ToString & " (" & CMList(0).ModuleComment & ")")
        End If

        For i As Integer = 0 To CMList.Count - 1
            ' Every entry is cast to Class2354. When listing all units, only MODULE_2354
            ' modules are added.
            Dim FileSize As ULong = CType(CMList(i), Class2354).GetFileSizeOfOneDay(True, CType(CMList(i), Class2354).Get2354RecordSetting.CsvSave, -1, -1)
            ' Daily file size for unit i, stored at index i to stay parallel with CMList.
            FileSizeList.Add(FileSize)

            Dim SetFileSize As ULong = CType(CMList(i), Class2354).CalsSettingFileSize()
            SetFileSizeList.Add(SetFileSize)
        Next

        If cbo2354.Items.Count > 0 Then
            cbo2354.SelectedIndex = 0
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the drive list from scratch. If enumeration throws, both the combo and Available
    ''' are cleared so they stay the same length. Returns False after a message when no ready
    ''' removable drive is found.
    ''' </summary>
    Private Function MakeDriveList() As Boolean
        Available.Clear()
        cboDrive.Items.Clear()

        Try
            For Each drive As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives()
                If drive.IsReady AndAlso drive.DriveType = IO.DriveType.Removable Then
                    cboDrive.Items.Add(drive.Name & " (" & drive.VolumeLabel & ")")
                    ' Integer division by 1,048,576 gives whole MiB, e.g. 3,500,000,000 bytes
                    ' becomes 3337.
                    Dim FreeSpace As ULong = drive.AvailableFreeSpace \ &H100000
                    Available.Add(FreeSpace)
                End If
            Next drive

            If cboDrive.Items.Count > 0 Then
                ' Selecting a drive fires cboDrive_SelectedValueChanged, which refreshes the
                ' free-space label and the capacity.
                cboDrive.SelectedIndex = 0
            End If
        Catch ex As Exception
            cboDrive.Items.Clear()
            Available.Clear()
        End Try

        ' Called directly as well, because when no drive is listed no selection event fires to
        ' clear the label.
        Update_lblAvailable()

        If cboDrive.Items.Count < 1 Then
            Dim sMsg As String = My.Resources.Form2354WriteConfigToCF_Res.Res_MakeDriveListError
            MsgBox(sMsg)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Matches the drive name case-insensitively and only when the drive is ready. The free space
    ''' is returned in MiB, like Available.
    ''' </summary>
    Private Function CheckDriveExist(ByVal strDrive As String, ByRef AvailableFreeSpace As ULong) As Boolean
        Dim Exist As Boolean = False
        Try
            For Each drive As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives()
                With drive
                    If .Name.Equals(strDrive, StringComparison.CurrentCultureIgnoreCase) AndAlso .IsReady Then
                        '準備OK
                        Exist = True
                        AvailableFreeSpace = drive.AvailableFreeSpace \ &H100000
                        Exit For
                    End If
                End With
            Next drive
        Catch ex As Exception
            AvailableFreeSpace = 0
            Return False
        End Try

        Return Exist
    End Function

    ''' <summary>
    ''' Takes the text before the first space, e.g. "E:\ (CARD)" gives "E:\". Text with no space
    ''' gives "".
    ''' </summary>
    Private Function GetDriveLetter(ByVal a_drive_letter As String) As String
        'リストではドライブレターの後にドライブ名がついているので、順番にスペースで区切った上でtokenにしてから
        'textの最初のtokenを取り出しておく
        Dim token() As String = Split(a_drive_letter, " ")
        Dim Drive As String
        If token.Length < 2 Then
            Drive = ""
        Else
            Drive = token(0)
        End If
        Return Drive
    End Function

    Private EnabledStates() As Boolean
    ''' <summary>
    ''' Passing False saves each top-level control's Enabled state by index and then disables it.
    ''' Passing True restores those states, so calls must pair False then True, and the control
    ''' count must not change in between.
    ''' </summary>
    Private Sub ControlEnabled(ByVal b As Boolean)
        Me.SuspendLayout()
        If b = False Then

            ReDim EnabledStates(CInt(Me.Controls.Count - 1))

            For i As Integer = 0 To EnabledStates.GetUpperBound(0)
                EnabledStates(i) = Me.Controls.Item(i).Enabled
                Me.Controls.Item(i).Enabled = False
            Next

        Else

            For i As Integer = 0 To EnabledStates.GetUpperBound(0)
                Me.Controls.Item(i).Enabled = EnabledStates(i)

            Next
            EnabledStates = Nothing

        End If
        Me.ResumeLayout()
    End Sub

    Private Sub btnReflesh_Click(sender As Object, e As EventArgs) Handles btnReflesh.Click
        ControlEnabled(False)

        MakeDriveList()

        ControlEnabled(True)

        ' Runs after ControlEnabled(True) because the restore puts back btnSave's earlier Enabled
        ' state, which may no longer match the newly listed drives.
        CheckCFCapacity()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If cboDrive.SelectedIndex < 0 Then
            Exit Sub
        End If

        ControlEnabled(False)

        Dim sMessage As String = ""
        Dim strDrive As String = GetDriveLetter(cboDrive.SelectedItem.ToString)
        Dim AvailableFreeSpace As ULong

        ' The drive is checked again because the card may have been removed since the list was
        ' built. On failure the list is rebuilt.
        If CheckDriveExist(strDrive, AvailableFreeSpace) = False Then
            '選択されたドライブの存在をもう一度チェック
            sMessage = My.Resources.Form2354WriteConfigToCF_Res.Res_SaveError1 & vbCrLf & My.Resources.Form2354WriteConfigToCF_Res.Res_SaveError2
            MsgBox(sMessage)
            MakeDriveList()
            GoTo CONTROL_ENABLE
        End If


        '２３５４ともう一度チェック
        Dim c2354 As Class2354 = CType(CMList(cbo2354.SelectedIndex), Class2354)


        If c2354.Check2354ConfigExist(strDrive) Then
            '書込み先ドライブに、選択された2354の設定ファイルの存在をチェック
            'コメント
            sMessage = My.Resources.Form2354WriteConfigToCF_Res.Res_2354ConfigExistWarning1 & vbCrLf & vbCrLf
            sMessage = sMessage & My.Resources.Form2354WriteConfigToCF_Res.Res_2354ConfigExistWarning2
            'ボタン
            If MsgBox(sMessage, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Yes Then
                MsgBox(My.Resources.Form2354WriteConfigToCF_Res.Res_2354ConfigExistError)
                GoTo CONTROL_ENABLE
            End If
        End If

        Cursor.Current = Cursors.WaitCursor

        sMessage = ""
        ' On failure, sMessage receives detail text, which is appended after the generic error.
        If c2354.Write2354ConfigToCF(strDrive, sMessage) = False Then
            sMessage = My.Resources.Form2354WriteConfigToCF_Res.Res_Write2354ConfigToCFError & vbCrLf & vbCrLf & sMessage
            MsgBox(sMessage, MsgBoxStyle.Exclamation)
        Else
            sMessage = String.Format(My.Resources.Form2354WriteConfigToCF_Res.Res_WriteSuccess, strDrive.ToString)
            MsgBox(sMessage, vbInformation)
        End If

        Cursor.Current = Cursors.Default

' Every path after the controls were disabled ends here, restores them and then recomputes the
' capacity so btnSave matches the current selection.
CONTROL_ENABLE:
        ControlEnabled(True)

        CheckCFCapacity()
    End Sub

    Private Sub Update_lblFileSize()
        Dim idx As Integer = cbo2354.SelectedIndex
        If idx < 0 Then
            lblFileSize.Text = ""
            Exit Sub
        End If

        Try
            ' The catch covers an index with no FileSizeList entry.
            lblFileSize.Text = Brilavel.SmartSite.MainObject.Module2354.Class2300MemoryModuleStatus.FileSizeToString(FileSizeList(idx))
        Catch ex As Exception
            lblFileSize.Text = ""
        End Try

    End Sub

    Private Sub Update_lblAvailable()
        If cboDrive.Items.Count < 1 Then
            lblAvailable.Text = ""
            Exit Sub
        End If

        Dim idx As Integer = cboDrive.SelectedIndex
        If idx < 0 Then
            lblAvailable.Text = ""
            Exit Sub
        End If

        Try
            ' Example: 3337 is shown as "3,337 MByte".
            lblAvailable.Text = Available(idx).ToString("#,##0") & " MByte"
        Catch ex As Exception
            lblAvailable.Text = ""
        End Try
    End Sub

    Private Sub cboDrive_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboDrive.SelectedValueChanged
        Update_lblAvailable()
        CheckCFCapacity()
    End Sub

    Private Sub cbo2354_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbo2354.SelectedValueChanged
        Update_lblFileSize()
        CheckCFCapacity()
    End Sub

    ''' <summary>
    ''' A FileSize below 1 covers both a failed calculation, which leaves it at 0, and a daily size
    ''' of zero. A capacity below 2 days disables Save. Otherwise Save is enabled only when at least
    ''' one drive is listed.
    ''' </summary>
    Private Sub CheckCFCapacity()
        Dim sMsg As String = ""

        Dim FileSize As ULong
        Dim capacity As ULong = CalcRecordCapacity(FileSize)

        If FileSize < 1 Then
            btnSave.Enabled = False
            lblCapa.Text = ""
            sMsg = My.Resources.Form2354WriteConfigToCF_Res.Res_CFCapacityError
            lblMsg.Text = sMsg
            Exit Sub
        End If

        Dim ctl As Class2354Record = CType(CMList.Item(cbo2354.SelectedIndex), Class2354).Get2354RecordSetting

        lblCapa.Text = capacity.ToString("#,##0") & My.Resources.Form2354WriteConfigToCF_Res.Res_Day

        If capacity < 2 Then
            btnSave.Enabled = False
            sMsg = sMsg & My.Resources.Form2354WriteConfigToCF_Res.Res_CFCapacityWarning1 & vbCrLf & vbCrLf & My.Resources.Form2354WriteConfigToCF_Res.Res_CFCapacityWarning2 & vbCrLf
        ElseIf cboDrive.Items.Count > 0 Then
            btnSave.Enabled = True
        End If

        lblMsg.Text = sMsg

    End Sub

    ''' <summary>
    ''' Returns 0 on any exception, such as an index of -1 when a combo has no selection. If the
    ''' exception comes after FileSize is assigned, FileSize stays nonzero, and CheckCFCapacity then
    ''' takes the capacity-below-2 path.
    ''' </summary>
    Private Function CalcRecordCapacity(ByRef FileSize As ULong) As ULong
        Try
            Dim Free As ULong = Available(cboDrive.SelectedIndex)
            FileSize = FileSizeList(cbo2354.SelectedIndex)
            Dim SetFileSize As ULong = SetFileSizeList(cbo2354.SelectedIndex)

            '必要空き容量（Byte) AlarmAreaSizeの計算にも必要 
            '空き容量 * 1024 * 1024 - 設定ファイルと波形ファイルの合計サイズ(Byte)
            Dim RequireSpace As ULong = Free * CULng(&H400) * &H400 - SetFileSize
            '警告記録回数を計算するようアラーム領域の計算を行う
            Dim AlarmAreaSize As ULong = CType(CMList(cbo2354.SelectedIndex), Class2354).GetAlarmAreaSize_B(RequireSpace, CType(CMList(cbo2354.SelectedIndex), Class2354).Get2354RecordSetting.AlarmAreaRate)

            'この地点で計算される保存可能な日数 
            Return Brilavel.SmartSite.MainObject.Module2354.Class2300MemoryModuleStatus.CalcRecordCpacity(Free, FileSize, SetFileSize, AlarmAreaSize)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Sets the form's texts from resources. The numbered lblMsg lines are replaced as soon as
    ''' CheckCFCapacity runs.
    ''' </summary>
    Private Sub InitResources()
        Label1.Text = My.Resources.Form2354WriteConfigToCF_Res.Res_Head1
        Label2.Text = My.Resources.Form2354WriteConfigToCF_Res.Res_Save2354
        Label3.Text = My.Resources.Form2354WriteConfigToCF_Res.Res_SaveDrive
        btnCancel.Text = My.Resources.Form2354WriteConfigToCF_Res.Res_Cancel
        btnSave.Text = My.Resources.Form2354WriteConfigToCF_Res.Res_Save
        btnReflesh.Text = My.Resources.Form2354WriteConfigToCF_Res.Res_Reflesh
        lblInfo2.Text = My.Resources.Form2354WriteConfigToCF_Res.Res_Info2
        lblCapa.Text = My.Resources.Form2354WriteConfigToCF_Res.Res_Day
        lblInfo3.Text = My.Resources.Form2354WriteConfigToCF_Res.Res_Info3
        lblMsg.Text = My.Resources.Form2354WriteConfigToCF_Res.Res_Msg1 & vbCrLf & "2" & vbCrLf & "3" & vbCrLf & "4" & vbCrLf & "5" & vbCrLf & "6"
        lblInfo1.Text = My.Resources.Form2354WriteConfigToCF_Res.Res_Info1
        Me.Text = My.Resources.Form2354WriteConfigToCF_Res.Res_Title
    End Sub
End Class
