' Shows every measuring module held by the system manager in a grid, opens a module's own settings
' form when its row is double-clicked, and exports the list to a CSV file that is then opened
' through the shell. The constructor only stores the manager; the Load handler then builds a list
' of wrapper objects, one per module, and the grid binds to it through the column property names.
' The CSV export reads that same list, and the list is cleared when the form is disposed.
Imports System.IO
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite

Partial Class FormAllModuleList

    ''' <summary>
    ''' The three column arrays are parallel: index i gives the bound property, the header text and
    ''' the pixel width of grid column i, so they must stay the same length.
    ''' </summary>
    Private mColumnPropertyName As String() = {"ModelSerial", "ModuleType", "Comment"}
    Private mColumnName As String() = {My.Resources.FormAllModuleList_Res.Res_ModuleID, My.Resources.FormAllModuleList_Res.Res_ModuleType, Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_MComment}
    Private mColumnWidth As Integer() = {150, 65, 240}

    '測定器情報リスト
    Private SystemManager As ClassSystemManager
    ''' <summary>
    ''' Wraps one module and exposes read-only string properties whose names the grid columns bind
    ''' to; each getter reads the module on every call, so a redraw shows current values.
    ''' </summary>
    Private Class ClassModelSerialProperty
        Private _MeasModule As ClassMeasModule
        Public Sub New(a_ComModule As ClassMeasModule)
            _MeasModule = a_ComModule
        End Sub

        Public ReadOnly Property MeasModule As ClassMeasModule
            Get
                Return _MeasModule
            End Get
        End Property

        Public ReadOnly Property ModelSerial As String
            Get
                Return _MeasModule.ToStringID
            End Get
        End Property

        Public ReadOnly Property ModuleType As String
            Get
                Return SysDefine.GetModuleModelNumber(_MeasModule.ModuleType)
            End Get
        End Property

        Public ReadOnly Property Comment As String
            Get
                Return _MeasModule.ModuleComment
            End Get
        End Property
        ''' <summary>
        ''' Not bound to any column. A stored value of 123 is divided as a Double to 1.23 and
        ''' formatted as "1.23"; a value of 0 returns the unknown text instead.
        ''' </summary>
        Public ReadOnly Property Version As String
            Get
                If _MeasModule.Version = 0 Then
                    Return My.Resources.FormAllModuleList_Res.Res_Unknown  'Unknownとする。 0.9.0.0~
                End If
                Return (_MeasModule.Version / 100).ToString("0.00")
            End Get
        End Property


    End Class
    Private ModelSerialList As New List(Of ClassModelSerialProperty)
    ''' <summary>
    ''' InitializeComponent must run before InitResources, because InitResources sets texts on the
    ''' controls it creates; the manager is only stored here and is first used when the form loads.
    ''' </summary>
    Public Sub New(ByVal SysManager As ClassSystemManager)

        ' 画面デザイナの表示に必要なコール
        AutoScaleModeSetting(Me)
        Me.InitializeComponent()
        DefaultFontSetting(Me)

        '初期設定
        Me.InitResources()
        Me.SystemManager = SysManager
    End Sub
    Private Sub FormAlarmList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'データを取得する。
        DispModule()

    End Sub
    ''' <summary>
    ''' Clears the wrapper list after the grid is disposed, which drops the list's references to the
    ''' modules.
    ''' </summary>
    Private Sub FormAlarmList_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Me.ViewMeasModule.Dispose()
        ModelSerialList.Clear()
    End Sub
    Private Sub DispModule()

        SystemManager.GetAllComModule()
        TabControl1.TabPages.Remove(TabControl1.TabPages(0)) '操作としてタブを排除
        ' Mono leaves the page that moves into the selected place hidden; selecting it again shows it.
        TabControl1.SelectedIndex = -1 : TabControl1.SelectedIndex = 0


        ' The module array is copied into a list and then wrapped element by element in array
        ' order, so grid row i and ModelSerialList index i refer to the same module, which the
        ' double-click handler relies on.
        Dim ModuleList As List(Of ClassMeasModule) = New List(Of ClassMeasModule)(
            SystemManager.GetAllMeasModule())

        For i As Integer = 0 To SystemManager.GetAllMeasModule.Length - 1
            ModelSerialList.Add(New ClassModelSerialProperty(ModuleList(i)))
        Next


        '測定器のリストを作成する
        With Me.ViewMeasModule

            ' With automatic columns off, only the three columns built below appear, in array
            ' order.
            .AutoGenerateColumns = False
            For i As Integer = 0 To mColumnName.GetUpperBound(0)
                'カラムスタイル新規作成
                Dim col As DataGridViewColumn = New DataGridViewTextBoxColumn()

                'それにパラメータをセット
                col.DataPropertyName = mColumnPropertyName(i)
                col.Name = mColumnName(i)
                col.Width = mColumnWidth(i)
                'DataGridView にカラムスタイル追加
                .Columns.Add(col)
            Next
            ' The list is bound only after the columns exist, and the binding reads the list as it
            ' stands at this point.
            .DataSource = ModelSerialList
        End With

        ' The count shown is the number of wrappers just added, which is one per module.
        Label1.Text = String.Format(My.Resources.FormAllModuleList_Res.Res_DispModelSerial, ModelSerialList.Count.ToString)


    End Sub

    Private Sub ViewComModule_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ViewComModule.CellDoubleClick

    End Sub
    Private Sub ViewMeasModule_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ViewMeasModule.CellDoubleClick
        Try
            ' Double-clicking the header gives RowIndex -1; the exception this raises is caught
            ' and ignored below, while other failures are reported.
            ModelSerialList(e.RowIndex).MeasModule.ShowSettingForm()
            ' Redrawing makes the grid read the wrapper getters again, so edits made in the
            ' settings form appear in the row.
            ViewMeasModule.Refresh()
        Catch ex As Exception
            If e.RowIndex >= 0 Then MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
