' Shows alarm records in a grid inherited from the general warning-list form and adds
' alarm-specific columns, row colouring and menus. The constructor runs InitResources, Init and
' InitGridView in that order, so the alarm-kind filter and column visibility are set before the
' grid is built. SetupGridView supplies the four parallel column arrays, SetViewRows colours each
' row by whether it has been recognized, and right-clicks store the row in MouseDownRow for the
' context-menu handlers. Menu choices write their results back into the shared visibility arrays
' on this form and on the alarm manager, then redraw the list.
Imports HiMainObject2.HiMainObject
Imports Brilavel.SmartSite.LibLayout
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib
Imports System.Windows.Forms

Partial Friend Class FormAlarmList
    Inherits FormWarningList

    ''' <summary>
    ''' Column headers in display order. This array, ColumnPropertyName, ColumnWidth and
    ''' InitColumnVisible are read by index and must each keep the same 12 entries in the same
    ''' order.
    ''' </summary>
    Private ColumnName() As String = { _
        My.Resources.FormAlarmList_Res.Res_AlarmDate, _
        My.Resources.FormAlarmList_Res.Res_RecoveryDate, _
        Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_ID, _
        Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_MComment, _
        Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_MeasItem, _
        My.Resources.FormAlarmList_Res.Res_Information, _
        My.Resources.FormAlarmList_Res.Res_Division, _
        My.Resources.FormAlarmList_Res.Res_Cord, _
        My.Resources.FormAlarmList_Res.Res_Content, _
        My.Resources.FormAlarmList_Res.Res_DetailContent, _
        My.Resources.FormAlarmList_Res.Res_RecognizedDate, _
        My.Resources.FormAlarmList_Res.Res_Comment}
    Private ColumnPropertyName() As String = { _
        "pnAlarmDate", _
        "pnRecoveryDate", _
        "pnID", _
        "pnMComment", _
        "pnMeasComment", _
        "pnInformation", _
        "pnCategory", _
        "pnCode", _
        "pnContent", _
        "pnDetailContent", _
        "pnRecognizedDate", _
        "pnComment"}
    Private ColumnWidth() As Integer = {80, 80, 52, 208, 208, 200, 80, 50, 200, 200, 180, 100}
    ''' <summary>
    ''' Default visibility flag per column. Init assigns this array itself to ColumnVisible, so
    ''' later changes made through the column dialog also change these defaults.
    ''' </summary>
    Private InitColumnVisible() As Integer = {1, 1, 2, 1, 1, 1, 1, 0, 0, 0, 1, 1}
    ''' <summary>
    ''' Grid row under the last right-click inside the data rows. The context-menu handlers read it
    ''' and depend on a right-click having happened first.
    ''' </summary>
    Protected MouseDownRow As DataGridViewRow

    ''' <summary>
    ''' Parameterless constructor used by the designer. It skips the alarm setup that the other
    ''' constructor performs.
    ''' </summary>
    Public Sub New()
        ModuleFormTool.AutoScaleModeSetting(Me)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        ModuleFormTool.DefaultFontSetting(Me)

    End Sub

    Public Sub New(ByVal Al_Manager As ClassAlarmManager, _
                    ByVal SysManager As ClassSystemManager, _
                    Optional ByVal WarningListType As Integer = 0)

        MyBase.New(Al_Manager, SysManager, WarningListType)

        ModuleFormTool.AutoScaleModeSetting(Me)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ModuleFormTool.DefaultFontSetting(Me)

        ' Resource texts are set first, then the kind and column flags in Init, and only then the
        ' grid, which reads those flags.
        InitResources()

        Init()

        InitGridView()

        ' The comment menus are hidden, so their click handlers cannot be reached from this form's
        ' menus.
        MenuBar2.Visible = False
        MenuRemoveComment.Visible = False
        MenuEditComment.Visible = False
        MenuComment.Visible = False

    End Sub


    Protected Overridable Sub Init()
        Dim i As Integer

        FileCSVName = "Alarm"

        ' With the option enabled, the FUKUHA_WARNING index gets 2 because it is tested before the
        ' range check. Every other index up to NONE_WARNING gets 1, and the rest get 0. Without
        ' the option, only the range check applies.
        For i = 0 To ItemKindVisible.GetUpperBound(0) Step 1
            If Module9768Option.IsOptionDravoNorEnabled Then
                If i = WarningKind.FUKUHA_WARNING Then
                    Me.Item(i) = 2
                ElseIf i <= WarningKind.NONE_WARNING Then
                    Me.Item(i) = 1
                Else
                    Me.Item(i) = 0
                End If
            Else
                If i <= WarningKind.NONE_WARNING Then
                    Me.Item(i) = 1
                Else
                    Me.Item(i) = 0
                End If
            End If
            ' The computed flag goes to the alarm manager. Me.Item is then reset so that only
            ' index 0 stays set on this form.
            AlarmManager.ItemKindVisible(i) = Me.Item(i)
            If i = 0 Then
                Me.Item(i) = 1
            Else
                Me.Item(i) = 0
            End If
        Next

        Me.ColumnVisible = Me.InitColumnVisible

    End Sub

    Private Sub FormAlarmList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Font sizes 8 to 12 match menu indexes 0 to 4. For example, FontSize 10 checks item 2.
        MenuDispSize.MenuItems(FontSize - 8).Checked = True
        ' The remark label is one point smaller than the grid font.
        Label1.Font = New Font(Label1.Font.Name, FontSize - 1)

    End Sub

    Protected ReadOnly Property fWarningList() As FormWarningList
        Get
            Return ParentForm
        End Get
    End Property


    Protected Overrides Sub SetupGridView(ByRef Name() As String, ByRef PropertyName() As String, ByRef Width() As Integer)
        ' The comment column is the last entry. With 12 names, the upper bound is 11.
        CommentStringIndex = ColumnName.GetUpperBound(0)

        With WarningView
            .AutoGenerateColumns = False

            ' The bound table is reset and the columns are cleared, so the caller rebuilds the
            ' grid from the arrays returned below.
            WarningDataTable.Reset()
            .Columns.Clear()
        End With

        Name = ColumnName
        PropertyName = ColumnPropertyName
        Width = ColumnWidth

    End Sub


    ''' <summary>
    ''' The date range is not used here. Each existing row is recoloured, and then the total and
    ''' unrecognized counts are refreshed.
    ''' </summary>
    Protected Overrides Sub UpdateAllDataEach(ByVal sDay As Date, ByVal eDay As Date)
        Dim row As DataGridViewRow

        For Each row In WarningView.Rows
            SetViewRows(row.Index)
        Next

        L_All.Text = WarningView.Rows.Count & My.Resources.FormAlarmList_Res.Res_Num
        L_Alarm.Text = UnRecognized_Count & My.Resources.FormAlarmList_Res.Res_Num
    End Sub

    Protected Overrides Sub SetViewRows(ByVal rowIndex As Integer)
        Dim row As DataGridViewRow

        With WarningView
            row = .Rows(rowIndex)

            ' The cell is looked up by the localized recognized-date header. A row with no
            ' recognized date is treated as unrecognized and painted yellow.
            If .Rows(rowIndex).Cells(My.Resources.FormAlarmList_Res.Res_RecognizedDate).Value Is "" Then
                'Naで未確認
                row.DefaultCellStyle.BackColor = Color.Yellow
                ' The selection colour matches the back colour, so a selected row still shows its
                ' recognition state.
                row.DefaultCellStyle.SelectionBackColor = Color.Yellow
            Else
                row.DefaultCellStyle.BackColor = Color.White
                row.DefaultCellStyle.SelectionBackColor = Color.White
            End If
        End With
        row = Nothing

        ' Both count labels are refreshed after every single-row update, as well as after a full
        ' pass.
        L_All.Text = WarningView.Rows.Count & My.Resources.FormAlarmList_Res.Res_Num
        L_Alarm.Text = UnRecognized_Count & My.Resources.FormAlarmList_Res.Res_Num
    End Sub

    Private Sub AllSign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllSign.Click
        ' Only the alarm kinds enabled in ItemKindVisible are recognized.
        AlarmManager.AllAlarmRecognize(ItemKindVisible)
    End Sub

    Protected Overrides Sub AlarmRecognized(ByVal Alarm() As ClassAlarmData)
        MyBase.AlarmRecognized(Alarm)
        ' The base class handles the recognition first, and then the unrecognized count shown here
        ' is updated.
        L_Alarm.Text = UnRecognized_Count & My.Resources.FormAlarmList_Res.Res_Num
    End Sub

    Protected Overrides Sub DataList_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
        MyBase.DataList_CellMouseDown(sender, e)
        ' The bounds check rules out the header row, whose index is -1, and any grid row beyond
        ' the bound table.
        If e.RowIndex >= 0 AndAlso e.RowIndex < WarningDataTable.Rows.Count Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                MouseDownRow = WarningView.Rows(e.RowIndex)

                Dim row As DataRow = (DirectCast(WarningView.Rows(e.RowIndex).DataBoundItem, DataRowView)).Row
                Dim Item As ClassRelationData = TableDataToAlarmData(row)

            End If
        End If

    End Sub

    Private Sub MenuModuleSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuModuleSetting.Click
        Dim row As DataRow = (DirectCast(MouseDownRow.DataBoundItem, DataRowView)).Row
        Dim Item As ClassRelationData = TableDataToAlarmData(row)

        If Item Is Nothing = False Then
            ' Alarms of type 2 open the settings of their error communication module. Every other
            ' type opens its alarm module. In both cases, nothing happens when the module is
            ' Nothing.
            If Item.AlarmData.AlarmType = 2 Then
                If Item.AlarmData.ErrorComModule Is Nothing = False Then

                    Item.AlarmData.ErrorComModule.ShowSettingForm()
                End If

            Else
                If Item.AlarmData.AlarmModule Is Nothing = False Then

                    Item.AlarmData.AlarmModule.ShowSettingForm()

                End If

            End If

        End If
    End Sub

    Private Sub Menu_Wave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Wave.Click
        Dim row As DataRow = (DirectCast(MouseDownRow.DataBoundItem, DataRowView)).Row
        Dim Item As ClassRelationData = TableDataToAlarmData(row)

        If Item Is Nothing = False Then
            ' Opens the wave viewer for the alarm bound to the right-clicked row.
            AlarmManager.OpenWaveViewer(Item.AlarmData, True)
        End If
    End Sub

    Private Sub MenuRemoveComment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuRemoveComment.Click
        ' Passes the stored right-click row to the base class's comment helper.
        RemoveRowComment(MouseDownRow)
    End Sub

    Private Sub MenuComment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuComment.Click
        AddRowComment(MouseDownRow)
    End Sub

    Private Sub MenuEditComment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuEditComment.Click
        Dim row As DataRow = (DirectCast(MouseDownRow.DataBoundItem, DataRowView)).Row
        Dim Item As ClassRelationData = TableDataToAlarmData(row)

        ' The value False is passed through to the base class's EditRowComment.
        EditRowComment(Item, False)
    End Sub


    Private Sub Item_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFont8.Click, MenuFont9.Click, MenuFont10.Click, MenuFont11.Click, MenuFont12.Click

        ' The menu index plus 8 gives the point size. For example, MenuFont11 at index 3 gives 11.
        Dim Ind As Integer = CType(sender, MenuItem).Index + 8

        WarningView.Font = ModuleFormTool.FontSetting(WarningView.Font.Name, Ind, WarningView.Font.Style)
        Label1.Font = ModuleFormTool.FontSetting(Label1.Font.Name, Ind - 1, Label1.Font.Style)

        With MenuDispSize
            ' The old check mark is cleared using FontSize before FontSize is updated. Reversing
            ' these steps would clear the new mark instead.
            .MenuItems(FontSize - 8).Checked = False
            .MenuItems(Ind - 8).Checked = True
        End With

        FontSize = Ind

    End Sub

    Private Sub MenuDispItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDispItem.Click

        Dim frmMonitorSetting As New FormMoniItemSetting(My.Resources.FormAlarmList_Res.Res_Title2, Me.ColumnVisible, ColumnName, 10)
        Dim i As Integer

        frmMonitorSetting.ShowDialog()

        If frmMonitorSetting.DialogResult = Windows.Forms.DialogResult.OK Then
            ' Copies the dialog result into ColumnVisible element by element, so MonitorEnabled
            ' must have at least as many entries as there are columns.
            For i = 0 To ColumnVisible.GetUpperBound(0) Step 1
                Me.ColumnVisible(i) = frmMonitorSetting.MonitorEnabled(i)
            Next

            ' The list is rebuilt so that the new column visibility takes effect.
            Call DisplayList()
        End If
        frmMonitorSetting.Dispose()
    End Sub

    Private Sub MenuDispKindItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDispKindItem.Click
        Dim frmMonitorSetting As New FormMoniItemSetting(My.Resources.FormAlarmList_Res.Res_Title2, Me.ItemKindVisible, ClassAlarmData.GetAlarmTypeString(), 10)
        Dim i As Integer

        frmMonitorSetting.ShowDialog()

        If frmMonitorSetting.DialogResult = Windows.Forms.DialogResult.OK Then
            ' Each kind flag is written to both this form and the alarm manager. The grid is then
            ' reloaded for the dates in the date pickers.
            For i = 0 To frmMonitorSetting.MonitorEnabled.GetUpperBound(0) Step 1
                Me.Item(i) = frmMonitorSetting.MonitorEnabled(i)
                AlarmManager.ItemKindVisible(i) = frmMonitorSetting.MonitorEnabled(i)

            Next

            UpdateAllData(DPickerStart, DPickerEnd)
        End If
        ' The dialog is disposed whether or not OK was chosen.
        frmMonitorSetting.Dispose()
    End Sub

    Private Sub MenuFileExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFileExcel.Click
        ' Export is handled by the base class.
        FileExcel(sender, e)
    End Sub

    Private Sub MenuFileCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFileCSV.Click
        FileCSV(sender, e)
    End Sub

    Private Sub InitResources()

        '各Labelのテキストを設定
        MenuModuleSetting.Text = ""
        Menu_Wave.Text = My.Resources.FormAlarmList_Res.Res_Wave
        MenuItem1.Text = My.Resources.FormAlarmList_Res.Res_File
        MenuFileExcel.Text = My.Resources.FormAlarmList_Res.Res_FileExcel
        MenuFileCSV.Text = My.Resources.FormAlarmList_Res.Res_FileCSV
        MenuItem2.Text = My.Resources.FormAlarmList_Res.Res_Disp
        MenuDispSize.Text = My.Resources.FormAlarmList_Res.Res_DispSize
        MenuDispItem.Text = My.Resources.FormAlarmList_Res.Res_DispItem
        MenuDispKindItem.Text = My.Resources.FormAlarmList_Res.Res_DispKindItem

        Label1.Text = My.Resources.FormAlarmList_Res.Res_Remark
        AllSign.Text = My.Resources.FormAlarmList_Res.Res_AllSign
        Label3.Text = My.Resources.FormAlarmList_Res.Res_All
        Label4.Text = My.Resources.FormAlarmList_Res.Res_UnConfirmed

        ' The form title comes from resources, as do the menu, label and button texts set above.
        Text = My.Resources.FormAlarmList_Res.Res_Title

    End Sub

End Class
