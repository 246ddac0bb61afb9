' Lists every measurement member of every module held by the system manager as one grid row, with
' module identity, comments, live value and unit, and the low and high alarm thresholds. InitAll
' re-subscribes module events and calls InitDataGridView, which rebuilds the rows and fills
' RowHashTable so module events can reach a member's row directly. A timer runs only while the
' form is visible and refreshes the value and unit cells of visible rows. Which rows are visible
' depends on one of four filters chosen from the List menu. Closing by the user only hides the
' form, and disposal unhooks every handler.
Imports System.Collections.Generic
Imports System.Text
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib

Friend Class FormMonitorList
    ''' <summary>
    ''' Copy of the manager's module list taken in InitAll; Disposed walks it to unhook exactly the
    ''' modules that were subscribed.
    ''' </summary>
    Dim ListModule As List(Of ClassMeasModule)
    ''' <summary>
    ''' Maps each ClassMeasMember to its DataGridViewRow; cleared and refilled together with the
    ''' rows, and Hashtable.Add throws if the same member is added twice.
    ''' </summary>
    Dim RowHashTable As New Hashtable
    ''' <summary>
    ''' Module of the row last right-clicked in the grid; ModuleSet_Click opens that module's
    ''' settings.
    ''' </summary>
    Dim ContextModule As ClassMeasModule
    Dim SystemManager As ClassSystemManager

    ''' <summary>
    ''' Cell indexes follow the order of the array inserted per row: 0 module id, 1 module comment,
    ''' 2 member comment, 3 value, 4 unit, 5 low alarm, 6 high alarm.
    ''' </summary>
    Private Const COLUMNS_MONITOR As Integer = 3
    Private Const COLUMNS_UNIT As Integer = 4
    ''' <summary>
    ''' Indexes into the two-element array returned by GetMeasValue.
    ''' </summary>
    Private Const FORMAT_DATA As Integer = 0
    Private Const FORMAT_UNIT As Integer = 1

    ''' <summary>
    ''' AllModule_Click casts a List menu item's Index to this enum, so the order here must match
    ''' the order of those menu items.
    ''' </summary>
    Private Enum EnumDispMode
        All
        Monitor
        AlarmEnabled
        All2331
    End Enum

    ''' <summary>
    ''' RefreshDisplay() reapplies this stored mode, but InitDataGridView reads the Checked state of
    ''' the menu items instead.
    ''' </summary>
    Dim DispMode As EnumDispMode = EnumDispMode.Monitor

    Public Sub New(ByVal SysManager As ClassSystemManager)

        ModuleFormTool.AutoScaleModeSetting(Me)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ModuleFormTool.DefaultFontSetting(Me)

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        InitResources()

        ' SetMenu is the grid's context menu; its items are hidden or acted on in the mouse
        ' handlers below.
        Me.ContextMenu = SetMenu    ' コンテキストメニューを設定

        SystemManager = SysManager
        ' After a COM check the whole list is rebuilt, and an alarm mode change reapplies the
        ' current filter.
        AddHandler SystemManager.ComCheckCompleted, AddressOf ComCheckCompleted
        AddHandler SystemManager.AlarmModeChanged, AddressOf AlarmModeChanged

        ' データグリッドビューの初期化
        InitAll()

        ' The extra filter item and the debug item are shown only when this option check returns
        ' True; otherwise they keep their designer visibility.
        If Module9768Option.IsOptionZenlenixWaterWorksEnabled() = True Then
            All2331.Visible = True
            MenuOpenDebug.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Counts all rows, hidden ones included, and returns 0 when there is no grid or row
    ''' collection.
    ''' </summary>
    Public Function GetMonitorItemCount() As Integer
        If DataList Is Nothing OrElse DataList.Rows Is Nothing Then
            Return 0
        Else
            Return DataList.Rows.Count
        End If
    End Function

    Private Sub InitAll()
        ' データグリッドビューの初期化
        ListModule = New List(Of ClassMeasModule)(SystemManager.GetAllMeasModule)

        ' Removing before adding keeps a module that was already subscribed by an earlier InitAll
        ' at one handler per event, since RemoveHandler on a handler that is not attached does
        ' nothing.
        For i As Integer = 0 To ListModule.Count - 1
            RemoveEvent(ListModule(i))
            AddEvent(ListModule(i))
        Next
        InitDataGridView()
    End Sub

    ''' <summary>
    ''' Rebuilds every row from ListModule; layout is suspended so the grid does not redraw after
    ''' each insert.
    ''' </summary>
    Private Sub InitDataGridView()
        DataList.SuspendLayout()
        DataList.Rows.Clear()
        RowHashTable.Clear()

        ' Index runs across all modules, so rows appear grouped by module in list order, then in
        ' member order.
        Dim Index As Integer = 0
        For ModuleIndex As Integer = 0 To ListModule.Count - 1
            For Each MeasMember As ClassMeasMember In ListModule(ModuleIndex).MeasMember
                Dim MeasMemberForLambda As ClassMeasMember = MeasMember
                ' Module id cell is model name and serial name joined by "#".
                Dim ModuleID As String = String.Format("{0}#{1}", ModuleHelper.GetModelName(MeasMember.Parent), _
                                                       ModuleHelper.GetSerialName(MeasMember.Parent))
                DataList.Rows.Insert(Index, New Object() {ModuleID, _
                                                          MeasMemberForLambda.Parent.ModuleComment, _
                                                          MeasMemberForLambda.Comment, _
                                                          GetMeasValue(MeasMember)(FORMAT_DATA), _
                                                          GetMeasValue(MeasMember)(FORMAT_UNIT), _
                                                          MeasMemberForLambda.ToAlarmString(MeasMemberForLambda.AlarmLoValue), _
                                                          MeasMemberForLambda.ToAlarmString(MeasMemberForLambda.AlarmHiValue)})
                Dim row As DataGridViewRow = DataList.Rows(Index)
                ' The filter comes from whichever List menu item is checked; if none is checked
                ' the row stays visible. In the All2331 case, rows of other module types are
                ' hidden, and a member of that type is shown only when its MeasMemberIndex equals
                ' the first index GetMemberIndex_P returns for the module's Wiring.
                If AllModule.Checked Then
                    row.Visible = MeasMember.Enabled
                ElseIf AllMonitor.Checked Then
                    row.Visible = (MeasMember.Parent.MonitorFormCount > 0) And MeasMember.Enabled
                ElseIf AllAlarm.Checked Then
                    row.Visible = MeasMember.AlarmEnabled
                ElseIf All2331.Checked Then
                    If MeasMember.Parent.ModuleType <> MODULE_2331 Then
                        row.Visible = False
                    Else
                        Dim Class2331 As Class2331 = CType(MeasMember.Parent, Class2331)
                        row.Visible = (MeasMember.MeasMemberIndex = Class2331.GetMemberIndex_P(Class2331.Wiring)(0))
                    End If
                End If
                ' The Tag lets the timer, the filter and the mouse handlers get back from a row to
                ' its member.
                row.Tag = MeasMember
                RowHashTable.Add(MeasMember, row)
                Index = Index + 1
            Next
        Next
        DataList.ResumeLayout()
    End Sub

    Private Sub FormMonitorList_VisibleChanged(ByVal sender As Object, _
                ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Values refresh only while the form is visible, so a hidden list costs no timer work.
        If Me.Visible Then
            Timer1.Start()
        Else
            Timer1.Stop()
        End If
    End Sub


    Private Sub FormMonitorList_FormClosing(ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' A user close only hides the form so it can be shown again with its rows intact; other
        ' close reasons go ahead.
        If (e.CloseReason = CloseReason.UserClosing) Then
            e.Cancel = True
            Me.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Unhooks module and manager events so they stop calling into this disposed form, then drops
    ''' the references.
    ''' </summary>
    Private Sub FormMonitorList_Disposed(ByVal sender As Object, _
                    ByVal e As System.EventArgs) Handles Me.Disposed
        For i As Integer = 0 To ListModule.Count - 1
            RemoveEvent(ListModule(i))
        Next
        RemoveHandler SystemManager.ComCheckCompleted, AddressOf ComCheckCompleted
        RemoveHandler SystemManager.AlarmModeChanged, AddressOf AlarmModeChanged

        ListModule.Clear()

        ContextModule = Nothing
    End Sub

    ''' <summary>
    ''' RemoveEvent must list the same four event and handler pairs, or a handler would stay
    ''' attached.
    ''' </summary>
    Private Sub AddEvent(ByVal MeasModule As ClassMeasModule)
        AddHandler MeasModule.UpdateSetting, AddressOf MeasModule_ChangeSetting
        AddHandler MeasModule.MonitorOpend, AddressOf MeasModule_AddMonitorSetting
        AddHandler MeasModule.MonitorClosed, AddressOf MeasModule_MonitorClosed
        AddHandler MeasModule.Removing, AddressOf MeasModule_Removing
    End Sub

    Private Sub RemoveEvent(ByVal MeasModule As ClassMeasModule)
        RemoveHandler MeasModule.UpdateSetting, AddressOf MeasModule_ChangeSetting
        RemoveHandler MeasModule.MonitorOpend, AddressOf MeasModule_AddMonitorSetting
        RemoveHandler MeasModule.MonitorClosed, AddressOf MeasModule_MonitorClosed
        RemoveHandler MeasModule.Removing, AddressOf MeasModule_Removing
    End Sub

    ' SmartSiteのCOM接続完了通知
    Private Sub ComCheckCompleted(ByVal sender As ClassSystemManager)
        ' Module handlers skip grid updates while a COM check is running, so the full rebuild here
        ' brings the rows up to date.
        InitAll()
    End Sub

    ' SmartSiteのアラーム設定変更通知
    Private Sub AlarmModeChanged(ByVal sender As ClassSystemManager)
        RefreshDisplay()
    End Sub

    ''' <summary>
    ''' The module is unsubscribed and dropped right away, but its rows are removed only outside a
    ''' COM check, because the rebuild at ComCheckCompleted replaces all rows then.
    ''' </summary>
    Private Sub MeasModule_Removing(ByVal sender As Object)
        Dim Module1 As ClassMeasModule = CType(sender, ClassMeasModule)
        RemoveEvent(Module1)
        ListModule.Remove(Module1)

        If Not (SystemManager.IsComChecking) Then
            DataList.SuspendLayout()
            For Each MeasMember As ClassMeasMember In Module1.MeasMember
                ' The row is found through RowHashTable, and its entry is removed as well so the
                ' table keeps matching the grid.
                DataList.Rows.Remove(CType(RowHashTable.Item(MeasMember), DataGridViewRow))
                RowHashTable.Remove(MeasMember)
            Next
            DataList.ResumeLayout()
        End If
    End Sub

    Private Sub MeasModule_ChangeSetting(ByVal sender As ClassMeasModule, ByVal fMemberChanged As Boolean)
        ' Any setting change rebuilds all rows, not just the sender's.
        If Not (SystemManager.IsComChecking) Then
            InitDataGridView()
        End If
    End Sub

    ''' <summary>
    ''' Acts only under the Monitor filter: when a module opens a monitor, each of its members' rows
    ''' is shown if the member is enabled.
    ''' </summary>
    Private Sub MeasModule_AddMonitorSetting(ByVal sender As ClassMeasModule)
        If (Not sender Is Nothing) AndAlso (AllMonitor.Checked) Then
            DataList.SuspendLayout()
            For Each MeasMember As ClassMeasMember In sender.MeasMember
                CType(RowHashTable.Item(MeasMember), DataGridViewRow).Visible = MeasMember.Enabled
            Next
            DataList.ResumeLayout()
            DataList.PerformLayout()
        End If
    End Sub

    ''' <summary>
    ''' Under the Monitor filter, closing a monitor hides all of the module's rows.
    ''' </summary>
    Private Sub MeasModule_MonitorClosed(ByVal sender As ClassMeasModule)
        If (Not sender Is Nothing) AndAlso (AllMonitor.Checked) Then
            For Each MeasMember As ClassMeasMember In sender.MeasMember
                CType(RowHashTable.Item(MeasMember), DataGridViewRow).Visible = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Hidden rows are skipped, so their value cells keep stale text until a tick after they become
    ''' visible again.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, _
                    ByVal e As System.EventArgs) Handles Timer1.Tick

        DataList.SuspendLayout()

        For RowIndex As Integer = 0 To DataList.Rows.Count - 1
            Dim Row As DataGridViewRow = DataList.Rows(RowIndex)

            If Row.Visible Then
                Dim MeasMember As ClassMeasMember = CType(Row.Tag, ClassMeasMember)

                Row.Cells(COLUMNS_MONITOR).Value = GetMeasValue(MeasMember)(FORMAT_DATA)
                Row.Cells(COLUMNS_UNIT).Value = GetMeasValue(MeasMember)(FORMAT_UNIT)
            End If

            Row = Nothing
        Next

        DataList.ResumeLayout()
        DataList.PerformLayout()

    End Sub

    ''' <summary>
    ''' Builds a row like InitDataGridView but with a bracketed two-digit id, e.g. ComID 3 and
    ''' ModuleID 12 give "[03]-[12]"; it sets the Tag but adds no RowHashTable entry.
    ''' </summary>
    Private Sub AddRow(ByVal MeasMember As ClassMeasMember, ByVal RowIndex As Integer, Optional ByVal Visible As Boolean = False)
        Dim MeasMemberForLambda As ClassMeasMember = MeasMember
        Dim ModuleID As String = "[" & MeasMemberForLambda.Parent.Parent.ComID.ToString("00") & "]-[" & MeasMemberForLambda.Parent.ModuleID.ToString("00") & "]"
        DataList.Rows.Insert(RowIndex, New Object() {ModuleID, _
                                                          MeasMemberForLambda.Parent.ModuleComment, _
                                                          MeasMemberForLambda.Comment, _
                                                          GetMeasValue(MeasMember)(FORMAT_DATA), _
                                                          GetMeasValue(MeasMember)(FORMAT_UNIT), _
                                                          MeasMemberForLambda.ToAlarmString(MeasMemberForLambda.AlarmLoValue), _
                                                          MeasMemberForLambda.ToAlarmString(MeasMemberForLambda.AlarmHiValue)})

        If AllModule.Checked Then
            DataList.Rows(RowIndex).Visible = MeasMember.Enabled
        ElseIf AllMonitor.Checked Then
            DataList.Rows(RowIndex).Visible = (MeasMember.Parent.MonitorFormCount > 0) And MeasMember.Enabled
        ElseIf AllAlarm.Checked Then
            DataList.Rows(RowIndex).Visible = MeasMember.AlarmEnabled
        ElseIf All2331.Checked Then
            If MeasMember.Parent.ModuleType <> MODULE_2331 Then
                DataList.Rows(RowIndex).Visible = False
            Else
                Dim Class2331 As Class2331 = CType(MeasMember.Parent, Class2331)
                DataList.Rows(RowIndex).Visible = (MeasMember.MeasMemberIndex = Class2331.GetMemberIndex_P(Class2331.Wiring)(0))
            End If
        End If

        DataList.Rows(RowIndex).Tag = MeasMember

    End Sub


    ''' <summary>
    ''' Returns {value text, unit text}; a unit left unset stays Nothing.
    ''' </summary>
    Private Function GetMeasValue(ByVal MeasMember As ClassMeasMember) As String()
        Dim ReturnValue(1) As String
        Dim strData As String = Nothing
        Dim strUnit As String = Nothing

        With MeasMember
            ' An invalid value whose MeasValue is NaN shows StrMeasValue with no unit; any other
            ' invalid value shows "----" with the member's Unit.
            If Not (.IsMeasValueValid) Then
                If Single.IsNaN(MeasMember.MeasValue) Then
                    ReturnValue(FORMAT_DATA) = .StrMeasValue
                Else
                    ReturnValue(FORMAT_DATA) = "----"
                    ReturnValue(FORMAT_UNIT) = .Unit
                End If
            Else
                ' Format fills strData and strUnit from the raw value through ByRef arguments.
                .Format(.MeasValue, strData, strUnit)

                If .IsLogic Then
                    ' Logic members show 0 as OFF and 1 as ON, and any other value, e.g. 0.5, as
                    ' "----"; the unit still comes from Format.
                    Select Case .MeasValue
                        Case 0
                            ReturnValue(FORMAT_DATA) = "OFF"
                        Case 1
                            ReturnValue(FORMAT_DATA) = "ON"
                        Case Else
                            ReturnValue(FORMAT_DATA) = "----"
                    End Select
                Else
                    ReturnValue(FORMAT_DATA) = strData
                End If

                ReturnValue(FORMAT_UNIT) = strUnit
            End If
        End With

        Return ReturnValue
    End Function

    Private Sub MenuItemCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemCopy.Click
        CopyToClipboard(DataList)
    End Sub
    ''' <summary>
    ''' Remembers the parent module only for a right press on a row whose index lies between 0 and
    ''' the last visible row.
    ''' </summary>
    Private Sub DataList_CellMouseDown(ByVal sender As Object, _
                            ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataList.CellMouseDown
        If (e.Button = Windows.Forms.MouseButtons.Right) AndAlso _
               Not (e.RowIndex < 0 Or e.RowIndex > DataList.Rows.GetLastRow(DataGridViewElementStates.Visible)) Then
            Dim MeasMember As ClassMeasMember = CType(DataList.Rows(e.RowIndex).Tag, ClassMeasMember)
            ContextModule = MeasMember.Parent
        End If

    End Sub

    Private Sub DataList_MouseDown(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataList.MouseDown

        ' Every right press anywhere in the grid hides the third and fourth items of SetMenu.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            SetMenu.MenuItems(3).Visible = False
            SetMenu.MenuItems(2).Visible = False
        End If
    End Sub

    ' コンテキストメニュー"Setting"が選択された時は、測定器の設定ダイアログをオープンする
    Private Sub ModuleSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModuleSet.Click
        ContextModule.ShowSettingForm()
    End Sub

    Private Sub Item_Click(ByVal sender As Object, _
                ByVal e As System.EventArgs) Handles Menu8.Click, _
                                                         Menu9.Click, _
                                                         Menu10.Click, _
                                                         Menu11.Click, _
                                                         Menu12.Click
        Dim menuitem As MenuItem = CType(sender, MenuItem)
        ' Font size is the item's position plus 8, so the first item gives 8 pt and the fifth 12
        ' pt; the check mark then moves to that item in the FontSize menu.
        Dim newFontSize As Single = menuitem.Index + 8
        DataList.Font = ModuleFormTool.FontSetting(Me.Font.Name, newFontSize, FontStyle.Regular)
        ModuleFormTool.MenuChecked(menuitem.Index, FontSize)
    End Sub

    ' モニターリストメニューチェック処理
    Private Sub AllModule_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles AllAlarm.Click, AllModule.Click, AllMonitor.Click, All2331.Click
        ' The clicked item's position becomes the display mode, e.g. index 1 gives Monitor, and
        ' the check mark moves to it in the List menu.
        Dim menuitem As MenuItem = CType(sender, MenuItem)

        RefreshDisplay(CType(menuitem.Index, EnumDispMode))
        ModuleFormTool.MenuChecked(menuitem.Index, List)

    End Sub

    Private Sub MenuOpenDebug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOpenDebug.Click
    End Sub

    ''' <summary>
    ''' Reapplies the last chosen filter, e.g. after alarm settings change.
    ''' </summary>
    Private Sub RefreshDisplay()
        RefreshDisplay(DispMode)
    End Sub

    ''' <summary>
    ''' Stores the mode so later calls reuse it, then sets the visibility of every existing row
    ''' using the same rules as InitDataGridView.
    ''' </summary>
    Private Sub RefreshDisplay(ByVal Mode As EnumDispMode)
        DispMode = Mode

        For RowIndex As Integer = 0 To DataList.Rows.Count - 1
            If Mode = EnumDispMode.All Then
                DataList.Rows(RowIndex).Visible = DirectCast(DataList.Rows(RowIndex).Tag, ClassMeasMember).Enabled
            ElseIf Mode = EnumDispMode.Monitor Then
                Dim MeasMember As ClassMeasMember = CType(DataList.Rows(RowIndex).Tag, ClassMeasMember)
                DataList.Rows(RowIndex).Visible = (MeasMember.Parent.MonitorFormCount <> 0) And MeasMember.Enabled
            ElseIf Mode = EnumDispMode.AlarmEnabled Then
                DataList.Rows(RowIndex).Visible = CType(DataList.Rows(RowIndex).Tag, ClassMeasMember).AlarmEnabled
            ElseIf Mode = EnumDispMode.All2331 Then
                Dim MeasMember As ClassMeasMember = CType(DataList.Rows(RowIndex).Tag, ClassMeasMember)
                If MeasMember.Parent.ModuleType <> MODULE_2331 Then
                    DataList.Rows(RowIndex).Visible = False
                Else
                    Dim Class2331 As Class2331 = CType(MeasMember.Parent, Class2331)
                    DataList.Rows(RowIndex).Visible = (MeasMember.MeasMemberIndex = Class2331.GetMemberIndex_P(Class2331.Wiring)(0))
                End If
            End If
        Next

    End Sub

    ' 言語ファイルからの取り込み
    Private Sub InitResources()
        ' Menu and column texts come from resources; the measurement item and unit headers use the
        ' shared common resource set.
        FontSize.Text = My.Resources.FormMonitorList_Res.Res_FontSize
        List.Text = My.Resources.FormMonitorList_Res.Res_List
        AllModule.Text = My.Resources.FormMonitorList_Res.Res_AllModule
        AllMonitor.Text = My.Resources.FormMonitorList_Res.Res_AllMonitor
        AllAlarm.Text = My.Resources.FormMonitorList_Res.Res_AllAlarm
        ModuleComment.HeaderText = My.Resources.FormMonitorList_Res.Res_ModuleComment
        CHComment.HeaderText = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_MeasItem
        Monitor.HeaderText = My.Resources.FormMonitorList_Res.Res_Monitor
        Unit.HeaderText = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Unit

        Min.HeaderText = My.Resources.FormMonitorList_Res.Res_MinValue
        Max.HeaderText = My.Resources.FormMonitorList_Res.Res_MaxValue

        ' ウィンドウタイトル
        Text = My.Resources.FormMonitorList_Res.Res_Title

        ' メニュー"クリップボードへコピー"
        MenuItemCopy.Text = My.Resources.FormMonitorList_Res.Res_Copy
    End Sub

    ''' <summary>
    ''' Writes the visible rows as tab-separated text, one line per row and no header line; a
    ''' Nothing cell value appends nothing.
    ''' </summary>
    Private Shared Sub CopyToClipboard(ByVal dgv As DataGridView)
        If dgv Is Nothing OrElse dgv.Rows Is Nothing Then
            Return
        End If

        Dim sb As New StringBuilder()

        ' Loop through the DataGridView rows
        For rowIndex As Integer = 0 To dgv.Rows.Count - 1
            If dgv.Rows(rowIndex).Visible AndAlso Not dgv.Rows(rowIndex).Cells Is Nothing Then
                With dgv.Rows(rowIndex)
                    If .Cells.Count > 0 Then
                        sb.Append(.Cells(0).Value)
                        For i As Integer = 1 To .Cells.Count - 1
                            sb.Append(vbTab)
                            sb.Append(.Cells(i).Value)
                        Next
                        sb.Append(vbNewLine)
                    End If
                End With
            End If
        Next
        ' The clipboard is left unchanged when no visible row produced any text.
        If sb.Length > 0 Then
            Clipboard.SetText(sb.ToString)
        End If
    End Sub


End Class