#Region "Excel出力"
    Private Sub ButtonOutExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOutExcel.Click
        Dim path As String = ModuleSystem.DataTempPath

        ' If the temp folder cannot be created, the user is told and nothing is written.
        Try
            Directory.CreateDirectory(path)
        Catch ex As System.Exception
            MsgBox(My.Resources.FormAllModuleList_Res.Res_OutExcelError1, MsgBoxStyle.Exclamation)
            Return
        End Try

        Dim fn As String = System.IO.Path.Combine(path, "AllModuleList.csv")

        ' The file is written only after the user answers Yes to a prompt showing its full path;
        ' No leaves any existing file untouched.
        If (MsgBox(String.Format(My.Resources.FormAllModuleList_Res.Res_OutExcelConfirm1, fn) + ControlChars.CrLf + My.Resources.FormAllModuleList_Res.Res_OutExcelConfirm2, MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then
            Dim ret As Boolean = OutCSV(fn)
            If Not ret Then
                MsgBox(My.Resources.FormAllModuleList_Res.Res_OutExcelError2)
            Else
                Try
                    ' Opens the CSV with the shell's "OPEN" verb and show command 1, so the
                    ' program registered for .csv files displays it; a failure here only reports
                    ' the path.
                    DLLDeclare.ShellExecute(Me.Handle.ToInt32, "OPEN", fn, Nothing, Nothing, 1)
                Catch ex As Exception
                    MsgBox(String.Format(My.Resources.FormAllModuleList_Res.Res_OutExcelError3, fn) + ControlChars.CrLf + My.Resources.FormAllModuleList_Res.Res_OutExcelError4, MsgBoxStyle.Information)
                End Try
            End If

        End If

    End Sub

    ''' <summary>
    ''' Writes one line per wrapper in list order, giving ID, model number and comment separated by
    ''' commas; only the comment goes through CsvQuote.
    ''' </summary>
    Private Sub OutCSV_ModelSerial(ByVal tw As StreamWriter)
        For Each Info As ClassModelSerialProperty In Me.ModelSerialList
            ' A comment with a comma, quote or line break is quoted, so it stays inside its field.
            tw.Write(Info.MeasModule.ToStringID.ToString)
            tw.Write(",")
            tw.Write(Info.ModuleType)
            tw.Write(",")
            tw.WriteLine(CsvQuote(Info.Comment))

        Next

    End Sub

    ''' <summary>
    ''' Returns the value unchanged when it is Nothing or holds no comma, quote, CR or LF; otherwise
    ''' it doubles each quote and wraps the result in quotes, so a,"b" becomes "a,""b""".
    ''' </summary>
    Private Function CsvQuote(ByVal value As String) As String
        If value Is Nothing OrElse value.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return value
        Return """" & value.Replace("""", """""") & """"
    End Function
    ''' <summary>
    ''' Overwrites the file using the app's encoding, writing an empty first line, then the section
    ''' heading, then the rows. Any exception while opening or writing is swallowed and yields
    ''' False, while True means every row was written.
    ''' </summary>
    Private Function OutCSV(ByVal FileName As String) As Boolean
        Dim Ret As Boolean = False
        Try
            Using tw As New StreamWriter(FileName, False, ModuleString.GetEncodingThisApp)
                Try
                    tw.WriteLine("")
                    tw.WriteLine(My.Resources.FormAllModuleList_Res.Res_OutCSV_ModelSerial)
                    Me.OutCSV_ModelSerial(tw)

                    tw.Close()
                    tw.Dispose()
                    Ret = True
                Catch ex As Exception
                End Try
            End Using
        Catch ex As Exception
        End Try

        Return Ret

    End Function
#End Region

    Private Sub InitResources()
        ' The tab caption and the window title take the same resource string.
        TabPage2.Text = My.Resources.FormAllModuleList_Res.Res_ModelSerialInfoList
        ButtonOutExcel.Text = My.Resources.FormAllModuleList_Res.Res_OutExcel
        Me.Text = My.Resources.FormAllModuleList_Res.Res_ModelSerialInfoList
    End Sub

End Class
