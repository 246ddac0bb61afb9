' Shows a log in a grid whose columns and log kinds the user can toggle from toolbar dialogs. The
' constructor takes the system manager from the supplied module, then adds a row, applies column
' visibility and runs the load and bind steps. Loading currently leaves DemandLog as Nothing, so
' binding finds no data. ItemVisible and ItemKindVisible hold the user's choices between dialog
' openings.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.Module2354

Public Class FormDemandLog
    ''' <summary>
    ''' Grid column indexes; ChangeDisplayItems relies on column i lining up with ItemVisible(i) and
    ''' ItemName(i).
    ''' </summary>
    Const DGV_GROUP As Integer = 0
    Const DGV_TIME As Integer = 1
    Const DGV_ID As Integer = 2
    Const DGV_CMNT As Integer = 3
    Const DGV_ITEM As Integer = 4
    Const DGV_INFO As Integer = 5

    Dim DemandLog As New List(Of ClassDemandLog)
    Dim ComModule As Class2354
    Dim SystemManager As ClassSystemManager

    ''' <summary>
    ''' Value 1 shows the column at that index, and any other value hides it.
    ''' </summary>
    Dim ItemVisible() As Integer = {1, 1, 1, 1, 1, 1}
    Dim ItemName() As String = {"記録時刻", "ID", "機種コメント", "測定項目", "種類", "内容"}

    ''' <summary>
    ''' Parallel to ItemKind and handed to the kind dialog, which overwrites it on OK.
    ''' </summary>
    Dim ItemKindVisible() As Integer = {2, 1}
    Dim ItemKind() As String = {"動作ログ", "デマンドログ"}

    '表示するデータ全て入ったテーブル
    Dim LogData As DataTable

    Public Sub New(ByVal _ComModule As Class2354)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ComModule = _ComModule
        SystemManager = ComModule.GetSystemManager

        ' Must come after InitializeComponent, because it reads DataGridView1's columns.
        IniteDisplay()
    End Sub

    Private Sub ToolStripClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripClose.Click
        Close()
    End Sub

    Private Sub IniteDisplay()
        DataGridView1.Rows.Add()

        ChangeDisplayItems()

        SetDataToGridViwe()
    End Sub

    Private Sub ChangeDisplayItems()

        ' Loops over ItemVisible, so the grid needs at least as many columns as ItemVisible has
        ' entries.
        For i = 0 To ItemVisible.GetUpperBound(0)
            If ItemVisible(i) = 1 Then
                DataGridView1.Columns(i).Visible = True
            Else
                DataGridView1.Columns(i).Visible = False
            End If
        Next
    End Sub

    Private Sub ToolStripSelectItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripSelectItem.Click
        Dim frmMonitoringItemSetting As New Brilavel.SmartSite.LibLayout.FormMoniItemSetting("表示項目の選択", ItemVisible, ItemName, 10)
        frmMonitoringItemSetting.ShowDialog()

        If frmMonitoringItemSetting.DialogResult = Windows.Forms.DialogResult.OK Then
            ' Settings are copied back only on OK, so Cancel keeps the previous visibility.
            For i = 0 To ItemVisible.GetUpperBound(0)
                ItemVisible(i) = frmMonitoringItemSetting.MonitorEnabled(i)
            Next
            ChangeDisplayItems()
        End If

        frmMonitoringItemSetting.Dispose()
    End Sub

    Private Sub ToolStripAlign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripAlign.Click
        Dim frmMonitoringItemSetting As New Brilavel.SmartSite.LibLayout.FormMoniItemSetting("表示種類の選択", ItemKindVisible, ItemKind, 10)
        frmMonitoringItemSetting.ShowDialog()

        If frmMonitoringItemSetting.DialogResult = Windows.Forms.DialogResult.OK Then
            ' The bound comes from the dialog's array but indexes ItemKindVisible, so the two
            ' lengths must agree.
            For i = 0 To frmMonitoringItemSetting.MonitorEnabled.GetUpperBound(0)
                ItemKindVisible(i) = frmMonitoringItemSetting.MonitorEnabled(i)
            Next
        End If
        frmMonitoringItemSetting.Dispose()
    End Sub

    Private Sub SetDataToGridViwe()
        GetDataFromFile()
        BindeDataToDGV()
    End Sub

    Private Sub GetDataFromFile()
        '今は何もしない
        DemandLog = Nothing
    End Sub

    ''' <param name="fDisp">表示モード。規定値は時系列</param>
    ''' <remarks></remarks>
    Private Sub BindeDataToDGV(Optional ByVal fDisp As Integer = 0)
        ' Mode 0, the default, is time order; the branch runs only when a log exists and the mode
        ' is not 1.
        If DemandLog Is Nothing = False AndAlso fDisp <> 1 Then
            '時系列
        End If
    End Sub

    ''' <summary>
    ''' Matches by reference: returns the grid row whose bound DataRowView wraps this DataRow, or
    ''' Nothing if no row does.
    ''' </summary>
    Private Function TableDataToGridViewRow(ByVal NewRow As DataRow) As DataGridViewRow

        For Each ReadRow As DataGridViewRow In DataGridView1.Rows
            If (CType(ReadRow.DataBoundItem, DataRowView)).Row Is NewRow Then
                Return ReadRow
            End If
        Next

        Return Nothing

    End Function

End Class
