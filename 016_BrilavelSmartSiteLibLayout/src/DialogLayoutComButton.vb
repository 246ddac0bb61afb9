Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Res_DialogLayoutComButton = SmartSiteUtility.My.Resources.Res_DialogLayoutComButton

''' <summary>
''' 親フォーム操作ボタンの設定: ボタン名と、送信するモジュールと登録コマンドの組(上から順に送信)
''' </summary>
Friend Class DialogLayoutComButton

#Region "プロパティ"
    Public ReadOnly Property ButtonName As String
        Get
            ' It is read from the text box on each call, so callers get whatever the user typed
            ' last.
            Return TextButton.Text
        End Get
    End Property

    ''' <summary>ColumnTarget の項目と同じ並びの送信対象</summary>
    Private ModuleList As New List(Of Class2300MeasModule)
    ''' <summary>ColumnCommand の項目と同じ並びの登録コマンド</summary>
    Private CommandList As List(Of Class2300MeasModule.Class2300Command)
#End Region

#Region "コンストラクタ"
    Public Sub New(SysManager As ClassSystemManager, ObjList As List(Of Class2300MeasModule), CommandNoList As List(Of Integer), ButtonText As String)
        ModuleFormTool.AutoScaleModeSetting(Me)
        Me.InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)

        Me.InitResource()

        ' Only Class2300MeasModule instances are listed, and each is added to ModuleList and
        ' ColumnTarget.Items in the same step, so the two stay at the same index.
        For Each mm As ClassMeasModule In SysManager.GetAllMeasModule
            If TypeOf mm Is Class2300MeasModule Then
                ModuleList.Add(DirectCast(mm, Class2300MeasModule))
                ColumnTarget.Items.Add(mm.FullName)
            End If
        Next
        ' The same holds for commands: index i in CommandList is index i in ColumnCommand.Items.
        CommandList = Class2300MeasModule.Get2300CommandListForDisplay()
        For Each cmd As Class2300MeasModule.Class2300Command In CommandList
            ColumnCommand.Items.Add(cmd.DisplayName)
        Next

        ' CommandNo は登録コマンドの1から始まる番号(CommandIndex + 1)
        For i As Integer = 0 To ObjList.Count - 1
            ' Pairs are restored by position, so ObjList and CommandNoList must be the same
            ' length. A module no longer in the system, or a number with no matching command,
            ' drops the row silently; for example, number 3 looks for CommandIndex 2.
            Dim m As Integer = ModuleList.IndexOf(ObjList(i))
            Dim no As Integer = CommandNoList(i)
            Dim c As Integer = CommandList.FindIndex(Function(x) x.CommandIndex = no - 1)
            If m >= 0 AndAlso c >= 0 Then DataGridView1.Rows.Add(ColumnTarget.Items(m), ColumnCommand.Items(c))
        Next
        TextButton.Text = ButtonText
    End Sub
#End Region

#Region "設定取得"
    ''' <summary>モジュールとコマンドの両方が選ばれた行だけを、表の順に返す</summary>
    Public Sub GetSetting(ObjList As List(Of Class2300MeasModule), CommandNoList As List(Of Integer))
        ObjList.Clear()
        CommandNoList.Clear()
        For Each r As DataGridViewRow In DataGridView1.Rows
            If r.IsNewRow Then Continue For
            ' The cells hold display strings, so each row is mapped back by IndexOf on the column
            ' items; two modules with the same FullName both resolve to the first.
            Dim m As Integer = ColumnTarget.Items.IndexOf(r.Cells(ColumnTarget.Index).Value)
            Dim c As Integer = ColumnCommand.Items.IndexOf(r.Cells(ColumnCommand.Index).Value)
            ' A row with an unset cell has Value Nothing, so IndexOf returns -1 and the row is
            ' left out.
            If m >= 0 AndAlso c >= 0 Then
                ObjList.Add(ModuleList(m))
                ' Adding 1 back reverses the lookup in the constructor, so the stored numbers stay
                ' 1-based.
                CommandNoList.Add(CommandList(c).CommandIndex + 1)
            End If
        Next
    End Sub
#End Region

#Region "イベントハンドラ"
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        ' Header clicks have RowIndex -1, and clicks in any other column are ignored.
        If e.RowIndex < 0 OrElse e.ColumnIndex <> ColumnDelete.Index Then Exit Sub
        ' RemoveAt throws on the uncommitted new row, so clicks there are ignored.
        If DataGridView1.Rows(e.RowIndex).IsNewRow Then Exit Sub
        DataGridView1.Rows.RemoveAt(e.RowIndex)
    End Sub
#End Region

#Region "内部操作"
    Private Sub InitResource()
        Me.Text = Res_DialogLayoutComButton.Res_SetComButton
        Me.LabelInfo.Text = Res_DialogLayoutComButton.Res_LabelFuncInfo
        Me.LabelButton.Text = Res_DialogLayoutComButton.Res_ButtText
        Me.ColumnTarget.HeaderText = Res_DialogLayoutComButton.Res_ComTarget
        Me.ColumnCommand.HeaderText = Res_DialogLayoutComButton.Res_Command
        Me.ColumnDelete.HeaderText = Res_DialogLayoutComButton.Res_LabelDelete
        Me.ColumnDelete.Text = Res_DialogLayoutComButton.Res_LabelDelete
        Me.OK_Button.Text = Res_DialogLayoutComButton.Res_OK
        Me.Cancel_Button.Text = Res_DialogLayoutComButton.Res_Cancel
    End Sub
#End Region
End Class
