' Lets the user combine module lists from other stored configurations into the current one, and
' holds a hidden export of module settings to a folder. The constructor fills ListView1 with every
' configuration except the current one, and each row starts unchecked. ItemChecked keeps the row
' text, the selected count and the Start button in step with the checks. The two select buttons
' only toggle the checks, so that handler does the bookkeeping. Start passes the checked names to
' SystemManager.ModuleListCombine and closes with OK only when it returns True. Double-clicking
' LabelNewName shows Button1, which writes the export files.
Partial Friend Class FormModuleListCombine
    Inherits System.Windows.Forms.Form
    Private SystemManager As Brilavel.SmartSite.MainObject.ClassSystemManager

    '--------------------------------------------------------------------------'
    '   内容　：コンストラクタ
    '--------------------------------------------------------------------------'
    Public Sub New(a_SystemManager As Brilavel.SmartSite.MainObject.ClassSystemManager)

        ' この呼び出しは Windows フォーム デザイナで必要です。
        Brilavel.SmartSite.Lib.ModuleFormTool.AutoScaleModeSetting(Me)                 'デフォルトフォントへの修正
        InitializeComponent()
        Brilavel.SmartSite.Lib.ModuleFormTool.DefaultFontSetting(Me)                 'デフォルトフォントへの修正
        Me.InitResources()
        Me.SystemManager = a_SystemManager

        With SystemManager
            '' コンフィギュレーション名
            Dim s_list As String() = .GetConfigurationList()

            Me.TextBox1.Visible = False
            ' This overrides the Res_NewName text that InitResources set just above, so
            ' InitResources must run before this line.
            Me.LabelNewName.Text = My.Resources.FormModuleListCombine_Res.Res_LabelInfo

            ' The upper bound is above zero only when there are at least two configurations, so
            ' with one configuration (normally just the current one) the list stays empty.
            If s_list.GetUpperBound(0) > 0 Then
                Dim basename As String = .GetConfigurationName      'ベースファイルリスト名　エクセル取込のコンフィグレーションはリストからの削除が必要
                For lcnt As Integer = 0 To s_list.GetUpperBound(0)
                    ' The comparison ignores case, so the current configuration is left out even
                    ' if its stored name differs only in case. Each row's first column holds the
                    ' do/don't label, and its subitem holds the configuration name that Start
                    ' reads later.
                    If String.Compare(basename, s_list(lcnt), True) <> 0 Then
                        ListView1.Items.Add(My.Resources.FormModuleListCombine_Res.Res_DoNot).SubItems.Add(s_list(lcnt))
                    End If
                Next lcnt
                ' A width of -2 is the ListView setting that sizes the column automatically.
                ListView1.Columns(1).Width = -2
            End If
        End With
        ' Start stays disabled until ListView1_ItemChecked counts at least one checked row.
        Me.ButtonStart.Enabled = False
    End Sub

    Private Sub FormModuleListCombine_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' When recording is active the Start button is hidden for good, so from here only End can
        ' close the form; combining is never offered.
        If SystemManager.IsRecording Then
            '記録のあるファイルを編集しようとしているので新しいファイルとして保存してくださいと注意を表示
            Me.ButtonStart.Visible = False
            MsgBox(My.Resources.FormModuleListCombine_Res.Res_Caution, MsgBoxStyle.Exclamation)
        End If
    End Sub
    '==========================================================================
    'functionary
    '   機能説明: 　
    'argument
    '   引数  説明
    '   なし
    'return
    '   戻り値　なし
    '==========================================================================
    Private Sub FormRoundCollect_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Disposed

    End Sub
    '==========================================================================
    'functionary
    '   機能説明: 　
    'argument
    '   引数  説明
    '   なし
    'return
    '   戻り値　なし
    '==========================================================================
    Private Sub FormRoundCollect_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub
    '==========================================================================
    'functionary
    '   機能説明: 　
    'argument
    '   引数  説明
    '   なし
    'return
    '   戻り値　なし
    '==========================================================================
    Private Sub FormRoundCollect_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    '--------------------------------------------------------------------------'
    '   機能　：チェック確認
    '--------------------------------------------------------------------------'
    Private Sub ListView1_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListView1.ItemChecked

        ' Every change to a check, including those made by the select-all and clear-all loops,
        ' passes through here, so the label and count stay consistent whichever way the check was
        ' changed.
        e.Item.Text = CStr(IIf(e.Item.Checked, My.Resources.FormModuleListCombine_Res.Res_Do, My.Resources.FormModuleListCombine_Res.Res_DoNot))

        ' The count is rebuilt by scanning the whole list rather than adjusted by one. For
        ' example, checking a third row after two gives 3, and clearing all gives 0, which
        ' disables Start again.
        Dim cCnt As Integer = 0
        For listcnt As Integer = 0 To ListView1.Items.Count - 1
            If ListView1.Items(listcnt).Checked = True Then
                cCnt += 1
            End If
        Next
        Me.ButtonStart.Enabled = (cCnt > 0)

        Me.LabelCount.Text = My.Resources.FormModuleListCombine_Res.Res_SelectCount & cCnt.ToString
    End Sub
    '--------------------------------------------------------------------------'
    '   機能　：全選択
    '--------------------------------------------------------------------------'
    Private Sub ButtonAllChecked_Click(sender As System.Object, e As System.EventArgs) Handles ButtonAllChecked.Click

        For listcnt As Integer = 0 To ListView1.Items.Count - 1
            ListView1.Items(listcnt).Checked = True
        Next

    End Sub
    '--------------------------------------------------------------------------'
    '   機能　：全非選択
    '--------------------------------------------------------------------------'
    Private Sub ButtonAllClear_Click(sender As System.Object, e As System.EventArgs) Handles ButtonAllClear.Click

        For listcnt As Integer = 0 To ListView1.Items.Count - 1
            ListView1.Items(listcnt).Checked = False
        Next

    End Sub

    '--------------------------------------------------------------------------'
    '   機能　：終了
    '--------------------------------------------------------------------------'
    Private Sub ButtonEnd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonEnd.Click
        Me.Close()
    End Sub

    '--------------------------------------------------------------------------'
    '   機能　：実行
    '--------------------------------------------------------------------------'
    Private Sub cmdStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonStart.Click
        Dim combinelist As New List(Of String)

        ' The name is read from SubItems(1) because column 0 holds only the do/don't label.
        For Each titem As ListViewItem In ListView1.Items                                     '順次リストをサーチしクリックされているリスト名をリストアップ
            If titem.Checked Then
                combinelist.Add(titem.SubItems(1).Text)
            End If
        Next

        If combinelist.Count <> 0 Then
            ' If ModuleListCombine returns False the form stays open with the selection unchanged,
            ' so the user can retry or close.
            If SystemManager.ModuleListCombine(combinelist) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' The path is appended directly to GetConfigurationPath(True), so it relies on that path
        ' ending in a separator. CreateDirectory does nothing if the folder already exists.
        Dim s_path As String = SystemManager.GetConfigurationPath(True) + "VB6Setting\ModuleSettings"
        System.IO.Directory.CreateDirectory(s_path)
        Dim measmodules As Brilavel.SmartSite.MainObject.ClassMeasModule() = SystemManager.GetAllMeasModule
        For lcnt As Integer = 0 To measmodules.GetUpperBound(0)
            ' Only modules of type MODULE_2331 are cast to Class2331 and exported; other
            ' measurement modules are skipped.
            If measmodules(lcnt).ModuleType = Brilavel.SmartSite.MainObject.MODULE_2331 Then
                CType(measmodules(lcnt), Brilavel.SmartSite.MainObject.Class2331).WriteVB6File(s_path)
            End If
        Next lcnt

        ' tree.ini is reopened for output on each click, so earlier contents are replaced.
        Dim path As String = s_path + "\tree.ini"
        Dim Fnum As Integer = FreeFile()
        FileOpen(Fnum, path, OpenMode.Output)
        Try
            ' 計測モジュールから書き込む
            Dim commodules As Brilavel.SmartSite.MainObject.ClassComModule() = SystemManager.GetAllComModule
            For lcnt As Integer = 0 To commodules.GetUpperBound(0)
                ' Every communication module is cast to Class235x, unlike the type check used for
                ' measurement modules above.
                CType(commodules(lcnt), Brilavel.SmartSite.MainObject.Class235x).WriteVB6File(s_path)
                ' Each line names a module by ComID minus one, padded to two digits. For example,
                ' ComID 3 writes "pc_","wir1102".
                PrintLine(Fnum, """pc_"",""wir11" & (commodules(lcnt).ComID - 1).ToString("00") & """")
            Next lcnt
        Finally
            ' The Finally block releases the file number even if a cast or write fails partway.
            FileClose(Fnum)
        End Try
        Try
            ' The version marker file is overwritten each time, and any error writing it is
            ' ignored, so the export still counts as done.
            My.Computer.FileSystem.WriteAllText(s_path + "\ver002.ver", "Ver002.ver", False)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LabelNewName_DoubleClick(sender As Object, e As EventArgs) Handles LabelNewName.DoubleClick
        ' This is the only place in this class that shows Button1.
        Me.Button1.Visible = True
    End Sub
    '==========================================================================
    ' メソッド    : InitResources()
    ' 機能        : リソースを初期化する
    ' 返り値      : なし
    ' 備考        : なし
    '==========================================================================
    Private Sub InitResources()
        Me.ButtonEnd.Text = My.Resources.FormModuleListCombine_Res.Res_End
        Me.ButtonStart.Text = My.Resources.FormModuleListCombine_Res.Res_Start
        Me.ColumnHeader1.Text = My.Resources.FormModuleListCombine_Res.Res_CombineList
        Me.ColumnHeader2.Text = My.Resources.FormModuleListCombine_Res.Res_ModuleList
        Me.ButtonAllChecked.Text = My.Resources.FormModuleListCombine_Res.Res_AllChecked
        Me.ButtonAllClear.Text = My.Resources.FormModuleListCombine_Res.Res_AllClear
        Me.Button1.Text = My.Resources.FormModuleListCombine_Res.Res_VB6Set
        Me.LabelNewName.Text = My.Resources.FormModuleListCombine_Res.Res_NewName
        Me.Text = My.Resources.FormModuleListCombine_Res.Res_Title
    End Sub

End Class
