Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

''' <summary>
''' 操作ログ詳細(FormLog で絞り込んだログデータの一覧表示)
''' </summary>
Public Class FormLogDetail
    Inherits System.Windows.Forms.Form

    Private WithEvents LogView As New DataGridView

    ''' <summary>
    ''' Each ClassLogData entry becomes one read-only row, in list order.
    ''' </summary>
    Public Sub New(ByVal LogList As List(Of ClassLogData))
        ModuleFormTool.AutoScaleModeSetting(Me)
        Me.Text = My.Resources.Res_FormLogDetail.Res_Content
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(760, 420)
        With LogView
            .Dock = DockStyle.Fill
            ' ReadOnly, with no row adding or deleting, makes the grid display-only.
            .ReadOnly = True
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' Columns widen to fit every cell, so long content makes the grid scroll sideways
            ' instead of cutting text.
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            ' Rows.Add on 460 fills cells by position, so these nine columns must stay in the same
            ' order as its arguments.
            .Columns.Add("Time", My.Resources.Res_FormLogDetail.Res_Time)
            .Columns.Add("User", My.Resources.Res_FormLogDetail.Res_LogInUser)
            .Columns.Add("Kind", My.Resources.Res_FormLogDetail.Res_Kind)
            .Columns.Add("ComID", My.Resources.Res_FormLogDetail.Res_ComID)
            .Columns.Add("ModuleID", My.Resources.Res_FormLogDetail.Res_ModuleID)
            .Columns.Add("Content", My.Resources.Res_FormLogDetail.Res_Content)
            .Columns.Add("ContentDetail", My.Resources.Res_FormLogDetail.Res_ContentDetail)
            .Columns.Add("Result", My.Resources.Res_FormLogDetail.Res_Result)
            .Columns.Add("NGReason", My.Resources.Res_FormLogDetail.Res_NG)
            For Each l As ClassLogData In LogList
                .Rows.Add(l.strTime, l.strLogInUser, l.strKind, l.strComID, l.strModule, l.strContent, l.strContentDetail, l.strResult, l.strNG)
            Next
        End With
        ' The grid is docked to Fill, so it takes the whole client area and follows resizing.
        Me.Controls.Add(LogView)
        ModuleFormTool.DefaultFontSetting(Me)
    End Sub

End Class
